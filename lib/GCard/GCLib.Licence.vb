Option Strict Off
Option Explicit On

' Stand-in for the company's card licence: no licence source exists here, so Allow always
' answers False. No setting, seed row or test turns it on.
Namespace GCard
    Partial Public Class GCLib
        Public Function Allow(ByVal companyCode As GBasic.GBString) As Boolean
            Return False
        End Function
    End Class
End Namespace
