Option Strict Off
Option Explicit On

' Stand-in for the company licence options: no licence source exists here, so Allow always
' answers False. No setting, seed row or test turns it on.
Namespace GData
    Partial Public Class GCompany
        Public Function Allow(ByVal [option] As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
