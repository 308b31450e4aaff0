Option Strict Off
Option Explicit On

Namespace GReportClient

    ''' <summary>Holds the report library's shared service object.</summary>
    Public Class GRCGlobal
        Public Shared ReadOnly Property GRC As New GRCLib
    End Class

    ''' <summary>The report service object (GRCGlobal.GRC).</summary>
    Public Class GRCLib
        ''' <summary>Prepares a report run; the viewer needs no preparation.</summary>
        Public Function Init() As Boolean
            Return True
        End Function

        ''' <summary>The one shared error object.</summary>
        Public ReadOnly Property [Error] As GBasic.GError
            Get
                Return GBasic.GError.Current
            End Get
        End Property
    End Class
End Namespace
