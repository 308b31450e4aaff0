Option Strict Off
Option Explicit On

Namespace GUIGeski

    ''' <summary>A small modal dialog: one captioned control per row, then OK and Cancel.</summary>
    Friend Class GDialog
        Inherits Form

        ''' <summary>
        ''' The y position for the next row. It starts at 12 and each AddRow adds 30. Run places the
        ''' buttons 8 below it and makes the client area mTop + 44 high.
        ''' </summary>
        Private mTop As Integer = 12

        Public Sub New(ByVal title As String, ByVal icon As Icon)
            Text = title
            If icon IsNot Nothing Then Me.Icon = icon
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
        End Sub

        ''' <summary>
        ''' Add every row before Run, because Run reads mTop to place the buttons and size the
        ''' window. The label sits 3 lower than its control so their texts line up. With two rows,
        ''' mTop goes 12 → 42 → 72, the buttons land at y 80 and the client height is 116.
        ''' </summary>
        Public Sub AddRow(ByVal caption As String, ByVal ctl As Control)
            Controls.Add(New Label With {.Text = caption, .Location = New Point(12, mTop + 3), .AutoSize = True})
            ctl.Location = New Point(130, mTop)
            ctl.Width = 220
            Controls.Add(ctl)
            mTop += 30
        End Sub

        ''' <summary>Adds the buttons and shows the dialog.</summary>
        Public Function Run() As DialogResult
            Dim translator = GUI.GUIGlobal.GU.Translator
            Dim ok As New Button With {.Name = "cmdOK", .Text = translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.MGGUIDok),
                                       .DialogResult = DialogResult.OK, .Location = New Point(194, mTop + 8)}
            Dim cancel As New Button With {.Name = "cmdCancel", .Text = translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.MGGUIDCancel),
                                           .DialogResult = DialogResult.Cancel, .Location = New Point(275, mTop + 8)}
            Controls.AddRange({ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
            ' The width 362 is the control column's left edge (130) plus its width (220) plus a 12
            ' margin.
            ClientSize = New Size(362, mTop + 44)
            Return ShowDialog()
        End Function
    End Class
End Namespace
