Option Strict Off
Option Explicit On

Namespace GPLApplication

    ''' <summary>The applications of the suite; their titles are in catalogue group 203.</summary>
    Public Enum ApplicationEnum
        GUIGClient = 0
        eGClient = 1
        CustomerManagement = 2
        e_Report = 3
        EGeski = 4
        EGabAppli = 5
        EPayment = 6
        GeskiBase = 7
    End Enum

    ''' <summary>Status-bar panes.</summary>
    Public Enum EStatus
        ESWaiting = 1
    End Enum

    ''' <summary>Titles and icons of the applications.</summary>
    Public Class GGPLApplication
        Public Function Init() As Boolean
            Return True
        End Function

        ''' <summary>A placeholder icon: the system's application icon.</summary>
        Public Function GetApplicationIcon(ByVal app As ApplicationEnum) As Icon
            Return SystemIcons.Application
        End Function

        Public Function GetApplicationTitle(ByVal app As ApplicationEnum) As String
            Return GUI.GCatalogue.Text(GUI.GCatalogue.ApplicationTitles, app)
        End Function
    End Class
End Namespace
