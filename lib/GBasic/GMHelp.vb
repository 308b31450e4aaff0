Option Strict Off
Option Explicit On

' Stand-in help viewer: no help engine exists here, so a window shows the help file's text.
Namespace GBasic

    Public Class GMHelp
        Public Property FileName As String = ""

        Public Sub Display(ByVal ownerHwnd As Integer)
            ' An empty topic leaves the window title without the " - topic" suffix.
            DisplayTopic(ownerHwnd, "")
        End Sub

        Public Sub DisplayTopic(ByVal ownerHwnd As Integer, ByVal topic As String)
            Dim path As String = GConfig.LocalPath(FileName)
            Dim frm As New Form With {.Text = GBGlobal.GB.Text(7) & If(topic = "", "", " - " & topic), .Width = 600, .Height = 450, .StartPosition = FormStartPosition.CenterScreen}
            ' A missing file shows GB.Text(8) with the path instead; LF becomes CRLF because a
            ' multiline TextBox only breaks lines on CRLF.
            frm.Controls.Add(New TextBox With {.Name = "txtHelp", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill,
                             .Text = If(IO.File.Exists(path), IO.File.ReadAllText(path).Replace(vbLf, vbCrLf), GBGlobal.GB.Text(8, path))})
            ' Show is modeless, so each call opens one more window.
            frm.Show()
        End Sub
    End Class
End Namespace
