<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class mdiMilesHisto
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = frmClient.DefInstance
		Form_Initialize()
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
    Public WithEvents cmdCopy As System.Windows.Forms.Button
    Public WithEvents cmdReport As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents picSale As System.Windows.Forms.PictureBox
    Public WithEvents cmdPeriod As System.Windows.Forms.Button
    Public WithEvents mskDateDeb As GXMask.GMask
    Public WithEvents mskDateEnd As GXMask.GMask
    Public WithEvents GcmbCalendar As GXCombo.GCombo
    Public WithEvents lblDeb As System.Windows.Forms.Label
    Public WithEvents lblEnd As System.Windows.Forms.Label
    Public WithEvents lblCalendar As System.Windows.Forms.Label
    Public WithEvents fraDate As System.Windows.Forms.GroupBox
    Public WithEvents lstGrp3 As GXEList.GEList
    Public WithEvents lstGrp2 As GXEList.GEList
    Public WithEvents lstGrp1 As GXEList.GEList
    Public WithEvents chkDetailGroup As System.Windows.Forms.CheckBox
    Public WithEvents chkDetail As System.Windows.Forms.CheckBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblexp As System.Windows.Forms.Label
    Public WithEvents lstExp As GXCombo.GCombo
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdNew As System.Windows.Forms.Button
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents List As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMilesHisto))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.cmdReport = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.fraDate = New System.Windows.Forms.GroupBox
        Me.picSale = New System.Windows.Forms.PictureBox
        Me.cmdPeriod = New System.Windows.Forms.Button
        Me.mskDateDeb = New GXMask.GMask
        Me.mskDateEnd = New GXMask.GMask
        Me.GcmbCalendar = New GXCombo.GCombo
        Me.lblDeb = New System.Windows.Forms.Label
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblCalendar = New System.Windows.Forms.Label
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lstGrp1 = New GXEList.GEList
        Me.lstGrp3 = New GXEList.GEList
        Me.lstGrp2 = New GXEList.GEList
        Me.chkDetailGroup = New System.Windows.Forms.CheckBox
        Me.chkDetail = New System.Windows.Forms.CheckBox
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.List = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.cmdNew = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lstExp = New GXCombo.GCombo
        Me.lblexp = New System.Windows.Forms.Label
        Me.fraDate.SuspendLayout()
        CType(Me.picSale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDateDeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDateEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GcmbCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.lstGrp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstGrp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstGrp2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.lstExp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCopy
        '
        Me.cmdCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopy.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCopy.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopy.Location = New System.Drawing.Point(453, 391)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCopy.Size = New System.Drawing.Size(181, 27)
        Me.cmdCopy.TabIndex = 23
        Me.cmdCopy.Text = "Enregistrer sous"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmdReport
        '
        Me.cmdReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReport.Location = New System.Drawing.Point(191, 392)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReport.Size = New System.Drawing.Size(112, 27)
        Me.cmdReport.TabIndex = 22
        Me.cmdReport.Text = "Afficher"
        Me.cmdReport.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(640, 391)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(106, 27)
        Me.cmdClose.TabIndex = 21
        Me.cmdClose.Text = "cmdClose"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(309, 391)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(138, 27)
        Me.cmdSave.TabIndex = 20
        Me.cmdSave.Text = "Enregistrer"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'fraDate
        '
        Me.fraDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraDate.BackColor = System.Drawing.SystemColors.Control
        Me.fraDate.Controls.Add(Me.picSale)
        Me.fraDate.Controls.Add(Me.cmdPeriod)
        Me.fraDate.Controls.Add(Me.mskDateDeb)
        Me.fraDate.Controls.Add(Me.mskDateEnd)
        Me.fraDate.Controls.Add(Me.GcmbCalendar)
        Me.fraDate.Controls.Add(Me.lblDeb)
        Me.fraDate.Controls.Add(Me.lblEnd)
        Me.fraDate.Controls.Add(Me.lblCalendar)
        Me.fraDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDate.Location = New System.Drawing.Point(5, 0)
        Me.fraDate.Name = "fraDate"
        Me.fraDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraDate.Size = New System.Drawing.Size(741, 64)
        Me.fraDate.TabIndex = 0
        Me.fraDate.TabStop = False
        Me.fraDate.Text = "Dates d'application"
        '
        'picSale
        '
        Me.picSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSale.BackColor = System.Drawing.SystemColors.Control
        Me.picSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSale.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picSale.Image = CType(resources.GetObject("picSale.Image"), System.Drawing.Image)
        Me.picSale.Location = New System.Drawing.Point(699, 21)
        Me.picSale.Name = "picSale"
        Me.picSale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSale.Size = New System.Drawing.Size(33, 33)
        Me.picSale.TabIndex = 2
        Me.picSale.TabStop = False
        '
        'cmdPeriod
        '
        Me.cmdPeriod.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPeriod.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPeriod.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPeriod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPeriod.Image = CType(resources.GetObject("cmdPeriod.Image"), System.Drawing.Image)
        Me.cmdPeriod.Location = New System.Drawing.Point(13, 24)
        Me.cmdPeriod.Name = "cmdPeriod"
        Me.cmdPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPeriod.Size = New System.Drawing.Size(26, 26)
        Me.cmdPeriod.TabIndex = 1
        Me.cmdPeriod.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPeriod.UseVisualStyleBackColor = True
        '
        'mskDateDeb
        '
        Me.mskDateDeb.BackColor = System.Drawing.SystemColors.Window
        Me.mskDateDeb.BorderStyle = CType(1, Short)
        Me.mskDateDeb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDateDeb.FontBold = False
        Me.mskDateDeb.FontSize = 10
        Me.mskDateDeb.GEnabled = True
        Me.mskDateDeb.Location = New System.Drawing.Point(106, 26)
        Me.mskDateDeb.Mask = "##/##/####"
        Me.mskDateDeb.MaxLength = 0
        Me.mskDateDeb.Name = "mskDateDeb"
        Me.mskDateDeb.PasswordChar = ""
        Me.mskDateDeb.PromptInclude = True
        Me.mskDateDeb.Size = New System.Drawing.Size(109, 23)
        Me.mskDateDeb.TabIndex = 3
        Me.mskDateDeb.UpperLower = True
        '
        'mskDateEnd
        '
        Me.mskDateEnd.BackColor = System.Drawing.SystemColors.Window
        Me.mskDateEnd.BorderStyle = CType(1, Short)
        Me.mskDateEnd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDateEnd.FontBold = False
        Me.mskDateEnd.FontSize = 10
        Me.mskDateEnd.GEnabled = True
        Me.mskDateEnd.Location = New System.Drawing.Point(262, 26)
        Me.mskDateEnd.Mask = "##/##/####"
        Me.mskDateEnd.MaxLength = 0
        Me.mskDateEnd.Name = "mskDateEnd"
        Me.mskDateEnd.PasswordChar = ""
        Me.mskDateEnd.PromptInclude = True
        Me.mskDateEnd.Size = New System.Drawing.Size(109, 23)
        Me.mskDateEnd.TabIndex = 4
        Me.mskDateEnd.UpperLower = True
        '
        'GcmbCalendar
        '
        Me.GcmbCalendar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GcmbCalendar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GcmbCalendar.BoundColumn = Nothing
        Me.GcmbCalendar.BoundText = ""
        Me.GcmbCalendar.DSN = Nothing
        Me.GcmbCalendar.FontSize = 10
        Me.GcmbCalendar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GcmbCalendar.GEnabled = True
        Me.GcmbCalendar.ListField = Nothing
        Me.GcmbCalendar.Location = New System.Drawing.Point(470, 25)
        Me.GcmbCalendar.Mask = Nothing
        Me.GcmbCalendar.MaxLength = 0
        Me.GcmbCalendar.Name = "GcmbCalendar"
        Me.GcmbCalendar.SelectedIndex = -1
        Me.GcmbCalendar.Size = New System.Drawing.Size(217, 24)
        Me.GcmbCalendar.SQL = Nothing
        Me.GcmbCalendar.TabIndex = 5
        Me.GcmbCalendar.Tabul = True
        Me.GcmbCalendar.TextProportion = 0.25
        Me.GcmbCalendar.UpperLower = False
        Me.GcmbCalendar.VisibleText = True
        '
        'lblDeb
        '
        Me.lblDeb.AutoSize = True
        Me.lblDeb.BackColor = System.Drawing.SystemColors.Control
        Me.lblDeb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeb.Location = New System.Drawing.Point(49, 29)
        Me.lblDeb.Name = "lblDeb"
        Me.lblDeb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeb.Size = New System.Drawing.Size(50, 16)
        Me.lblDeb.TabIndex = 8
        Me.lblDeb.Text = "Début :"
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEnd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnd.Location = New System.Drawing.Point(226, 29)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEnd.Size = New System.Drawing.Size(34, 16)
        Me.lblEnd.TabIndex = 7
        Me.lblEnd.Text = "Fin :"
        '
        'lblCalendar
        '
        Me.lblCalendar.BackColor = System.Drawing.SystemColors.Control
        Me.lblCalendar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCalendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCalendar.Location = New System.Drawing.Point(389, 29)
        Me.lblCalendar.Name = "lblCalendar"
        Me.lblCalendar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCalendar.Size = New System.Drawing.Size(82, 17)
        Me.lblCalendar.TabIndex = 6
        Me.lblCalendar.Text = "lblCalendar :"
        '
        'SSTab1
        '
        Me.SSTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(5, 75)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(741, 310)
        Me.SSTab1.TabIndex = 9
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.TableLayoutPanel1)
        Me._SSTab1_TabPage0.Controls.Add(Me.chkDetailGroup)
        Me._SSTab1_TabPage0.Controls.Add(Me.chkDetail)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(733, 284)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "&Critères de sélection"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstGrp1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lstGrp3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lstGrp2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(13, 32)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(706, 220)
        Me.TableLayoutPanel1.TabIndex = 18
        '
        'lstGrp1
        '
        Me.lstGrp1.BoundText = ""
        Me.lstGrp1.DatabaseName = Nothing
        Me.lstGrp1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGrp1.Domain = "0"
        Me.lstGrp1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGrp1.FontSize = 10
        Me.lstGrp1.GEnabled = True
        Me.lstGrp1.Language = Nothing
        Me.lstGrp1.Location = New System.Drawing.Point(3, 3)
        Me.lstGrp1.Name = "lstGrp1"
        Me.lstGrp1.Size = New System.Drawing.Size(229, 214)
        Me.lstGrp1.Sorted = True
        Me.lstGrp1.TabIndex = 11
        '
        'lstGrp3
        '
        Me.lstGrp3.BoundText = ""
        Me.lstGrp3.DatabaseName = Nothing
        Me.lstGrp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGrp3.Domain = "0"
        Me.lstGrp3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGrp3.FontSize = 10
        Me.lstGrp3.GEnabled = True
        Me.lstGrp3.Language = Nothing
        Me.lstGrp3.Location = New System.Drawing.Point(473, 3)
        Me.lstGrp3.Name = "lstGrp3"
        Me.lstGrp3.Size = New System.Drawing.Size(230, 214)
        Me.lstGrp3.Sorted = True
        Me.lstGrp3.TabIndex = 17
        '
        'lstGrp2
        '
        Me.lstGrp2.BoundText = ""
        Me.lstGrp2.DatabaseName = Nothing
        Me.lstGrp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGrp2.Domain = "0"
        Me.lstGrp2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGrp2.FontSize = 10
        Me.lstGrp2.GEnabled = True
        Me.lstGrp2.Language = Nothing
        Me.lstGrp2.Location = New System.Drawing.Point(238, 3)
        Me.lstGrp2.Name = "lstGrp2"
        Me.lstGrp2.Size = New System.Drawing.Size(229, 214)
        Me.lstGrp2.Sorted = True
        Me.lstGrp2.TabIndex = 16
        '
        'chkDetailGroup
        '
        Me.chkDetailGroup.BackColor = System.Drawing.SystemColors.Control
        Me.chkDetailGroup.Checked = True
        Me.chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDetailGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDetailGroup.Enabled = False
        Me.chkDetailGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDetailGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDetailGroup.Location = New System.Drawing.Point(16, 6)
        Me.chkDetailGroup.Name = "chkDetailGroup"
        Me.chkDetailGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDetailGroup.Size = New System.Drawing.Size(339, 23)
        Me.chkDetailGroup.TabIndex = 10
        Me.chkDetailGroup.Text = "chkDetailGroup"
        Me.chkDetailGroup.UseVisualStyleBackColor = False
        '
        'chkDetail
        '
        Me.chkDetail.BackColor = System.Drawing.SystemColors.Control
        Me.chkDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDetail.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDetail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDetail.Location = New System.Drawing.Point(16, 255)
        Me.chkDetail.Name = "chkDetail"
        Me.chkDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDetail.Size = New System.Drawing.Size(339, 20)
        Me.chkDetail.TabIndex = 12
        Me.chkDetail.Text = "chkDetail"
        Me.chkDetail.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(733, 284)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Critères de re&groupement"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdEdit, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.List, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdNew, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdDelete, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(725, 278)
        Me.TableLayoutPanel2.TabIndex = 28
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Location = New System.Drawing.Point(603, 110)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(118, 27)
        Me.cmdEdit.TabIndex = 27
        Me.cmdEdit.Text = "cmdEdit"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'List
        '
        Me.List.AllowColMove = False
        Me.List.AllowColSelect = False
        Me.List.AllowSort = False
        Me.List.AllowUpdate = False
        Me.List.CaptionHeight = 17
        Me.List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List.ExtendRightColumn = True
        Me.List.FetchRowStyles = True
        Me.List.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List.GroupByCaption = "Drag a column header here to group by that column"
        Me.List.Images.Add(CType(resources.GetObject("List.Images"), System.Drawing.Image))
        Me.List.Location = New System.Drawing.Point(3, 38)
        Me.List.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.List.Name = "List"
        Me.List.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.List.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.List.PreviewInfo.ZoomFactor = 75
        Me.List.PrintInfo.PageSettings = CType(resources.GetObject("List.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.List.RowHeight = 15
        Me.TableLayoutPanel2.SetRowSpan(Me.List, 3)
        Me.List.Size = New System.Drawing.Size(594, 237)
        Me.List.TabIndex = 26
        Me.List.Text = "C1TrueDBGrid1"
        Me.List.PropBag = resources.GetString("List.PropBag")
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNew.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNew.Location = New System.Drawing.Point(603, 143)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNew.Size = New System.Drawing.Size(118, 27)
        Me.cmdNew.TabIndex = 14
        Me.cmdNew.Text = "cmdNew"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(603, 176)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(118, 27)
        Me.cmdDelete.TabIndex = 13
        Me.cmdDelete.Text = "cmdDelete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lstExp)
        Me.Panel1.Controls.Add(Me.lblexp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(594, 29)
        Me.Panel1.TabIndex = 28
        '
        'lstExp
        '
        Me.lstExp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstExp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lstExp.BoundColumn = Nothing
        Me.lstExp.BoundText = ""
        Me.lstExp.DSN = Nothing
        Me.lstExp.FontSize = 10
        Me.lstExp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lstExp.GEnabled = True
        Me.lstExp.ListField = Nothing
        Me.lstExp.Location = New System.Drawing.Point(135, 3)
        Me.lstExp.Mask = Nothing
        Me.lstExp.MaxLength = 0
        Me.lstExp.Name = "lstExp"
        Me.lstExp.SelectedIndex = -1
        Me.lstExp.Size = New System.Drawing.Size(459, 24)
        Me.lstExp.SQL = Nothing
        Me.lstExp.TabIndex = 18
        Me.lstExp.Tabul = True
        Me.lstExp.TextProportion = 0.16
        Me.lstExp.UpperLower = True
        Me.lstExp.VisibleText = False
        '
        'lblexp
        '
        Me.lblexp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblexp.AutoSize = True
        Me.lblexp.BackColor = System.Drawing.SystemColors.Control
        Me.lblexp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblexp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblexp.Location = New System.Drawing.Point(4, 7)
        Me.lblexp.Name = "lblexp"
        Me.lblexp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblexp.Size = New System.Drawing.Size(121, 16)
        Me.lblexp.TabIndex = 19
        Me.lblexp.Text = "Pour le compte de :"
        '
        'mdiMilesHisto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(751, 427)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.cmdReport)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.fraDate)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(759, 461)
        Me.Name = "mdiMilesHisto"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journal des Miles"
        Me.fraDate.ResumeLayout(False)
        Me.fraDate.PerformLayout()
        CType(Me.picSale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDateDeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDateEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GcmbCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.lstGrp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstGrp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstGrp2, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.lstExp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
