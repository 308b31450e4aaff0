Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Helpers for one form: centring and the main window caption.</summary>
    Public Class GForm
        Public Property Frm As Form

        Public Sub CenterScreen()
            Dim area As Rectangle = Screen.FromControl(Frm).WorkingArea
            Frm.StartPosition = FormStartPosition.Manual
            Frm.Location = New Point(area.Left + (area.Width - Frm.Width) \ 2, area.Top + (area.Height - Frm.Height) \ 2)
        End Sub

        ''' <summary>Sets the caption to "title - company - user[ - extra]".</summary>
        Public Sub Title(ByVal app As GPLApplication.ApplicationEnum, ByVal company As String, ByVal user As String, ByVal extra As String)
            Dim parts = {New GPLApplication.GGPLApplication().GetApplicationTitle(app), company, user, extra}
            Frm.Text = String.Join(" - ", parts.Where(Function(p) Trim(p) <> ""))
        End Sub
    End Class
End Namespace
