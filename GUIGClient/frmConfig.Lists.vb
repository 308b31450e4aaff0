' Loads and formats the extra-information lists of the configuration form and tracks edits.
' loadGridMoreInfo fills the four-column Z grid and the MoreInfos collection from
' MoreInfoAutorised. loadLstMoreInfo then lists the MoreInfo codes that FindMIInGrid does not
' find. Formatlst writes the fixed six-character code column of those list entries and
' TextlstMoreInfo reads it back. Most event handlers only raise the shared Modify flag; a few also
' toggle controls or the form's accept button, and Option Strict Off lets handlers read Checked
' from an untyped sender.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System
Imports System.Windows.Forms
Imports GBasic
Imports GData
Imports GSale
Imports GCardSystem
Imports GXComboBox
Imports GUIGeski
Imports GUIGWGCardSystem
Imports GUIGGCardSystem
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 

''' <summary>
''' Builds a query for the items of the given InfoList code within the company's configuration
''' scope, then passes it to GGData.MakeItemList with Code, CompanyCode and Label as the column
''' names to fill gCboSourceForQueue.
''' </summary>
Private Sub LoadComboSource(ByVal InfoListCode As GBString)
    Dim SQL As String

    SQL = "SELECT Code, Label,CompanyCode FROM InfoListItem"
    SQL = SQL & " WHERE CompanyCode" & UI.Company.ConfigCodeToSQLEgal(True)
    SQL = SQL & " AND InfoList_Code" & InfoListCode.VBtoSQLEgal
    ' Sorting by Code then CompanyCode keeps rows that share a code next to each other.
    SQL = SQL & " ORDER BY Code,CompanyCode"

    Me.gCboSourceForQueue.SetItemList(GGData.MakeItemList(True, UI.Company.IsOtherConfigSuppliers, SQL, "Code", "CompanyCode", "Label"))
End Sub
	
''' <summary>
''' Reads the company's authorised extra-information rows into Z, one grid row per record, binds Z
''' to ListMoreInfo, and stores each row's code in MoreInfos keyed by the row index as text ("0",
''' "1", ...).
''' </summary>
Private Sub loadGridMoreInfo()
	Dim More As GBString
	Dim SQLMI As String
    Dim rsMI As GMDBResultSet = Nothing
    Dim z0 As Integer
    Dim n As Integer
	' Code and label are trimmed and joined by a single space, so the code can be cut back out at
	' the first space below.
	SQLMI = " SELECT LTRIM(RTRIM(Code))+ ' ' + LTRIM(RTRIM(Label)) AS CodeLabel,InfoClient"
	SQLMI = SQLMI & " FROM MoreInfoAutorised"
	SQLMI = SQLMI & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
	SQLMI = SQLMI & " ORDER BY Code,Label"
	' NbrMI is form-level, not local; the query fills it with the row count, which sizes Z and
	' decides whether cmdDelete is enabled.
	GGC.ExecuteQueryWithResult(SQLMI, rsMI, NbrMI)
	
    ' Rows 0 to NbrMI-1 and columns 0 to 3; with zero records the row range is 0 to -1 and the
    ' loop body does not run.
    Z.Redim(0, NbrMI - 1, 0, 3)
	For n = Z.LowerBound(1) To Z.UpperBound(1)
        Z.Value(n, CMOREINFO) = CStr(rsMI.rdoColumns("CodeLabel").Value)
		Z.Value(n, CCORRESP) = MMessage.FindMessage(2, ELabel.ELCorrespondTo)
        ' CCODE keeps the numeric InfoClient, while CINFOCLIENT shows its text, looked up as that
        ' number in message group 18.
        Z.Value(n, CCODE) = CShort(rsMI.rdoColumns("InfoClient").Value)
        Z.Value(n, CINFOCLIENT) = MMessage.FindMessage(18, CShort(rsMI.rdoColumns("InfoClient").Value))
		
        More = New GBString
		' Example: CodeLabel "AB Parking" gives z0 = 3 and More.Value "AB".
		z0 = InStr(Z.Value(n, CMOREINFO), " ")
		More.Value = VB.Left(Z.Value(n, CMOREINFO), z0 - 1)
		MoreInfos.Add(More, CStr(n))
		rsMI.MoveNext()
	Next 
    If rsMI IsNot Nothing Then rsMI.Close()
	Z.BindToGrid(ListMoreInfo)
	cmdDelete.Enabled = (NbrMI > 0)
End Sub

''' <summary>
''' Fills lstMoreInfo with the company's non-system MoreInfo entries, skipping any code that
''' FindMIInGrid reports, so the result depends on what the grid holds when this runs.
''' </summary>
Private Sub loadLstMoreInfo()
    Dim sSQL As String
    Dim rsMI As GMDBResultSet = Nothing
	Dim NbrMI As Integer
	Dim n As Short
	Dim z0 As Short
	Dim CodeLabel As String
	Dim Code As String
	Dim Label As String
	Dim InfoSys As New GBBoolean
	
	InfoSys.Value = False
	sSQL = " SELECT LTRIM(RTRIM(Code))+ ' ' + LTRIM(RTRIM(Label)) AS CodeLabel"
	sSQL = sSQL & " FROM MoreInfo"
	sSQL = sSQL & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
	' InfoSys is a false GBBoolean so that VBtoSQL renders false in the syntax of GD.BaseType.
	sSQL = sSQL & " AND InfoSys=" & InfoSys.VBtoSQL(GD.BaseType)
	sSQL = sSQL & " ORDER BY Code"
	GD.ExecuteQueryWithResult(sSQL, rsMI, NbrMI)
	
    For n = 0 To NbrMI - 1
        CodeLabel = CStr(rsMI.rdoColumns("CodeLabel").Value)
		' Splitting at the first space mirrors the query's join: "AB Parking" gives Code "AB" and
		' Label "Parking".
		z0 = InStr(CodeLabel, " ")
		Code = VB.Left(CodeLabel, z0 - 1)
		Label = VB.Mid(CodeLabel, z0 + 1)
		' Rewrites the entry with the fixed-width code column that TextlstMoreInfo later parses.
		CodeLabel = Formatlst(Code, Label)
		If Not FindMIInGrid(Code) Then
			lstMoreInfo.Items.Add(CodeLabel)
		End If
		rsMI.MoveNext()
	Next 
    If rsMI IsNot Nothing Then rsMI.Close()
	
End Sub

''' <summary>
''' The "!" fills the six @ placeholders from the left, padding the code with trailing spaces, and
''' Left cuts it to six characters; Code "AB" with Label "Parking" gives "AB    Parking".
''' </summary>
Private Function Formatlst(ByRef Code As String, ByRef Label As String) As String
    Dim Code6 As String
    Code6 = VB.Left(VB6.Format(Code, "!" & New String("@"c, 6)), 6)
    Formatlst = Code6 & Label
End Function

''' <summary>
''' Reads the selected lstMoreInfo entry back into the caller's Code and Label; when the item text
''' is empty, both ByRef arguments keep their incoming values.
''' </summary>
Private Sub TextlstMoreInfo(ByRef Code As String, ByRef Label As String)
	Dim CodeLabel As String
    Dim n As Integer
	CodeLabel = VB6.GetItemString(lstMoreInfo, lstMoreInfo.SelectedIndex)
	If CodeLabel <> "" Then
        ' Formatlst pads or cuts the code to six characters, so the label starts at the seventh.
        n = 7
		Code = Trim(VB.Left(CodeLabel, n - 1))
		Label = VB.Mid(CodeLabel, n)
		' The label is trimmed too, so "AB    Label" yields Code "AB" and Label "Label", and
		' "ABCDEFLabel" yields Code "ABCDEF" and Label "Label".
		Label = Trim(Label)
	End If
End Sub
	
''' <summary>
''' Marks the form modified only for the option that becomes checked; CheckedChanged also fires when
''' the option is cleared, and that case is ignored.
''' </summary>
Private Sub optBadge_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBadge.CheckedChanged
	If eventSender.Checked Then
		
		Modify = True
		
	End If
End Sub

Private Sub optCashDesk_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCashDesk.CheckedChanged
	If eventSender.Checked Then
		
		Modify = True
		
	End If
End Sub

Private Sub optMoreCard_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMoreCard.CheckedChanged
	If eventSender.Checked Then
		
		Modify = True
		
	End If
End Sub

Private Sub optOneCard_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOneCard.CheckedChanged
	If eventSender.Checked Then
		
		Modify = True
		
	End If
End Sub

''' <summary>
''' Unlike the option handlers, any change to these checkboxes marks the form modified, whether
''' checking or clearing.
''' </summary>
Private Sub DeliveryNoteFlags_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSiret.CheckedChanged, chkOnCredit.CheckedChanged, chkLogo.CheckedChanged, chkKeycardNumber.CheckedChanged, chkCorporateName.CheckedChanged, chkAddressee.CheckedChanged, chkAddress.CheckedChanged, chkTaxId.CheckedChanged
	
	Modify = True
	
End Sub

Private Sub SSTab1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.Enter
    ' Errors raised while moving focus, for example when chkReturnList cannot take focus, are
    ' ignored.
    On Error Resume Next

    ' Only the tab at index 1 redirects focus to chkReturnList when the tab control is entered.
    If SSTab1.SelectedIndex = 1 Then chkReturnList.Focus()
End Sub

Private Sub GEComboFormat_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles GEComboFormat.Change
    Modify = True
    ' BoundText is compared with 0 under Option Strict Off, so a bound value of 0 enables the
    ' invoice title fields and other numeric values disable them.
    If GEComboFormat.BoundText = 0 Then
        lblOrderInvoiceTitle.Enabled = True
        txtOrderInvoiceTitle.Enabled = True
    Else
        lblOrderInvoiceTitle.Enabled = False
        txtOrderInvoiceTitle.Enabled = False
    End If
End Sub

Private Sub updDeliveryCopies_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles updDeliveryCopies.ValueChanged
    Modify = True
End Sub

Private Sub txtOrderInvoiceTitle_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtOrderInvoiceTitle.TextChanged
    Modify = True
End Sub

''' <summary>
''' Every listed mandatory-field checkbox marks the form modified on any change of state.
''' </summary>
Private Sub MandatoryFields_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkMF_Address4.CheckedChanged, chkMF_Address3.CheckedChanged, chkMF_Address2.CheckedChanged, chkMF_Address1.CheckedChanged, chkMF_Type.CheckedChanged, chkMF_ZipCode.CheckedChanged, chkMF_Town.CheckedChanged, chkMF_Country.CheckedChanged, chkMF_Picture.CheckedChanged, chkMF_Phone.CheckedChanged, chkMF_Nationality.CheckedChanged, chkMf_Mobile.CheckedChanged, chkMF_Mail.CheckedChanged, chkMF_Heading.CheckedChanged, chkMF_Gender.CheckedChanged, chkMF_Fax.CheckedChanged, chkMF_SurName.CheckedChanged, chkMF_Birthdate.CheckedChanged
    Modify = True
End Sub

Private Sub txtQuoteInvoiceTitle_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtQuoteInvoiceTitle.TextChanged
    Modify = True
End Sub

''' <summary>
''' The values are passed as message numbers to MMessage.FindMessage, as ELCorrespondTo (43) in
''' group 2 in loadGridMoreInfo, so renumbering an entry changes which text is shown.
''' </summary>
Private Enum ELabel
    ETitle = 0
    ELCancel = 1
    ELOK = 2
    ELHelp = 3
    EtConfig = 4
    EtIHM = 5
    EFraMoreInfo = 6
    ElblCountry = 7
    ElblNationality = 8
    Echkreturnlist = 9
    Elbllogo = 10
    EcmdSearch = 11
    Edt = 12
    EPicture = 13
    ElblIdentity = 14
    ElblCardSystem = 15
    ElblCause = 16
    EchkSaleHisto = 17
    EfraSales = 18
    EoptCashDesk = 19
    EoptBadge = 20
    EtOrder = 21
    ElblEndPaymentType = 22
    ElblCreditPaymentType = 23
    ElblCancelReason = 24
    ElblNbDaysBeforeSale = 25
    ElblNbDaysBeforeSending = 26
    ElblSource = 27
    ElblStatus = 28
    ElblSupport = 29
    ElblOrderInvoice = 30
    EtMoreInfo = 31
    ElblOut = 32
    ElblIn = 33
    EcmdAdd = 34
    EcmdDelete = 35
    EtFamily = 36
    ElblFamilyType = 37
    ElblFamilyLink = 38
    ElblHeading = 39
    EfraLoyalty = 40
    EoptOneCard = 41
    EoptMoreCard = 42
    ELCorrespondTo = 43
    EColMoreInfo = 44
    EColInfoClient = 45
    EchkNVCClientSelection = 46
    EchkWarnIfNotValid = 47
    ElblFormat = 48
    EgrpHeader = 49
    ElblCompany = 50
    EchkCorporateName = 51
    EchkLogo = 52
    EchkAddress = 53
    EchkSiret = 54
    EchkAccountNumber = 55
    EchkTaxId = 56
    ElblAddressee = 57
    EgrpDetail = 58
    ElblKeycardNumber = 59
    EchkKeycardNumber = 60
    ElblOnCreditInformation = 61
    EchkOnCreditInformation = 62
    EgrpProduction = 63
    ElblDisplay = 64
    EchkWithoutPrevious = 65
    ElblCopyQuantity = 66
    EtOrderInvoice = 67
    ElblSourceForQueue = 68
    ElblOrderInvoiceTitle = 69
    EchkMF_Address1 = 70
    EchkMF_Address2 = 71
    EchkMF_Address3 = 72
    EchkMF_Address4 = 73
    EchkMF_Birthdate = 74
    EchkMF_Country = 75
    EchkMF_Fax = 76
    EchkMF_Gender = 77
    EchkMF_Heading = 78
    EchkMF_Mail = 79
    EchkMf_Mobile = 80
    EchkMF_Name = 81
    EchkMF_Nationality = 82
    EchkMF_Phone = 83
    EchkMF_Picture = 84
    EchkMF_SurName = 85
    EchkMF_Town = 86
    EchkMF_Type = 87
    EchkMF_ZipCode = 88
    EtabMandatoryFields = 89
    ElblQuoteInvoiceTitle = 90
    EtabQuote = 91
    ElblQuoteValidity = 92
    ElblQuoteBody = 93
End Enum

Private Sub txtQuoteBody_GotFocus(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtQuoteBody.GotFocus
    ' While the quote body has focus, the form has no accept button, so Enter stays in the text
    ' box instead of clicking cmdOK.
    Me.AcceptButton = Nothing
End Sub

Private Sub txtQuoteBody_LostFocus(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtQuoteBody.LostFocus
    ' Restores cmdOK as the accept button when focus leaves; without this pairing, Enter would
    ' stay disabled for the whole form.
    Me.AcceptButton = Me.cmdOK
End Sub
Private Sub txtQuoteBody_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtQuoteBody.TextChanged
    Modify = True
End Sub
Private Sub mskQuoteValidity_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles mskQuoteValidity.TextChanged
    Modify = True
End Sub

''' <summary>
''' Like the other value handlers, any duration change marks the form modified.
''' </summary>
Private Sub GEComboDuration_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles GEComboDuration.Change
    Modify = True
End Sub

End Class
