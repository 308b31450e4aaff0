Option Strict Off
Option Explicit On
Imports GGCLient

Namespace GWGClient

    ''' <summary>Modal editor of one web-service login: user, password and cash desk. The user of
    ''' an existing login is its key and cannot be changed.</summary>
    Friend Class frmGWebLogin
        Inherits Form

        ''' <summary>
        ''' The boxes are Friend so ShowWebLogin can read them after the dialog closes; ShowWebLogin
        ''' trims the user and cash desk but not the password.
        ''' </summary>
        Friend ReadOnly txtUser As New TextBox With {.Name = "txtUser", .Left = 120, .Top = 12, .Width = 180, .MaxLength = 32}
        Friend ReadOnly txtPassword As New TextBox With {.Name = "txtPassword", .Left = 120, .Top = 42, .Width = 180, .MaxLength = 32}
        Friend ReadOnly txtCashDesk As New TextBox With {.Name = "txtCashDesk", .Left = 120, .Top = 72, .Width = 180, .MaxLength = 20}
        ''' <summary>
        ''' Each button's DialogResult closes the modal dialog with that result without a click
        ''' handler, and ShowWebLogin saves only on OK.
        ''' </summary>
        Friend ReadOnly cmdOK As New Button With {.Name = "cmdOK", .Left = 120, .Top = 110, .DialogResult = DialogResult.OK}
        Friend ReadOnly cmdCancel As New Button With {.Name = "cmdCancel", .Left = 225, .Top = 110, .DialogResult = DialogResult.Cancel}

        Friend Sub New(ByVal login As GWebLogin)
            ' All captions are entries 20 to 25 of the client library's message group.
            Dim msg As GBasic.GMMessage = GGCGlobal.GGC.Messages
            Dim group As Integer = GGCLib.MessageGroup
            Text = msg.FindMessage(group, 20)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(320, 150)
            Controls.Add(New Label With {.Text = msg.FindMessage(group, 21), .Left = 12, .Top = 15, .AutoSize = True})
            Controls.Add(New Label With {.Text = msg.FindMessage(group, 22), .Left = 12, .Top = 45, .AutoSize = True})
            Controls.Add(New Label With {.Text = msg.FindMessage(group, 23), .Left = 12, .Top = 75, .AutoSize = True})
            cmdOK.Text = msg.FindMessage(group, 24)
            cmdCancel.Text = msg.FindMessage(group, 25)
            Controls.AddRange({txtUser, txtPassword, txtCashDesk, cmdOK, cmdCancel})
            ' Enter acts as OK and Esc as Cancel.
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            ' The boxes start with the login's current values, so OK without edits writes them
            ' back unchanged apart from trimming.
            txtUser.Text = login.User.Value
            txtPassword.Text = login.Password.Value
            txtCashDesk.Text = login.CashDeskCode.Value
            ' A new login keeps an editable user box; leaving it empty makes ShowWebLogin save
            ' nothing.
            txtUser.ReadOnly = login.Exists
        End Sub
    End Class
End Namespace
