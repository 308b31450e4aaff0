Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form
#Region "   Windows Form Designer generated code  "
    Friend WithEvents fraMoreInfo As System.Windows.Forms.GroupBox
    Friend WithEvents fraSales As System.Windows.Forms.GroupBox
    Friend WithEvents fraLoyalty As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents GEcboOrderInvoice As GXECombo.GECombo
    Public WithEvents lblOrderInvoice As System.Windows.Forms.Label
    Public WithEvents GEComboFormat As GXECombo.GECombo
    Public WithEvents grpProduction As System.Windows.Forms.GroupBox
    Public WithEvents lblCopyQty As System.Windows.Forms.Label
    Public WithEvents grpDetail As System.Windows.Forms.GroupBox
    Public WithEvents chkOnCredit As System.Windows.Forms.CheckBox
    Public WithEvents chkKeycardNumber As System.Windows.Forms.CheckBox
    Public WithEvents lblOnCredit As System.Windows.Forms.Label
    Public WithEvents lblKeycardNumber As System.Windows.Forms.Label
    Public WithEvents lblFormat As System.Windows.Forms.Label
    Public WithEvents grpHeader As System.Windows.Forms.GroupBox
    Public WithEvents lblAddressee As System.Windows.Forms.Label
    Public WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents chkCorporateName As System.Windows.Forms.CheckBox
    Public WithEvents chkLogo As System.Windows.Forms.CheckBox
    Public WithEvents chkAddress As System.Windows.Forms.CheckBox
    Public WithEvents chkSiret As System.Windows.Forms.CheckBox
    Public WithEvents chkAddressee As System.Windows.Forms.CheckBox
    Public WithEvents chkTaxId As System.Windows.Forms.CheckBox
    Friend WithEvents panelNewCashdesk As System.Windows.Forms.Panel
    Friend WithEvents updDeliveryCopies As System.Windows.Forms.NumericUpDown
    Public WithEvents gCboSourceForQueue As GXComboBox.GComboBox
    Public WithEvents lblSourceForQueue As System.Windows.Forms.Label
    Friend WithEvents txtOrderInvoiceTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderInvoiceTitle As System.Windows.Forms.Label
    Friend WithEvents _SSTab1_TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents chkMF_Birthdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_SurName As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Name As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Nationality As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Heading As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Phone As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Fax As System.Windows.Forms.CheckBox
    Friend WithEvents chkMf_Mobile As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Mail As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Gender As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Address1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Address4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Address3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Address2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Picture As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Country As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Town As System.Windows.Forms.CheckBox
#End Region
End Class
