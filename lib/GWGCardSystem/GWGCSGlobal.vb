Option Strict Off
Option Explicit On

Namespace GWGCardSystem

    Public Class GWGCSGlobal
        Private Shared ReadOnly mGWGCS As New GWGCSLib

        ''' <summary>The card-system windows library's shared object.</summary>
        Public Shared ReadOnly Property GWGCS As GWGCSLib
            Get
                Return mGWGCS
            End Get
        End Property
    End Class

    ''' <summary>The card-system windows library.</summary>
    Public Class GWGCSLib
        ''' <summary>True when the data connection is up.</summary>
        Public Function Init() As Boolean
            Return GData.GDGlobal.GD.CheckConnected("GWGCSLib")
        End Function

        ''' <summary>The library keeps nothing per cashier here.</summary>
        Public Sub InitAfterConnect(ByVal cashier As GData.GCashier)
        End Sub
    End Class
End Namespace

Namespace GUIGWGCardSystem
    ''' <summary>Named only by an Imports of frmConfig; nothing in it is used.</summary>
    Public NotInheritable Class GUIGWGCardSystemNames
    End Class
End Namespace
