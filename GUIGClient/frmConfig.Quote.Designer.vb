Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkMF_ZipCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF_Type As System.Windows.Forms.CheckBox
    Friend WithEvents txtQuoteInvoiceTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblQuoteInvoiceTitle As System.Windows.Forms.Label
    Friend WithEvents _SSTab1_TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents txtQuoteBody As System.Windows.Forms.TextBox
    Friend WithEvents lblMailBody As System.Windows.Forms.Label
    Friend WithEvents mskQuoteValidity As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblQuoteValidity As System.Windows.Forms.Label
    Public WithEvents GEComboDuration As GXECombo.GECombo
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
