Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    Public WithEvents GComboCause As GXComboBox.GComboBox
    Public WithEvents GComboHeading As GXComboBox.GComboBox
    Public WithEvents lblHeading As System.Windows.Forms.Label
    Public WithEvents lblCause As System.Windows.Forms.Label
    Public WithEvents lblCountry As System.Windows.Forms.Label
    Public WithEvents lblNationality As System.Windows.Forms.Label
    Public WithEvents lblIdentity As System.Windows.Forms.Label
    Public WithEvents optBadge As System.Windows.Forms.RadioButton
    Public WithEvents chkSaleHisto As System.Windows.Forms.CheckBox
    Public WithEvents optCashDesk As System.Windows.Forms.RadioButton
    Public WithEvents chkWarnIfNotValid As System.Windows.Forms.CheckBox
    Public WithEvents chkNVCClientSelection As System.Windows.Forms.CheckBox
    Public WithEvents optMoreCard As System.Windows.Forms.RadioButton
    Public WithEvents optOneCard As System.Windows.Forms.RadioButton
    Public WithEvents cboCardSystem As System.Windows.Forms.ComboBox
    Public WithEvents lblCardSystem As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents GcboFamilyType As GXComboBox.GComboBox
    Public WithEvents GcboFamilyLink As GXComboBox.GComboBox
    Public WithEvents lblFamilyType As System.Windows.Forms.Label
    Public WithEvents lblFamilyLink As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents mskBeforeSend As GXMask.GMask
    Public WithEvents mskBeforeSale As GXMask.GMask
    Public WithEvents GcboEndPaymentType As GXComboBox.GComboBox
    Public WithEvents GcboCreditPaymentType As GXComboBox.GComboBox
    Public WithEvents GcboCancelReason As GXComboBox.GComboBox
    Public WithEvents GcboSource As GXComboBox.GComboBox
    Public WithEvents GcboStatus As GXComboBox.GComboBox
    Public WithEvents GcboSupport As GXComboBox.GComboBox
    Public WithEvents lblSupport As System.Windows.Forms.Label
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents lblSource As System.Windows.Forms.Label
    Public WithEvents lblNbDaysBeforeSending As System.Windows.Forms.Label
    Public WithEvents lblNbDaysBeforeSale As System.Windows.Forms.Label
    Public WithEvents lblCancelReason As System.Windows.Forms.Label
    Public WithEvents lblCreditPaymentType As System.Windows.Forms.Label
    Public WithEvents lblEndPaymentType As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents lstMoreInfo As System.Windows.Forms.ListBox
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents ListMoreInfo As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Public WithEvents lblIn As System.Windows.Forms.Label
    Public WithEvents lblOut As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    Public WithEvents mskLogo As System.Windows.Forms.TextBox
    Public WithEvents chkReturnList As System.Windows.Forms.CheckBox
    Public WithEvents lblLogo As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl

    ' Layout written by hand: the upgraded designer code was missing. Texts are set by LoadMessage.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.fraLoyalty = New System.Windows.Forms.GroupBox()
        Me.lblCardSystem = New System.Windows.Forms.Label()
        Me.cboCardSystem = New System.Windows.Forms.ComboBox()
        Me.optOneCard = New System.Windows.Forms.RadioButton()
        Me.optMoreCard = New System.Windows.Forms.RadioButton()
        Me.chkNVCClientSelection = New System.Windows.Forms.CheckBox()
        Me.chkWarnIfNotValid = New System.Windows.Forms.CheckBox()
        Me.fraMoreInfo = New System.Windows.Forms.GroupBox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.GComboCountry = New GXComboBox.GComboBox()
        Me.lblNationality = New System.Windows.Forms.Label()
        Me.GComboNationality = New GXComboBox.GComboBox()
        Me.lblIdentity = New System.Windows.Forms.Label()
        Me.GComboIdentity = New GXComboBox.GComboBox()
        Me.lblCause = New System.Windows.Forms.Label()
        Me.GComboCause = New GXComboBox.GComboBox()
        Me.lblHeading = New System.Windows.Forms.Label()
        Me.GComboHeading = New GXComboBox.GComboBox()
        Me.fraSales = New System.Windows.Forms.GroupBox()
        Me.optCashDesk = New System.Windows.Forms.RadioButton()
        Me.optBadge = New System.Windows.Forms.RadioButton()
        Me.chkSaleHisto = New System.Windows.Forms.CheckBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblFamilyType = New System.Windows.Forms.Label()
        Me.GcboFamilyType = New GXComboBox.GComboBox()
        Me.lblFamilyLink = New System.Windows.Forms.Label()
        Me.GcboFamilyLink = New GXComboBox.GComboBox()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblEndPaymentType = New System.Windows.Forms.Label()
        Me.GcboEndPaymentType = New GXComboBox.GComboBox()
        Me.lblCreditPaymentType = New System.Windows.Forms.Label()
        Me.GcboCreditPaymentType = New GXComboBox.GComboBox()
        Me.lblCancelReason = New System.Windows.Forms.Label()
        Me.GcboCancelReason = New GXComboBox.GComboBox()
        Me.lblNbDaysBeforeSale = New System.Windows.Forms.Label()
        Me.mskBeforeSale = New GXMask.GMask()
        Me.lblNbDaysBeforeSending = New System.Windows.Forms.Label()
        Me.mskBeforeSend = New GXMask.GMask()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.GcboSource = New GXComboBox.GComboBox()
        Me.lblSourceForQueue = New System.Windows.Forms.Label()
        Me.gCboSourceForQueue = New GXComboBox.GComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.GcboStatus = New GXComboBox.GComboBox()
        Me.lblSupport = New System.Windows.Forms.Label()
        Me.GcboSupport = New GXComboBox.GComboBox()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblOrderInvoice = New System.Windows.Forms.Label()
        Me.GEcboOrderInvoice = New GXECombo.GECombo()
        Me.panelNewCashdesk = New System.Windows.Forms.Panel()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.GEComboFormat = New GXECombo.GECombo()
        Me.grpHeader = New System.Windows.Forms.GroupBox()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.chkCorporateName = New System.Windows.Forms.CheckBox()
        Me.chkLogo = New System.Windows.Forms.CheckBox()
        Me.chkAddress = New System.Windows.Forms.CheckBox()
        Me.chkSiret = New System.Windows.Forms.CheckBox()
        Me.chkTaxId = New System.Windows.Forms.CheckBox()
        Me.lblAddressee = New System.Windows.Forms.Label()
        Me.chkAddressee = New System.Windows.Forms.CheckBox()
        Me.grpDetail = New System.Windows.Forms.GroupBox()
        Me.lblKeycardNumber = New System.Windows.Forms.Label()
        Me.chkKeycardNumber = New System.Windows.Forms.CheckBox()
        Me.lblOnCredit = New System.Windows.Forms.Label()
        Me.chkOnCredit = New System.Windows.Forms.CheckBox()
        Me.grpProduction = New System.Windows.Forms.GroupBox()
        Me.lblCopyQty = New System.Windows.Forms.Label()
        Me.updDeliveryCopies = New System.Windows.Forms.NumericUpDown()
        Me.lblOrderInvoiceTitle = New System.Windows.Forms.Label()
        Me.txtOrderInvoiceTitle = New System.Windows.Forms.TextBox()
        Me.lblQuoteInvoiceTitle = New System.Windows.Forms.Label()
        Me.txtQuoteInvoiceTitle = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblOut = New System.Windows.Forms.Label()
        Me.lstMoreInfo = New System.Windows.Forms.ListBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.lblIn = New System.Windows.Forms.Label()
        Me.ListMoreInfo = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage()
        Me.chkReturnList = New System.Windows.Forms.CheckBox()
        Me.lblLogo = New System.Windows.Forms.Label()
        Me.mskLogo = New System.Windows.Forms.TextBox()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage6 = New System.Windows.Forms.TabPage()
        Me.chkMF_Name = New System.Windows.Forms.CheckBox()
        Me.chkMF_SurName = New System.Windows.Forms.CheckBox()
        Me.chkMF_Gender = New System.Windows.Forms.CheckBox()
        Me.chkMF_Birthdate = New System.Windows.Forms.CheckBox()
        Me.chkMF_Nationality = New System.Windows.Forms.CheckBox()
        Me.chkMF_Type = New System.Windows.Forms.CheckBox()
        Me.chkMF_Heading = New System.Windows.Forms.CheckBox()
        Me.chkMF_Phone = New System.Windows.Forms.CheckBox()
        Me.chkMf_Mobile = New System.Windows.Forms.CheckBox()
        Me.chkMF_Fax = New System.Windows.Forms.CheckBox()
        Me.chkMF_Address1 = New System.Windows.Forms.CheckBox()
        Me.chkMF_Address2 = New System.Windows.Forms.CheckBox()
        Me.chkMF_Address3 = New System.Windows.Forms.CheckBox()
        Me.chkMF_Address4 = New System.Windows.Forms.CheckBox()
        Me.chkMF_ZipCode = New System.Windows.Forms.CheckBox()
        Me.chkMF_Town = New System.Windows.Forms.CheckBox()
        Me.chkMF_Country = New System.Windows.Forms.CheckBox()
        Me.chkMF_Mail = New System.Windows.Forms.CheckBox()
        Me.chkMF_Picture = New System.Windows.Forms.CheckBox()
        Me._SSTab1_TabPage7 = New System.Windows.Forms.TabPage()
        Me.lblQuoteValidity = New System.Windows.Forms.Label()
        Me.mskQuoteValidity = New System.Windows.Forms.MaskedTextBox()
        Me.GEComboDuration = New GXECombo.GECombo()
        Me.lblMailBody = New System.Windows.Forms.Label()
        Me.txtQuoteBody = New System.Windows.Forms.TextBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.fraLoyalty.SuspendLayout()
        Me.fraMoreInfo.SuspendLayout()
        Me.fraSales.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.panelNewCashdesk.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpProduction.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me._SSTab1_TabPage5.SuspendLayout()
        Me._SSTab1_TabPage6.SuspendLayout()
        Me._SSTab1_TabPage7.SuspendLayout()
        CType(Me.updDeliveryCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskBeforeSale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskBeforeSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEcboOrderInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEComboFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEComboDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage6)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Location = New System.Drawing.Point(8, 8)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.Size = New System.Drawing.Size(584, 460)
        Me.SSTab1.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(406, 476)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 27)
        Me.cmdOK.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(502, 476)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 27)
        Me.cmdCancel.TabIndex = 2
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(8, 476)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(90, 27)
        Me.cmdHelp.TabIndex = 3
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.fraLoyalty)
        Me._SSTab1_TabPage0.Controls.Add(Me.fraMoreInfo)
        Me._SSTab1_TabPage0.Controls.Add(Me.fraSales)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage0.TabIndex = 0
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.lblFamilyType)
        Me._SSTab1_TabPage1.Controls.Add(Me.GcboFamilyType)
        Me._SSTab1_TabPage1.Controls.Add(Me.lblFamilyLink)
        Me._SSTab1_TabPage1.Controls.Add(Me.GcboFamilyLink)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage1.TabIndex = 1
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.lblEndPaymentType)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboEndPaymentType)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblCreditPaymentType)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboCreditPaymentType)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblCancelReason)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboCancelReason)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblNbDaysBeforeSale)
        Me._SSTab1_TabPage2.Controls.Add(Me.mskBeforeSale)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblNbDaysBeforeSending)
        Me._SSTab1_TabPage2.Controls.Add(Me.mskBeforeSend)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblSource)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboSource)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblSourceForQueue)
        Me._SSTab1_TabPage2.Controls.Add(Me.gCboSourceForQueue)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblStatus)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboStatus)
        Me._SSTab1_TabPage2.Controls.Add(Me.lblSupport)
        Me._SSTab1_TabPage2.Controls.Add(Me.GcboSupport)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage2.TabIndex = 2
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.lblOrderInvoice)
        Me._SSTab1_TabPage3.Controls.Add(Me.GEcboOrderInvoice)
        Me._SSTab1_TabPage3.Controls.Add(Me.panelNewCashdesk)
        Me._SSTab1_TabPage3.Controls.Add(Me.lblOrderInvoiceTitle)
        Me._SSTab1_TabPage3.Controls.Add(Me.txtOrderInvoiceTitle)
        Me._SSTab1_TabPage3.Controls.Add(Me.lblQuoteInvoiceTitle)
        Me._SSTab1_TabPage3.Controls.Add(Me.txtQuoteInvoiceTitle)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage3.TabIndex = 3
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.lblOut)
        Me._SSTab1_TabPage4.Controls.Add(Me.lstMoreInfo)
        Me._SSTab1_TabPage4.Controls.Add(Me.cmdAdd)
        Me._SSTab1_TabPage4.Controls.Add(Me.cmdDelete)
        Me._SSTab1_TabPage4.Controls.Add(Me.lblIn)
        Me._SSTab1_TabPage4.Controls.Add(Me.ListMoreInfo)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage4.TabIndex = 4
        '
        '_SSTab1_TabPage5
        '
        Me._SSTab1_TabPage5.Controls.Add(Me.chkReturnList)
        Me._SSTab1_TabPage5.Controls.Add(Me.lblLogo)
        Me._SSTab1_TabPage5.Controls.Add(Me.mskLogo)
        Me._SSTab1_TabPage5.Controls.Add(Me.cmdSearch)
        Me._SSTab1_TabPage5.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage5.TabIndex = 5
        '
        '_SSTab1_TabPage6
        '
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Name)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_SurName)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Gender)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Birthdate)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Nationality)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Type)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Heading)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Phone)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMf_Mobile)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Fax)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Address1)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Address2)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Address3)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Address4)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_ZipCode)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Town)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Country)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Mail)
        Me._SSTab1_TabPage6.Controls.Add(Me.chkMF_Picture)
        Me._SSTab1_TabPage6.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage6.Name = "_SSTab1_TabPage6"
        Me._SSTab1_TabPage6.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage6.TabIndex = 6
        '
        '_SSTab1_TabPage7
        '
        Me._SSTab1_TabPage7.Controls.Add(Me.lblQuoteValidity)
        Me._SSTab1_TabPage7.Controls.Add(Me.mskQuoteValidity)
        Me._SSTab1_TabPage7.Controls.Add(Me.GEComboDuration)
        Me._SSTab1_TabPage7.Controls.Add(Me.lblMailBody)
        Me._SSTab1_TabPage7.Controls.Add(Me.txtQuoteBody)
        Me._SSTab1_TabPage7.Location = New System.Drawing.Point(4, 25)
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(576, 407)
        Me._SSTab1_TabPage7.TabIndex = 7
        '
        'fraLoyalty
        '
        Me.fraLoyalty.Controls.Add(Me.lblCardSystem)
        Me.fraLoyalty.Controls.Add(Me.cboCardSystem)
        Me.fraLoyalty.Controls.Add(Me.optOneCard)
        Me.fraLoyalty.Controls.Add(Me.optMoreCard)
        Me.fraLoyalty.Controls.Add(Me.chkNVCClientSelection)
        Me.fraLoyalty.Controls.Add(Me.chkWarnIfNotValid)
        Me.fraLoyalty.Location = New System.Drawing.Point(8, 6)
        Me.fraLoyalty.Name = "fraLoyalty"
        Me.fraLoyalty.Size = New System.Drawing.Size(560, 132)
        Me.fraLoyalty.TabIndex = 0
        '
        'lblCardSystem
        '
        Me.lblCardSystem.Location = New System.Drawing.Point(12, 26)
        Me.lblCardSystem.Name = "lblCardSystem"
        Me.lblCardSystem.Size = New System.Drawing.Size(170, 20)
        Me.lblCardSystem.TabIndex = 0
        '
        'cboCardSystem
        '
        Me.cboCardSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCardSystem.Location = New System.Drawing.Point(190, 22)
        Me.cboCardSystem.Name = "cboCardSystem"
        Me.cboCardSystem.Size = New System.Drawing.Size(300, 24)
        Me.cboCardSystem.TabIndex = 1
        '
        'optOneCard
        '
        Me.optOneCard.Location = New System.Drawing.Point(12, 54)
        Me.optOneCard.Name = "optOneCard"
        Me.optOneCard.Size = New System.Drawing.Size(260, 22)
        Me.optOneCard.TabIndex = 2
        '
        'optMoreCard
        '
        Me.optMoreCard.Location = New System.Drawing.Point(290, 54)
        Me.optMoreCard.Name = "optMoreCard"
        Me.optMoreCard.Size = New System.Drawing.Size(260, 22)
        Me.optMoreCard.TabIndex = 3
        '
        'chkNVCClientSelection
        '
        Me.chkNVCClientSelection.Location = New System.Drawing.Point(12, 80)
        Me.chkNVCClientSelection.Name = "chkNVCClientSelection"
        Me.chkNVCClientSelection.Size = New System.Drawing.Size(536, 22)
        Me.chkNVCClientSelection.TabIndex = 4
        '
        'chkWarnIfNotValid
        '
        Me.chkWarnIfNotValid.Location = New System.Drawing.Point(12, 104)
        Me.chkWarnIfNotValid.Name = "chkWarnIfNotValid"
        Me.chkWarnIfNotValid.Size = New System.Drawing.Size(536, 22)
        Me.chkWarnIfNotValid.TabIndex = 5
        '
        'fraMoreInfo
        '
        Me.fraMoreInfo.Controls.Add(Me.lblCountry)
        Me.fraMoreInfo.Controls.Add(Me.GComboCountry)
        Me.fraMoreInfo.Controls.Add(Me.lblNationality)
        Me.fraMoreInfo.Controls.Add(Me.GComboNationality)
        Me.fraMoreInfo.Controls.Add(Me.lblIdentity)
        Me.fraMoreInfo.Controls.Add(Me.GComboIdentity)
        Me.fraMoreInfo.Controls.Add(Me.lblCause)
        Me.fraMoreInfo.Controls.Add(Me.GComboCause)
        Me.fraMoreInfo.Controls.Add(Me.lblHeading)
        Me.fraMoreInfo.Controls.Add(Me.GComboHeading)
        Me.fraMoreInfo.Location = New System.Drawing.Point(8, 142)
        Me.fraMoreInfo.Name = "fraMoreInfo"
        Me.fraMoreInfo.Size = New System.Drawing.Size(560, 172)
        Me.fraMoreInfo.TabIndex = 1
        '
        'lblCountry
        '
        Me.lblCountry.Location = New System.Drawing.Point(12, 26)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(170, 20)
        Me.lblCountry.TabIndex = 0
        '
        'GComboCountry
        '
        Me.GComboCountry.Location = New System.Drawing.Point(190, 22)
        Me.GComboCountry.Name = "GComboCountry"
        Me.GComboCountry.Size = New System.Drawing.Size(356, 24)
        Me.GComboCountry.TabIndex = 1
        '
        'lblNationality
        '
        Me.lblNationality.Location = New System.Drawing.Point(12, 55)
        Me.lblNationality.Name = "lblNationality"
        Me.lblNationality.Size = New System.Drawing.Size(170, 20)
        Me.lblNationality.TabIndex = 2
        '
        'GComboNationality
        '
        Me.GComboNationality.Location = New System.Drawing.Point(190, 51)
        Me.GComboNationality.Name = "GComboNationality"
        Me.GComboNationality.Size = New System.Drawing.Size(356, 24)
        Me.GComboNationality.TabIndex = 3
        '
        'lblIdentity
        '
        Me.lblIdentity.Location = New System.Drawing.Point(12, 84)
        Me.lblIdentity.Name = "lblIdentity"
        Me.lblIdentity.Size = New System.Drawing.Size(170, 20)
        Me.lblIdentity.TabIndex = 4
        '
        'GComboIdentity
        '
        Me.GComboIdentity.Location = New System.Drawing.Point(190, 80)
        Me.GComboIdentity.Name = "GComboIdentity"
        Me.GComboIdentity.Size = New System.Drawing.Size(356, 24)
        Me.GComboIdentity.TabIndex = 5
        '
        'lblCause
        '
        Me.lblCause.Location = New System.Drawing.Point(12, 113)
        Me.lblCause.Name = "lblCause"
        Me.lblCause.Size = New System.Drawing.Size(170, 20)
        Me.lblCause.TabIndex = 6
        '
        'GComboCause
        '
        Me.GComboCause.Location = New System.Drawing.Point(190, 109)
        Me.GComboCause.Name = "GComboCause"
        Me.GComboCause.Size = New System.Drawing.Size(356, 24)
        Me.GComboCause.TabIndex = 7
        '
        'lblHeading
        '
        Me.lblHeading.Location = New System.Drawing.Point(12, 142)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(170, 20)
        Me.lblHeading.TabIndex = 8
        '
        'GComboHeading
        '
        Me.GComboHeading.Location = New System.Drawing.Point(190, 138)
        Me.GComboHeading.Name = "GComboHeading"
        Me.GComboHeading.Size = New System.Drawing.Size(356, 24)
        Me.GComboHeading.TabIndex = 9
        '
        'fraSales
        '
        Me.fraSales.Controls.Add(Me.optCashDesk)
        Me.fraSales.Controls.Add(Me.optBadge)
        Me.fraSales.Controls.Add(Me.chkSaleHisto)
        Me.fraSales.Location = New System.Drawing.Point(8, 318)
        Me.fraSales.Name = "fraSales"
        Me.fraSales.Size = New System.Drawing.Size(560, 56)
        Me.fraSales.TabIndex = 2
        '
        'optCashDesk
        '
        Me.optCashDesk.Location = New System.Drawing.Point(12, 24)
        Me.optCashDesk.Name = "optCashDesk"
        Me.optCashDesk.Size = New System.Drawing.Size(170, 22)
        Me.optCashDesk.TabIndex = 0
        '
        'optBadge
        '
        Me.optBadge.Location = New System.Drawing.Point(190, 24)
        Me.optBadge.Name = "optBadge"
        Me.optBadge.Size = New System.Drawing.Size(170, 22)
        Me.optBadge.TabIndex = 1
        '
        'chkSaleHisto
        '
        Me.chkSaleHisto.Location = New System.Drawing.Point(370, 24)
        Me.chkSaleHisto.Name = "chkSaleHisto"
        Me.chkSaleHisto.Size = New System.Drawing.Size(180, 22)
        Me.chkSaleHisto.TabIndex = 2
        '
        'lblFamilyType
        '
        Me.lblFamilyType.Location = New System.Drawing.Point(12, 16)
        Me.lblFamilyType.Name = "lblFamilyType"
        Me.lblFamilyType.Size = New System.Drawing.Size(200, 20)
        Me.lblFamilyType.TabIndex = 0
        '
        'GcboFamilyType
        '
        Me.GcboFamilyType.Location = New System.Drawing.Point(220, 12)
        Me.GcboFamilyType.Name = "GcboFamilyType"
        Me.GcboFamilyType.Size = New System.Drawing.Size(340, 24)
        Me.GcboFamilyType.TabIndex = 1
        '
        'lblFamilyLink
        '
        Me.lblFamilyLink.Location = New System.Drawing.Point(12, 48)
        Me.lblFamilyLink.Name = "lblFamilyLink"
        Me.lblFamilyLink.Size = New System.Drawing.Size(200, 20)
        Me.lblFamilyLink.TabIndex = 2
        '
        'GcboFamilyLink
        '
        Me.GcboFamilyLink.Location = New System.Drawing.Point(220, 44)
        Me.GcboFamilyLink.Name = "GcboFamilyLink"
        Me.GcboFamilyLink.Size = New System.Drawing.Size(340, 24)
        Me.GcboFamilyLink.TabIndex = 3
        '
        'lblEndPaymentType
        '
        Me.lblEndPaymentType.Location = New System.Drawing.Point(12, 16)
        Me.lblEndPaymentType.Name = "lblEndPaymentType"
        Me.lblEndPaymentType.Size = New System.Drawing.Size(200, 20)
        Me.lblEndPaymentType.TabIndex = 0
        '
        'GcboEndPaymentType
        '
        Me.GcboEndPaymentType.Location = New System.Drawing.Point(220, 12)
        Me.GcboEndPaymentType.Name = "GcboEndPaymentType"
        Me.GcboEndPaymentType.Size = New System.Drawing.Size(340, 24)
        Me.GcboEndPaymentType.TabIndex = 1
        '
        'lblCreditPaymentType
        '
        Me.lblCreditPaymentType.Location = New System.Drawing.Point(12, 48)
        Me.lblCreditPaymentType.Name = "lblCreditPaymentType"
        Me.lblCreditPaymentType.Size = New System.Drawing.Size(200, 20)
        Me.lblCreditPaymentType.TabIndex = 2
        '
        'GcboCreditPaymentType
        '
        Me.GcboCreditPaymentType.Location = New System.Drawing.Point(220, 44)
        Me.GcboCreditPaymentType.Name = "GcboCreditPaymentType"
        Me.GcboCreditPaymentType.Size = New System.Drawing.Size(340, 24)
        Me.GcboCreditPaymentType.TabIndex = 3
        '
        'lblCancelReason
        '
        Me.lblCancelReason.Location = New System.Drawing.Point(12, 80)
        Me.lblCancelReason.Name = "lblCancelReason"
        Me.lblCancelReason.Size = New System.Drawing.Size(200, 20)
        Me.lblCancelReason.TabIndex = 4
        '
        'GcboCancelReason
        '
        Me.GcboCancelReason.Location = New System.Drawing.Point(220, 76)
        Me.GcboCancelReason.Name = "GcboCancelReason"
        Me.GcboCancelReason.Size = New System.Drawing.Size(340, 24)
        Me.GcboCancelReason.TabIndex = 5
        '
        'lblNbDaysBeforeSale
        '
        Me.lblNbDaysBeforeSale.Location = New System.Drawing.Point(12, 112)
        Me.lblNbDaysBeforeSale.Name = "lblNbDaysBeforeSale"
        Me.lblNbDaysBeforeSale.Size = New System.Drawing.Size(200, 20)
        Me.lblNbDaysBeforeSale.TabIndex = 6
        '
        'mskBeforeSale
        '
        Me.mskBeforeSale.GEnabled = True
        Me.mskBeforeSale.Location = New System.Drawing.Point(220, 108)
        Me.mskBeforeSale.Mask = "####"
        Me.mskBeforeSale.MaxLength = CType(4, Short)
        Me.mskBeforeSale.Name = "mskBeforeSale"
        Me.mskBeforeSale.Size = New System.Drawing.Size(60, 24)
        Me.mskBeforeSale.TabIndex = 7
        '
        'lblNbDaysBeforeSending
        '
        Me.lblNbDaysBeforeSending.Location = New System.Drawing.Point(12, 144)
        Me.lblNbDaysBeforeSending.Name = "lblNbDaysBeforeSending"
        Me.lblNbDaysBeforeSending.Size = New System.Drawing.Size(200, 20)
        Me.lblNbDaysBeforeSending.TabIndex = 8
        '
        'mskBeforeSend
        '
        Me.mskBeforeSend.GEnabled = True
        Me.mskBeforeSend.Location = New System.Drawing.Point(220, 140)
        Me.mskBeforeSend.Mask = "####"
        Me.mskBeforeSend.MaxLength = CType(4, Short)
        Me.mskBeforeSend.Name = "mskBeforeSend"
        Me.mskBeforeSend.Size = New System.Drawing.Size(60, 24)
        Me.mskBeforeSend.TabIndex = 9
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(12, 176)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(200, 20)
        Me.lblSource.TabIndex = 10
        '
        'GcboSource
        '
        Me.GcboSource.Location = New System.Drawing.Point(220, 172)
        Me.GcboSource.Name = "GcboSource"
        Me.GcboSource.Size = New System.Drawing.Size(340, 24)
        Me.GcboSource.TabIndex = 11
        '
        'lblSourceForQueue
        '
        Me.lblSourceForQueue.Location = New System.Drawing.Point(12, 208)
        Me.lblSourceForQueue.Name = "lblSourceForQueue"
        Me.lblSourceForQueue.Size = New System.Drawing.Size(200, 20)
        Me.lblSourceForQueue.TabIndex = 12
        '
        'gCboSourceForQueue
        '
        Me.gCboSourceForQueue.Location = New System.Drawing.Point(220, 204)
        Me.gCboSourceForQueue.Name = "gCboSourceForQueue"
        Me.gCboSourceForQueue.Size = New System.Drawing.Size(340, 24)
        Me.gCboSourceForQueue.TabIndex = 13
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 240)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(200, 20)
        Me.lblStatus.TabIndex = 14
        '
        'GcboStatus
        '
        Me.GcboStatus.Location = New System.Drawing.Point(220, 236)
        Me.GcboStatus.Name = "GcboStatus"
        Me.GcboStatus.Size = New System.Drawing.Size(340, 24)
        Me.GcboStatus.TabIndex = 15
        '
        'lblSupport
        '
        Me.lblSupport.Location = New System.Drawing.Point(12, 272)
        Me.lblSupport.Name = "lblSupport"
        Me.lblSupport.Size = New System.Drawing.Size(200, 20)
        Me.lblSupport.TabIndex = 16
        '
        'GcboSupport
        '
        Me.GcboSupport.Location = New System.Drawing.Point(220, 268)
        Me.GcboSupport.Name = "GcboSupport"
        Me.GcboSupport.Size = New System.Drawing.Size(340, 24)
        Me.GcboSupport.TabIndex = 17
        '
        'lblOrderInvoice
        '
        Me.lblOrderInvoice.Location = New System.Drawing.Point(12, 16)
        Me.lblOrderInvoice.Name = "lblOrderInvoice"
        Me.lblOrderInvoice.Size = New System.Drawing.Size(200, 20)
        Me.lblOrderInvoice.TabIndex = 0
        '
        'GEcboOrderInvoice
        '
        Me.GEcboOrderInvoice.Location = New System.Drawing.Point(220, 12)
        Me.GEcboOrderInvoice.Name = "GEcboOrderInvoice"
        Me.GEcboOrderInvoice.Size = New System.Drawing.Size(340, 24)
        Me.GEcboOrderInvoice.TabIndex = 1
        '
        'panelNewCashdesk
        '
        Me.panelNewCashdesk.Controls.Add(Me.lblFormat)
        Me.panelNewCashdesk.Controls.Add(Me.GEComboFormat)
        Me.panelNewCashdesk.Controls.Add(Me.grpHeader)
        Me.panelNewCashdesk.Controls.Add(Me.grpDetail)
        Me.panelNewCashdesk.Controls.Add(Me.grpProduction)
        Me.panelNewCashdesk.Location = New System.Drawing.Point(8, 44)
        Me.panelNewCashdesk.Name = "panelNewCashdesk"
        Me.panelNewCashdesk.Size = New System.Drawing.Size(560, 268)
        Me.panelNewCashdesk.TabIndex = 2
        '
        'lblFormat
        '
        Me.lblFormat.Location = New System.Drawing.Point(4, 8)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(200, 20)
        Me.lblFormat.TabIndex = 0
        '
        'GEComboFormat
        '
        Me.GEComboFormat.Location = New System.Drawing.Point(212, 4)
        Me.GEComboFormat.Name = "GEComboFormat"
        Me.GEComboFormat.Size = New System.Drawing.Size(340, 24)
        Me.GEComboFormat.TabIndex = 1
        '
        'grpHeader
        '
        Me.grpHeader.Controls.Add(Me.lblCompany)
        Me.grpHeader.Controls.Add(Me.chkCorporateName)
        Me.grpHeader.Controls.Add(Me.chkLogo)
        Me.grpHeader.Controls.Add(Me.chkAddress)
        Me.grpHeader.Controls.Add(Me.chkSiret)
        Me.grpHeader.Controls.Add(Me.chkTaxId)
        Me.grpHeader.Controls.Add(Me.lblAddressee)
        Me.grpHeader.Controls.Add(Me.chkAddressee)
        Me.grpHeader.Location = New System.Drawing.Point(4, 36)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(548, 110)
        Me.grpHeader.TabIndex = 2
        '
        'lblCompany
        '
        Me.lblCompany.Location = New System.Drawing.Point(10, 22)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(120, 20)
        Me.lblCompany.TabIndex = 0
        '
        'chkCorporateName
        '
        Me.chkCorporateName.Location = New System.Drawing.Point(140, 20)
        Me.chkCorporateName.Name = "chkCorporateName"
        Me.chkCorporateName.Size = New System.Drawing.Size(130, 22)
        Me.chkCorporateName.TabIndex = 1
        '
        'chkLogo
        '
        Me.chkLogo.Location = New System.Drawing.Point(280, 20)
        Me.chkLogo.Name = "chkLogo"
        Me.chkLogo.Size = New System.Drawing.Size(130, 22)
        Me.chkLogo.TabIndex = 2
        '
        'chkAddress
        '
        Me.chkAddress.Location = New System.Drawing.Point(420, 20)
        Me.chkAddress.Name = "chkAddress"
        Me.chkAddress.Size = New System.Drawing.Size(120, 22)
        Me.chkAddress.TabIndex = 3
        '
        'chkSiret
        '
        Me.chkSiret.Location = New System.Drawing.Point(140, 48)
        Me.chkSiret.Name = "chkSiret"
        Me.chkSiret.Size = New System.Drawing.Size(130, 22)
        Me.chkSiret.TabIndex = 4
        '
        'chkTaxId
        '
        Me.chkTaxId.Location = New System.Drawing.Point(280, 48)
        Me.chkTaxId.Name = "chkTaxId"
        Me.chkTaxId.Size = New System.Drawing.Size(130, 22)
        Me.chkTaxId.TabIndex = 5
        '
        'lblAddressee
        '
        Me.lblAddressee.Location = New System.Drawing.Point(10, 80)
        Me.lblAddressee.Name = "lblAddressee"
        Me.lblAddressee.Size = New System.Drawing.Size(120, 20)
        Me.lblAddressee.TabIndex = 6
        '
        'chkAddressee
        '
        Me.chkAddressee.Location = New System.Drawing.Point(140, 78)
        Me.chkAddressee.Name = "chkAddressee"
        Me.chkAddressee.Size = New System.Drawing.Size(130, 22)
        Me.chkAddressee.TabIndex = 7
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.lblKeycardNumber)
        Me.grpDetail.Controls.Add(Me.chkKeycardNumber)
        Me.grpDetail.Controls.Add(Me.lblOnCredit)
        Me.grpDetail.Controls.Add(Me.chkOnCredit)
        Me.grpDetail.Location = New System.Drawing.Point(4, 152)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(548, 56)
        Me.grpDetail.TabIndex = 3
        '
        'lblKeycardNumber
        '
        Me.lblKeycardNumber.Location = New System.Drawing.Point(10, 26)
        Me.lblKeycardNumber.Name = "lblKeycardNumber"
        Me.lblKeycardNumber.Size = New System.Drawing.Size(120, 20)
        Me.lblKeycardNumber.TabIndex = 0
        '
        'chkKeycardNumber
        '
        Me.chkKeycardNumber.Location = New System.Drawing.Point(140, 24)
        Me.chkKeycardNumber.Name = "chkKeycardNumber"
        Me.chkKeycardNumber.Size = New System.Drawing.Size(130, 22)
        Me.chkKeycardNumber.TabIndex = 1
        '
        'lblOnCredit
        '
        Me.lblOnCredit.Location = New System.Drawing.Point(280, 26)
        Me.lblOnCredit.Name = "lblOnCredit"
        Me.lblOnCredit.Size = New System.Drawing.Size(120, 20)
        Me.lblOnCredit.TabIndex = 2
        '
        'chkOnCredit
        '
        Me.chkOnCredit.Location = New System.Drawing.Point(410, 24)
        Me.chkOnCredit.Name = "chkOnCredit"
        Me.chkOnCredit.Size = New System.Drawing.Size(130, 22)
        Me.chkOnCredit.TabIndex = 3
        '
        'grpProduction
        '
        Me.grpProduction.Controls.Add(Me.lblCopyQty)
        Me.grpProduction.Controls.Add(Me.updDeliveryCopies)
        Me.grpProduction.Location = New System.Drawing.Point(4, 214)
        Me.grpProduction.Name = "grpProduction"
        Me.grpProduction.Size = New System.Drawing.Size(548, 50)
        Me.grpProduction.TabIndex = 4
        '
        'lblCopyQty
        '
        Me.lblCopyQty.Location = New System.Drawing.Point(10, 22)
        Me.lblCopyQty.Name = "lblCopyQty"
        Me.lblCopyQty.Size = New System.Drawing.Size(200, 20)
        Me.lblCopyQty.TabIndex = 0
        '
        'updDeliveryCopies
        '
        Me.updDeliveryCopies.Location = New System.Drawing.Point(220, 18)
        Me.updDeliveryCopies.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.updDeliveryCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updDeliveryCopies.Name = "updDeliveryCopies"
        Me.updDeliveryCopies.Size = New System.Drawing.Size(60, 24)
        Me.updDeliveryCopies.TabIndex = 1
        Me.updDeliveryCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblOrderInvoiceTitle
        '
        Me.lblOrderInvoiceTitle.Location = New System.Drawing.Point(12, 324)
        Me.lblOrderInvoiceTitle.Name = "lblOrderInvoiceTitle"
        Me.lblOrderInvoiceTitle.Size = New System.Drawing.Size(200, 20)
        Me.lblOrderInvoiceTitle.TabIndex = 3
        '
        'txtOrderInvoiceTitle
        '
        Me.txtOrderInvoiceTitle.Location = New System.Drawing.Point(220, 320)
        Me.txtOrderInvoiceTitle.Name = "txtOrderInvoiceTitle"
        Me.txtOrderInvoiceTitle.Size = New System.Drawing.Size(340, 24)
        Me.txtOrderInvoiceTitle.TabIndex = 4
        '
        'lblQuoteInvoiceTitle
        '
        Me.lblQuoteInvoiceTitle.Location = New System.Drawing.Point(12, 356)
        Me.lblQuoteInvoiceTitle.Name = "lblQuoteInvoiceTitle"
        Me.lblQuoteInvoiceTitle.Size = New System.Drawing.Size(200, 20)
        Me.lblQuoteInvoiceTitle.TabIndex = 5
        '
        'txtQuoteInvoiceTitle
        '
        Me.txtQuoteInvoiceTitle.Location = New System.Drawing.Point(220, 352)
        Me.txtQuoteInvoiceTitle.Name = "txtQuoteInvoiceTitle"
        Me.txtQuoteInvoiceTitle.Size = New System.Drawing.Size(340, 24)
        Me.txtQuoteInvoiceTitle.TabIndex = 6
        '
        'lblOut
        '
        Me.lblOut.Location = New System.Drawing.Point(12, 10)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(200, 20)
        Me.lblOut.TabIndex = 0
        '
        'lstMoreInfo
        '
        Me.lstMoreInfo.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMoreInfo.Location = New System.Drawing.Point(12, 32)
        Me.lstMoreInfo.Name = "lstMoreInfo"
        Me.lstMoreInfo.Size = New System.Drawing.Size(184, 340)
        Me.lstMoreInfo.TabIndex = 1
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(204, 150)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(80, 27)
        Me.cmdAdd.TabIndex = 2
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(204, 186)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 27)
        Me.cmdDelete.TabIndex = 3
        '
        'lblIn
        '
        Me.lblIn.Location = New System.Drawing.Point(292, 10)
        Me.lblIn.Name = "lblIn"
        Me.lblIn.Size = New System.Drawing.Size(276, 20)
        Me.lblIn.TabIndex = 4
        '
        'ListMoreInfo
        '
        Me.ListMoreInfo.AllowUpdate = False
        Me.ListMoreInfo.Location = New System.Drawing.Point(292, 32)
        Me.ListMoreInfo.Name = "ListMoreInfo"
        Me.ListMoreInfo.RecordSelectors = False
        Me.ListMoreInfo.Size = New System.Drawing.Size(276, 340)
        Me.ListMoreInfo.TabIndex = 5
        ' Columns of Z: 0 code and label, 1 "corresponds to", 2 the client field's number (hidden), 3 its name.
        Me.ListMoreInfo.Columns(0).Width = 92
        Me.ListMoreInfo.Columns(1).Width = 86
        Me.ListMoreInfo.Columns(2).Visible = False
        Me.ListMoreInfo.Columns(3).Width = 94
        '
        'chkReturnList
        '
        Me.chkReturnList.Location = New System.Drawing.Point(12, 12)
        Me.chkReturnList.Name = "chkReturnList"
        Me.chkReturnList.Size = New System.Drawing.Size(540, 22)
        Me.chkReturnList.TabIndex = 0
        '
        'lblLogo
        '
        Me.lblLogo.Location = New System.Drawing.Point(12, 46)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.Size = New System.Drawing.Size(120, 20)
        Me.lblLogo.TabIndex = 1
        '
        'mskLogo
        '
        Me.mskLogo.Location = New System.Drawing.Point(140, 42)
        Me.mskLogo.Name = "mskLogo"
        Me.mskLogo.Size = New System.Drawing.Size(300, 24)
        Me.mskLogo.TabIndex = 2
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(448, 41)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(112, 27)
        Me.cmdSearch.TabIndex = 3
        '
        'chkMF_Name
        '
        Me.chkMF_Name.Checked = True
        Me.chkMF_Name.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMF_Name.Enabled = False
        Me.chkMF_Name.Location = New System.Drawing.Point(12, 10)
        Me.chkMF_Name.Name = "chkMF_Name"
        Me.chkMF_Name.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Name.TabIndex = 0
        '
        'chkMF_SurName
        '
        Me.chkMF_SurName.Location = New System.Drawing.Point(12, 38)
        Me.chkMF_SurName.Name = "chkMF_SurName"
        Me.chkMF_SurName.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_SurName.TabIndex = 1
        '
        'chkMF_Gender
        '
        Me.chkMF_Gender.Location = New System.Drawing.Point(12, 66)
        Me.chkMF_Gender.Name = "chkMF_Gender"
        Me.chkMF_Gender.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Gender.TabIndex = 2
        '
        'chkMF_Birthdate
        '
        Me.chkMF_Birthdate.Location = New System.Drawing.Point(12, 94)
        Me.chkMF_Birthdate.Name = "chkMF_Birthdate"
        Me.chkMF_Birthdate.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Birthdate.TabIndex = 3
        '
        'chkMF_Nationality
        '
        Me.chkMF_Nationality.Location = New System.Drawing.Point(12, 122)
        Me.chkMF_Nationality.Name = "chkMF_Nationality"
        Me.chkMF_Nationality.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Nationality.TabIndex = 4
        '
        'chkMF_Type
        '
        Me.chkMF_Type.Location = New System.Drawing.Point(12, 150)
        Me.chkMF_Type.Name = "chkMF_Type"
        Me.chkMF_Type.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Type.TabIndex = 5
        '
        'chkMF_Heading
        '
        Me.chkMF_Heading.Location = New System.Drawing.Point(12, 178)
        Me.chkMF_Heading.Name = "chkMF_Heading"
        Me.chkMF_Heading.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Heading.TabIndex = 6
        '
        'chkMF_Phone
        '
        Me.chkMF_Phone.Location = New System.Drawing.Point(12, 206)
        Me.chkMF_Phone.Name = "chkMF_Phone"
        Me.chkMF_Phone.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Phone.TabIndex = 7
        '
        'chkMf_Mobile
        '
        Me.chkMf_Mobile.Location = New System.Drawing.Point(12, 234)
        Me.chkMf_Mobile.Name = "chkMf_Mobile"
        Me.chkMf_Mobile.Size = New System.Drawing.Size(270, 22)
        Me.chkMf_Mobile.TabIndex = 8
        '
        'chkMF_Fax
        '
        Me.chkMF_Fax.Location = New System.Drawing.Point(12, 262)
        Me.chkMF_Fax.Name = "chkMF_Fax"
        Me.chkMF_Fax.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Fax.TabIndex = 9
        '
        'chkMF_Address1
        '
        Me.chkMF_Address1.Location = New System.Drawing.Point(292, 10)
        Me.chkMF_Address1.Name = "chkMF_Address1"
        Me.chkMF_Address1.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Address1.TabIndex = 10
        '
        'chkMF_Address2
        '
        Me.chkMF_Address2.Location = New System.Drawing.Point(292, 38)
        Me.chkMF_Address2.Name = "chkMF_Address2"
        Me.chkMF_Address2.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Address2.TabIndex = 11
        '
        'chkMF_Address3
        '
        Me.chkMF_Address3.Location = New System.Drawing.Point(292, 66)
        Me.chkMF_Address3.Name = "chkMF_Address3"
        Me.chkMF_Address3.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Address3.TabIndex = 12
        '
        'chkMF_Address4
        '
        Me.chkMF_Address4.Location = New System.Drawing.Point(292, 94)
        Me.chkMF_Address4.Name = "chkMF_Address4"
        Me.chkMF_Address4.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Address4.TabIndex = 13
        '
        'chkMF_ZipCode
        '
        Me.chkMF_ZipCode.Location = New System.Drawing.Point(292, 122)
        Me.chkMF_ZipCode.Name = "chkMF_ZipCode"
        Me.chkMF_ZipCode.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_ZipCode.TabIndex = 14
        '
        'chkMF_Town
        '
        Me.chkMF_Town.Location = New System.Drawing.Point(292, 150)
        Me.chkMF_Town.Name = "chkMF_Town"
        Me.chkMF_Town.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Town.TabIndex = 15
        '
        'chkMF_Country
        '
        Me.chkMF_Country.Location = New System.Drawing.Point(292, 178)
        Me.chkMF_Country.Name = "chkMF_Country"
        Me.chkMF_Country.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Country.TabIndex = 16
        '
        'chkMF_Mail
        '
        Me.chkMF_Mail.Location = New System.Drawing.Point(292, 206)
        Me.chkMF_Mail.Name = "chkMF_Mail"
        Me.chkMF_Mail.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Mail.TabIndex = 17
        '
        'chkMF_Picture
        '
        Me.chkMF_Picture.Location = New System.Drawing.Point(292, 234)
        Me.chkMF_Picture.Name = "chkMF_Picture"
        Me.chkMF_Picture.Size = New System.Drawing.Size(270, 22)
        Me.chkMF_Picture.TabIndex = 18
        '
        'lblQuoteValidity
        '
        Me.lblQuoteValidity.Location = New System.Drawing.Point(12, 16)
        Me.lblQuoteValidity.Name = "lblQuoteValidity"
        Me.lblQuoteValidity.Size = New System.Drawing.Size(200, 20)
        Me.lblQuoteValidity.TabIndex = 0
        '
        'mskQuoteValidity
        '
        Me.mskQuoteValidity.Location = New System.Drawing.Point(220, 12)
        Me.mskQuoteValidity.Mask = "9999"
        Me.mskQuoteValidity.Name = "mskQuoteValidity"
        Me.mskQuoteValidity.Size = New System.Drawing.Size(60, 24)
        Me.mskQuoteValidity.TabIndex = 1
        '
        'GEComboDuration
        '
        Me.GEComboDuration.Location = New System.Drawing.Point(288, 12)
        Me.GEComboDuration.Name = "GEComboDuration"
        Me.GEComboDuration.Size = New System.Drawing.Size(272, 24)
        Me.GEComboDuration.TabIndex = 2
        '
        'lblMailBody
        '
        Me.lblMailBody.Location = New System.Drawing.Point(12, 48)
        Me.lblMailBody.Name = "lblMailBody"
        Me.lblMailBody.Size = New System.Drawing.Size(540, 20)
        Me.lblMailBody.TabIndex = 3
        '
        'txtQuoteBody
        '
        Me.txtQuoteBody.Location = New System.Drawing.Point(12, 72)
        Me.txtQuoteBody.Multiline = True
        Me.txtQuoteBody.Name = "txtQuoteBody"
        Me.txtQuoteBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtQuoteBody.Size = New System.Drawing.Size(548, 300)
        Me.txtQuoteBody.TabIndex = 4
        '
        'frmConfig
        '
        Me.AcceptButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(600, 511)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.mskBeforeSale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskBeforeSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEcboOrderInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEComboFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEComboDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updDeliveryCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage7.ResumeLayout(False)
        Me._SSTab1_TabPage7.PerformLayout()
        Me._SSTab1_TabPage6.ResumeLayout(False)
        Me._SSTab1_TabPage6.PerformLayout()
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me._SSTab1_TabPage5.PerformLayout()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me._SSTab1_TabPage4.PerformLayout()
        Me.grpProduction.ResumeLayout(False)
        Me.grpProduction.PerformLayout()
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        Me.grpHeader.ResumeLayout(False)
        Me.grpHeader.PerformLayout()
        Me.panelNewCashdesk.ResumeLayout(False)
        Me.panelNewCashdesk.PerformLayout()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me._SSTab1_TabPage3.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._SSTab1_TabPage2.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage1.PerformLayout()
        Me.fraSales.ResumeLayout(False)
        Me.fraSales.PerformLayout()
        Me.fraMoreInfo.ResumeLayout(False)
        Me.fraMoreInfo.PerformLayout()
        Me.fraLoyalty.ResumeLayout(False)
        Me.fraLoyalty.PerformLayout()
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage0.PerformLayout()
        Me.SSTab1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
