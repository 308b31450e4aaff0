Option Strict Off
Option Explicit On
Imports GBasic

Namespace GCard

    Public Class GCGlobal
        Private Shared ReadOnly mGC As New GCLib

        ''' <summary>The card library's shared object.</summary>
        Public Shared ReadOnly Property GC As GCLib
            Get
                Return mGC
            End Get
        End Property
    End Class

    ''' <summary>The card library.</summary>
    Partial Public Class GCLib
        ''' <summary>True when the data connection is up.</summary>
        Public Function Init() As Boolean
            Return GData.GDGlobal.GD.CheckConnected("GCLib")
        End Function

        ''' <summary>The card library keeps nothing per cashier here.</summary>
        Public Sub InitAfterConnect(ByVal cashier As GData.GCashier)
        End Sub
    End Class
End Namespace
