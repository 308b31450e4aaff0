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
    Public Class GCLib
        ''' <summary>True when the data connection is up.</summary>
        Public Function Init() As Boolean
            Return GData.GDGlobal.GD.CheckConnected("GCLib")
        End Function

        ''' <summary>The card library keeps nothing per cashier here.</summary>
        Public Sub InitAfterConnect(ByVal cashier As GData.GCashier)
        End Sub

        ''' <summary>Stand-in for the company's card licence: no licence source exists here, so it
        ''' always answers False. No setting turns it on.</summary>
        Public Function Allow(ByVal companyCode As GBString) As Boolean
            Return False
        End Function
    End Class
End Namespace
