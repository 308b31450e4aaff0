<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCodeCli
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCodeCli))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GMaskNum = New GXMask.GMask
        Me.GMaskCashDesk = New GXMask.GMask
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblCode = New System.Windows.Forms.Label
        CType(Me.GMaskNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GMaskCashDesk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'GMaskNum
        '
        Me.GMaskNum.BackColor = System.Drawing.SystemColors.Window
        Me.GMaskNum.BorderStyle = 1
        Me.GMaskNum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GMaskNum.FontBold = False
        Me.GMaskNum.FontSize = 10
        Me.GMaskNum.GEnabled = True
        Me.GMaskNum.Location = New System.Drawing.Point(249, 32)
        Me.GMaskNum.Mask = Nothing
        Me.GMaskNum.MaxLength = CType(7, Short)
        Me.GMaskNum.Name = "GMaskNum"
        Me.GMaskNum.PasswordChar = Nothing
        Me.GMaskNum.PromptInclude = False
        Me.GMaskNum.Size = New System.Drawing.Size(81, 23)
        Me.GMaskNum.TabIndex = 2
        Me.GMaskNum.UpperLower = True
        '
        'GMaskCashDesk
        '
        Me.GMaskCashDesk.BackColor = System.Drawing.SystemColors.Window
        Me.GMaskCashDesk.BorderStyle = 1
        Me.GMaskCashDesk.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GMaskCashDesk.FontBold = False
        Me.GMaskCashDesk.FontSize = 10
        Me.GMaskCashDesk.GEnabled = True
        Me.GMaskCashDesk.Location = New System.Drawing.Point(204, 32)
        Me.GMaskCashDesk.Mask = Nothing
        Me.GMaskCashDesk.MaxLength = 0
        Me.GMaskCashDesk.Name = "GMaskCashDesk"
        Me.GMaskCashDesk.PasswordChar = Nothing
        Me.GMaskCashDesk.PromptInclude = False
        Me.GMaskCashDesk.Size = New System.Drawing.Size(38, 23)
        Me.GMaskCashDesk.TabIndex = 1
        Me.GMaskCashDesk.UpperLower = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(255, 103)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(80, 27)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Annuler"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(169, 103)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCode.Location = New System.Drawing.Point(12, 35)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(101, 16)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Numero CLient :"
        '
        'frmCodeCli
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(347, 138)
        Me.Controls.Add(Me.GMaskNum)
        Me.Controls.Add(Me.GMaskCashDesk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblCode)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCodeCli"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modification Code CLient"
        CType(Me.GMaskNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GMaskCashDesk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents GMaskNum As GXMask.GMask
    Public WithEvents GMaskCashDesk As GXMask.GMask
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblCode As System.Windows.Forms.Label
#End Region
End Class
