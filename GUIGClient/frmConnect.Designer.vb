Partial Class frmConnect
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents mskUserCode As GXMask.GMask
    Public WithEvents mskPassword As GXMask.GMask
    Public WithEvents lblUserCode As System.Windows.Forms.Label
    Public WithEvents lblPassword As System.Windows.Forms.Label
    Public WithEvents fraUser As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents GComboExp As GXCombo.GCombo
    Public WithEvents lblCompanyCode As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnect))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraUser = New System.Windows.Forms.GroupBox()
        Me.mskUserCode = New GXMask.GMask()
        Me.mskPassword = New GXMask.GMask()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GComboExp = New GXCombo.GCombo()
        Me.lblCompanyCode = New System.Windows.Forms.Label()
        Me.fraUser.SuspendLayout()
        CType(Me.mskUserCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GComboExp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraUser
        '
        Me.fraUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraUser.BackColor = System.Drawing.SystemColors.Control
        Me.fraUser.Controls.Add(Me.mskUserCode)
        Me.fraUser.Controls.Add(Me.mskPassword)
        Me.fraUser.Controls.Add(Me.lblUserCode)
        Me.fraUser.Controls.Add(Me.lblPassword)
        Me.fraUser.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraUser.Location = New System.Drawing.Point(8, 53)
        Me.fraUser.Name = "fraUser"
        Me.fraUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraUser.Size = New System.Drawing.Size(360, 100)
        Me.fraUser.TabIndex = 2
        Me.fraUser.TabStop = False
        Me.fraUser.Text = "Frame1"
        Me.fraUser.UseCompatibleTextRendering = True
        '
        'mskUserCode
        '
        Me.mskUserCode.BackColor = System.Drawing.SystemColors.Window
        Me.mskUserCode.BorderStyle = 1
        Me.mskUserCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUserCode.FontBold = False
        Me.mskUserCode.FontSize = CType(10, Short)
        Me.mskUserCode.GEnabled = True
        Me.mskUserCode.Location = New System.Drawing.Point(113, 21)
        Me.mskUserCode.Mask = Nothing
        Me.mskUserCode.MaxLength = CType(5, Short)
        Me.mskUserCode.Name = "mskUserCode"
        Me.mskUserCode.PasswordChar = Nothing
        Me.mskUserCode.PromptInclude = False
        Me.mskUserCode.Size = New System.Drawing.Size(64, 23)
        Me.mskUserCode.TabIndex = 4
        Me.mskUserCode.UpperLower = False
        '
        'mskPassword
        '
        Me.mskPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mskPassword.BackColor = System.Drawing.SystemColors.Window
        Me.mskPassword.BorderStyle = 1
        Me.mskPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPassword.FontBold = False
        Me.mskPassword.FontSize = CType(10, Short)
        Me.mskPassword.GEnabled = True
        Me.mskPassword.Location = New System.Drawing.Point(113, 61)
        Me.mskPassword.Mask = Nothing
        Me.mskPassword.MaxLength = CType(10, Short)
        Me.mskPassword.Name = "mskPassword"
        Me.mskPassword.PasswordChar = "*"
        Me.mskPassword.PromptInclude = False
        Me.mskPassword.Size = New System.Drawing.Size(164, 23)
        Me.mskPassword.TabIndex = 6
        Me.mskPassword.UpperLower = True
        '
        'lblUserCode
        '
        Me.lblUserCode.AutoSize = True
        Me.lblUserCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserCode.Location = New System.Drawing.Point(8, 24)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserCode.Size = New System.Drawing.Size(106, 16)
        Me.lblUserCode.TabIndex = 3
        Me.lblUserCode.Text = "Code &utilisateur :"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.SystemColors.Control
        Me.lblPassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPassword.Location = New System.Drawing.Point(8, 64)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPassword.Size = New System.Drawing.Size(93, 16)
        Me.lblPassword.TabIndex = 5
        Me.lblPassword.Text = "&Mot de passe :"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(200, 171)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(80, 27)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(286, 171)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(80, 27)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Annuler"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GComboExp
        '
        Me.GComboExp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GComboExp.BackColor = System.Drawing.SystemColors.Window
        Me.GComboExp.BoundColumn = Nothing
        Me.GComboExp.BoundText = ""
        Me.GComboExp.DSN = Nothing
        Me.GComboExp.FontSize = CType(10, Short)
        Me.GComboExp.GEnabled = True
        Me.GComboExp.ListField = Nothing
        Me.GComboExp.Location = New System.Drawing.Point(122, 16)
        Me.GComboExp.Mask = Nothing
        Me.GComboExp.MaxLength = CType(0, Short)
        Me.GComboExp.Name = "GComboExp"
        Me.GComboExp.SelectedIndex = -1
        Me.GComboExp.Size = New System.Drawing.Size(244, 25)
        Me.GComboExp.SQL = Nothing
        Me.GComboExp.TabIndex = 1
        Me.GComboExp.Tabul = False
        Me.GComboExp.TextProportion = 0.25R
        Me.GComboExp.UpperLower = False
        Me.GComboExp.VisibleText = True
        '
        'lblCompanyCode
        '
        Me.lblCompanyCode.AutoSize = True
        Me.lblCompanyCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompanyCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompanyCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompanyCode.Location = New System.Drawing.Point(15, 20)
        Me.lblCompanyCode.Name = "lblCompanyCode"
        Me.lblCompanyCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompanyCode.Size = New System.Drawing.Size(105, 16)
        Me.lblCompanyCode.TabIndex = 0
        Me.lblCompanyCode.Text = "Code &exploitant :"
        '
        'frmConnect
        '
        Me.AcceptButton = Me.cmdOK
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(373, 206)
        Me.Controls.Add(Me.fraUser)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GComboExp)
        Me.Controls.Add(Me.lblCompanyCode)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(381, 240)
        Me.Name = "frmConnect"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connection"
        Me.fraUser.ResumeLayout(False)
        Me.fraUser.PerformLayout()
        CType(Me.mskUserCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GComboExp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
