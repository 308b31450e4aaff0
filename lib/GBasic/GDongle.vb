Option Strict Off
Option Explicit On

' Stand-in for the hardware licence key: no key exists here, so it always refuses (it shows
' its message and answers False). No setting, seed row or test turns it on.
Namespace GBasic

    Public Class GDongle
        Public Function CheckDongleMsgBox(ByVal companyCode As Object, ByVal showMsg As Boolean, ByVal n As Integer) As Boolean
            MsgBox(GBGlobal.GB.Text(5, companyCode), MsgBoxStyle.Critical, GBGlobal.GB.Text(9))
            Return False
        End Function
    End Class

End Namespace
