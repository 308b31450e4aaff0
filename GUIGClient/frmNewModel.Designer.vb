Option Strict Off
Option Explicit On
Partial Class frmNewModel
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
   Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewModel))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.fraId = New System.Windows.Forms.GroupBox
		Me.mskCode = New GXMask.GMask
		Me.lblCode = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.mskLabel = New GXMask.GMask
		Me.lblLabel = New System.Windows.Forms.Label
		Me.fraId.SuspendLayout()
		CType(Me.mskCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskLabel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.fraId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fraId.BackColor = System.Drawing.SystemColors.Control
		Me.fraId.Controls.Add(Me.mskCode)
		Me.fraId.Controls.Add(Me.lblCode)
		Me.fraId.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraId.Location = New System.Drawing.Point(5, 0)
		Me.fraId.Name = "fraId"
		Me.fraId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraId.Size = New System.Drawing.Size(368, 52)
		Me.fraId.TabIndex = 0
		Me.fraId.TabStop = False
		Me.fraId.Text = "Identification"
		Me.fraId.UseCompatibleTextRendering = True
		Me.mskCode.BackColor = System.Drawing.SystemColors.Window
		Me.mskCode.BorderStyle = CType(1, Short)
		Me.mskCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskCode.FontBold = False
		Me.mskCode.FontSize = CType(10, Short)
		Me.mskCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.mskCode.GEnabled = True
		Me.mskCode.Location = New System.Drawing.Point(77, 19)
		Me.mskCode.Mask = "AAAAA"
		Me.mskCode.MaxLength = CType(0, Short)
		Me.mskCode.Name = "mskCode"
		Me.mskCode.PasswordChar = Nothing
		Me.mskCode.PromptInclude = False
		Me.mskCode.Size = New System.Drawing.Size(73, 23)
		Me.mskCode.TabIndex = 2
		Me.mskCode.UpperLower = False
		Me.lblCode.AutoSize = True
		Me.lblCode.BackColor = System.Drawing.SystemColors.Control
		Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCode.Location = New System.Drawing.Point(12, 23)
		Me.lblCode.Name = "lblCode"
		Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCode.Size = New System.Drawing.Size(46, 16)
		Me.lblCode.TabIndex = 1
		Me.lblCode.Text = "&Code :"
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(293, 107)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(80, 27)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "&Annuler"
		Me.cmdCancel.UseVisualStyleBackColor = True
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(207, 107)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(80, 27)
		Me.cmdOK.TabIndex = 5
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		Me.mskLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.mskLabel.BackColor = System.Drawing.SystemColors.Window
		Me.mskLabel.BorderStyle = CType(1, Short)
		Me.mskLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskLabel.FontBold = False
		Me.mskLabel.FontSize = CType(10, Short)
		Me.mskLabel.GEnabled = True
		Me.mskLabel.Location = New System.Drawing.Point(81, 67)
		Me.mskLabel.Mask = Nothing
		Me.mskLabel.MaxLength = CType(64, Short)
		Me.mskLabel.Name = "mskLabel"
		Me.mskLabel.PasswordChar = Nothing
		Me.mskLabel.PromptInclude = False
		Me.mskLabel.Size = New System.Drawing.Size(292, 23)
		Me.mskLabel.TabIndex = 4
		Me.mskLabel.UpperLower = True
		Me.lblLabel.AutoSize = True
		Me.lblLabel.BackColor = System.Drawing.SystemColors.Control
		Me.lblLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabel.Location = New System.Drawing.Point(17, 70)
		Me.lblLabel.Name = "lblLabel"
		Me.lblLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLabel.Size = New System.Drawing.Size(53, 16)
		Me.lblLabel.TabIndex = 3
		Me.lblLabel.Text = "&Libellé :"
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(379, 146)
		Me.Controls.Add(Me.fraId)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.mskLabel)
		Me.Controls.Add(Me.lblLabel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(387, 180)
		Me.Name = "frmNewModel"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.Text = "frmNewModel"
		Me.fraId.ResumeLayout(False)
		Me.fraId.PerformLayout()
		CType(Me.mskCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskLabel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents mskCode As GXMask.GMask
	Public WithEvents lblCode As System.Windows.Forms.Label
	Public WithEvents fraId As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents mskLabel As GXMask.GMask
    Public WithEvents lblLabel As System.Windows.Forms.Label
#End Region 
End Class
