' Loads the stored client configuration and user-interface settings into this form when it opens,
' and tracks whether anything has been edited. The load handler fills the combo item lists first,
' then selects the stored values by code and company code, then sets the captions and removes the
' tabs the cashier may not use. At the end it clears Modify and Cancelled. Change handlers set
' Modify, and some of them also re-enable dependent controls. When the form is closed through
' Cancel with pending changes, frmConfig_Closing asks for confirmation, and frmConfig_Closed
' disposes the lookup combos.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GData

Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The order of steps matters here. The three combo loaders run before any
	''' SelectItemByCodeAndSuffix call or card-system scan, so the stored codes have items to match
	''' against. LoadMessage runs before the rights checks remove tabs, so every tab captioned
	''' through the TAB constants still exists.
	''' </summary>
	Private Sub frmConfig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		MyForm.Frm = Me
		MyForm.CenterScreen()
		GUI.GTDBGrid.SetFlatStyle(ListMoreInfo)
		
		GeneralLoadCombos()
		LoadInfoListCombos()
		
		OrderLoadCombos()
		
		' Picks the first card system whose Code, as a string, equals the stored CardSystemCode.
		' Index 0 is the blank card system added by GeneralLoadCombos. If nothing matches, the
		' loop changes nothing and the combo keeps its current selection.
		For i = 0 To cboCardSystem.Items.Count - 1
			If CStr(CType(cboCardSystem.Items(i), GGCardSystem.GCardSystem).Code) = GGCLientGGCGlobal_definst.GGC.CConfig.CardSystemCode.Value Then
				cboCardSystem.SelectedIndex = i
				Exit For
			End If
		Next 
		
		' Each info-list combo is matched on both the code and the company code. The lists are
		' built ordered by Code then CompanyCode, so the same code can appear once for each
		' company.
		GComboCountry.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value, GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value)
		GComboNationality.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.InfoListNationality.Value, GGCLientGGCGlobal_definst.GGC.CConfig.ILNationality_CompanyCode.Value)
		GComboIdentity.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.InfoListIdentity.Value, GGCLientGGCGlobal_definst.GGC.CConfig.ILIdentity_CompanyCode.Value)
		GComboCause.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCause.Value, GGCLientGGCGlobal_definst.GGC.CConfig.ILCause_CompanyCode.Value)
		GComboHeading.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.InfoListHeading.Value, GGCLientGGCGlobal_definst.GGC.CConfig.ILHeading_CompanyCode.Value)
		
		' UpdateContext, called near the end of loading, enables optCashDesk and optBadge only
		' when this box is checked.
		chkSaleHisto.CheckState = If(GGCLientGGCGlobal_definst.GGC.CConfig.SaleHisto.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
		
		' Only Badge selects optBadge. Any other IdClient value, not just CashDesk, falls back to
		' optCashDesk.
		If GGCLientGGCGlobal_definst.GGC.CConfig.IdClient = GGCLient.GDeclaration.EIDClient.Badge Then
			optBadge.Checked = True
			optCashDesk.Checked = False
		Else
			optCashDesk.Checked = True
			optBadge.Checked = False
		End If
		' Only One selects optOneCard. Every other CardQuantity value selects optMoreCard.
		If GGCLientGGCGlobal_definst.GGC.CConfig.CardQuantity = GGCLient.GDeclaration.ECardQuantity.One Then
			optOneCard.Checked = True
			optMoreCard.Checked = False
		Else
			optMoreCard.Checked = True
			optOneCard.Checked = False
		End If
		
		chkNVCClientSelection.CheckState = If(GGCLientGGCGlobal_definst.GGC.CConfig.NVCClientSelection.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
		chkWarnIfNotValid.CheckState = If(GGCLientGGCGlobal_definst.GGC.CConfig.WarnIfNotValid.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
		
		LoadMessage()
		
		' Removing the tab does not skip the two family combo selections that follow. They are
		' still set from the configuration, only hidden.
		If Not UI.Cashier.Allow("SCRMFamilyManagement") Then SSTab1.TabPages.Remove(_SSTab1_TabPage1)
		
		GcboFamilyType.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.FamilyTypeList.Value, GGCLientGGCGlobal_definst.GGC.CConfig.FamilyType_CompanyCode.Value)
		GcboFamilyLink.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.FamilyLinkList.Value, GGCLientGGCGlobal_definst.GGC.CConfig.FamilyLink_CompanyCode.Value)
		
		If Not UI.Cashier.Allow("SCRMOrderManagement") Then SSTab1.TabPages.Remove(_SSTab1_TabPage2)
		
		GcboEndPaymentType.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderEndPaymentType.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OEndPayment_CompanyCode.Value)
		GcboCreditPaymentType.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderCreditPaymentType.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OCreditPayment_CompanyCode.Value)
		GcboCancelReason.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderCancelReasonList.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OCancelReason_CompanyCode.Value)
		mskBeforeSale.Text = CStr(GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSale.Value)
		mskBeforeSend.Text = CStr(GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSending.Value)
		GcboSource.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderSourceList.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OSource_CompanyCode.Value)
		
		' With no order source list stored, the queue-source combo stays disabled and is not
		' loaded. Otherwise _sourceInfoListCode remembers which list the combo was loaded from, so
		' UpdateContextSource reloads it only when a different source list is picked.
		If String.IsNullOrEmpty(GGCLientGGCGlobal_definst.GGC.CConfig.OrderSourceList.Value) Then
			gCboSourceForQueue.Enabled = False
		Else
			_sourceInfoListCode = GGCLientGGCGlobal_definst.GGC.CConfig.OrderSourceList.Value
			LoadComboSource(GGCLientGGCGlobal_definst.GGC.CConfig.OrderSourceList)
			gCboSourceForQueue.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OSourceForQueue.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OSource_CompanyCode.Value)
		End If
		GcboStatus.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderStatusList.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OStatus_CompanyCode.Value)
		GcboSupport.SelectItemByCodeAndSuffix(GGCLientGGCGlobal_definst.GGC.CConfig.OrderPrintingSupport.Value, GGCLientGGCGlobal_definst.GGC.CConfig.OPrintSupport_CompanyCode.Value)
		' The end payment type is hidden on the new cash desk, and panelNewCashdesk is shown only
		' there.
		lblEndPaymentType.Visible = Not IsNewCashDesk
		GcboEndPaymentType.Visible = Not IsNewCashDesk
		
		' The stored invoice mode is bound as its integer text before LoadOrderInvoice reads the
		' same value to enable or disable the invoice layout controls.
		GEcboOrderInvoice.BoundText = CStr(GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoice)
		panelNewCashdesk.Visible = IsNewCashDesk
		LoadOrderInvoice()
		
		If UI.ReturnList Then
			chkReturnList.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkReturnList.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		mskLogo.Text = UI.PictureName
		
		LoadMandatoryFields()
		
		
		' The quote validity is kept as a count plus a reference unit. GEComboDuration has its
		' domain set in LoadInfoListCombos, which runs earlier, before its BoundText is assigned
		' here.
		mskQuoteValidity.Text = CStr(GGCLientGGCGlobal_definst.GGC.CConfig.QuoteValidityNumberOfRU)
		GEComboDuration.BoundText = CStr(GGCLientGGCGlobal_definst.GGC.CConfig.QuoteValidityRefUnit)
		
		txtQuoteBody.Text = GGCLientGGCGlobal_definst.GGC.CConfig.QuoteBodyText.Value
		
		Call loadGridMoreInfo()
		Call loadLstMoreInfo()
		
		Cursor = System.Windows.Forms.Cursors.Default
		
		' Runs after every value is loaded, so the option buttons follow the loaded sale-history
		' state and OK follows the update right.
		UpdateContext()
		' LoadOrderInvoice always sets Modify through DeliveryNoteValid, as can any Change handler
		' fired by the selections above. Clearing it here makes a form closed through Cancel
		' without edits skip the prompt.
		Modify = False
		' Only Cancel sets Cancelled, so the closing prompt appears only when the form is left through
		' Cancel.
		Cancelled = False
	End Sub
	
	''' <summary>
	''' Copies each mandatory-field flag from the configuration onto its checkbox, one flag to one
	''' box.
	''' </summary>
	Private Sub LoadMandatoryFields()
		With GGCLientGGCGlobal_definst.GGC.CConfig.MandatoryFields
			chkMF_SurName.Checked = .Surname
			chkMF_Birthdate.Checked = .BirthDate
			chkMF_Nationality.Checked = .Nationality
			chkMF_Phone.Checked = .TelephonNumber
			chkMf_Mobile.Checked = .MobilNumber
			chkMF_Fax.Checked = .FaxNumber
			chkMF_Mail.Checked = .Mail
			chkMF_Type.Checked = .ClientType
			chkMF_Gender.Checked = .Sex
			chkMF_Heading.Checked = .Heading
			chkMF_Address1.Checked = .Address1
			chkMF_Address2.Checked = .Address2
			chkMF_Address3.Checked = .Address3
			chkMF_Address4.Checked = .Address4
			chkMF_ZipCode.Checked = .PostCode
			chkMF_Town.Checked = .Town
			chkMF_Country.Checked = .Country
			chkMF_Picture.Checked = .Picture
			
		End With
		
	End Sub
	
	
	''' <summary>
	''' DeliveryNoteValid runs first, so the format and layout groups are enabled only when the
	''' stored mode is not Noinvoice. A nonzero SmallOrderInvoice selects format "1", takes the
	''' small flag set and disables the title. Otherwise the code selects format "0" and takes
	''' BigOrderInvoice.
	''' </summary>
	Private Sub LoadOrderInvoice()
		Dim OI As GData.GDeclaration.EDeliveryNoteProperties
		Dim iVal As Integer
		
		DeliveryNoteValid(GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoice)
		If GGCLientGGCGlobal_definst.GGC.CConfig.SmallOrderInvoice <> 0 Then
			GEComboFormat.BoundText = "1"
			OI = GGCLientGGCGlobal_definst.GGC.CConfig.SmallOrderInvoice
			lblOrderInvoiceTitle.Enabled = False
			txtOrderInvoiceTitle.Enabled = False
		Else
			GEComboFormat.BoundText = "0"
			OI = GGCLientGGCGlobal_definst.GGC.CConfig.BigOrderInvoice
			lblOrderInvoiceTitle.Enabled = True
			txtOrderInvoiceTitle.Enabled = True
		End If
		
		' Each checkbox tests one flag bit: (OI And flag) = flag. For example, with only Logo and
		' Address set in OI, just chkLogo and chkAddress end up checked.
		chkCorporateName.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.Corporate) = GData.GDeclaration.EDeliveryNoteProperties.Corporate
		chkLogo.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.Logo) = GData.GDeclaration.EDeliveryNoteProperties.Logo
		chkAddress.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.Address) = GData.GDeclaration.EDeliveryNoteProperties.Address
		chkSiret.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.CorpID) = GData.GDeclaration.EDeliveryNoteProperties.CorpID
		chkTaxId.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.TVA) = GData.GDeclaration.EDeliveryNoteProperties.TVA
		chkAddressee.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.Addressee) = GData.GDeclaration.EDeliveryNoteProperties.Addressee
		chkKeycardNumber.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.KeycardNumber) = GData.GDeclaration.EDeliveryNoteProperties.KeycardNumber
		chkOnCredit.Checked = (OI And GData.GDeclaration.EDeliveryNoteProperties.OnCredit) = GData.GDeclaration.EDeliveryNoteProperties.OnCredit
		' These titles are assigned after DeliveryNoteValid, so a stored Noinvoice mode still
		' shows the stored titles on load. Only a later change in GEcboOrderInvoice clears them.
		txtOrderInvoiceTitle.Text = GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoiceTitle.Value
		txtQuoteInvoiceTitle.Text = GGCLientGGCGlobal_definst.GGC.CConfig.QuoteInvoiceTitle.Value
		iVal = GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoiceCopyQuantity
		' NumericUpDown.Value throws when given a value outside Minimum to Maximum. An
		' out-of-range stored copy count is therefore ignored, and the control keeps its current
		' value.
		If iVal >= updDeliveryCopies.Minimum And iVal <= updDeliveryCopies.Maximum Then
			updDeliveryCopies.Value = iVal
		End If
	End Sub
	
	
	Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		' The prompt needs three things: a pending change, a Cancel click, and update rights.
		' Answering No keeps the form open and clears Cancelled, so a later close does not ask again
		' unless Cancel is clicked again.
		If Modify And Cancelled And UI.Cashier.Allow("SGDConfigurationUpd") Then
			' Any answer other than No lets the close go ahead.
			If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.Question) = MsgBoxResult.No Then
				e.Cancel = True
				Cancelled = False
			End If
		End If
	End Sub
	
	Private Sub frmConfig_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		' Resume Next makes a failing Dispose on one combo move on to the next one, and GoTo 0
		' restores normal error handling afterwards.
		On Error Resume Next
		Call GComboCountry.Dispose()
		Call GComboNationality.Dispose()
		Call GComboIdentity.Dispose()
		Call GComboCause.Dispose()
		Call GcboEndPaymentType.Dispose()
		Call GcboCreditPaymentType.Dispose()
		Call GcboCancelReason.Dispose()
		Call GcboSource.Dispose()
		Call GcboStatus.Dispose()
		Call GcboSupport.Dispose()
		Call GcboFamilyType.Dispose()
		Call GcboFamilyLink.Dispose()
		Call GComboHeading.Dispose()
		On Error GoTo 0
	End Sub
	
	''' <summary>
	''' Every caption comes from message group 2 by item number. The heading label and the search
	''' button append fixed text to theirs, and chkAddressee reuses message 53, the same text as
	''' chkAddress.
	''' </summary>
	Private Sub LoadMessage()
		Text = MMessage.FindMessage(2,0)
		cmdCancel.Text = MMessage.FindMessage(2,1)
		cmdOK.Text = MMessage.FindMessage(2,2)
		cmdHelp.Text = MMessage.FindMessage(2,3)
		SSTab1.TabPages.Item(TABGLOBAL).Text = MMessage.FindMessage(2,4)
		fraLoyalty.Text = MMessage.FindMessage(2,40)
		lblCardSystem.Text = MMessage.FindMessage(2,15)
		optOneCard.Text = MMessage.FindMessage(2,41)
		optMoreCard.Text = MMessage.FindMessage(2,42)
		chkNVCClientSelection.Text = MMessage.FindMessage(2,46)
		chkWarnIfNotValid.Text = MMessage.FindMessage(2,47)
		fraMoreInfo.Text = MMessage.FindMessage(2,6)
		lblCountry.Text = MMessage.FindMessage(2,7)
		lblNationality.Text = MMessage.FindMessage(2,8)
		lblIdentity.Text = MMessage.FindMessage(2,14)
		lblCause.Text = MMessage.FindMessage(2,16)
		lblHeading.Text = MMessage.FindMessage(2,39) & " ...) :"
		fraSales.Text = MMessage.FindMessage(2,18)
		optCashDesk.Text = MMessage.FindMessage(2,19)
		optBadge.Text = MMessage.FindMessage(2,20)
		chkSaleHisto.Text = MMessage.FindMessage(2,17)
		
		'Family Management
		SSTab1.TabPages.Item(TABFAMILY).Text = MMessage.FindMessage(2,36)
		lblFamilyType.Text = MMessage.FindMessage(2,37)
		lblFamilyLink.Text = MMessage.FindMessage(2,38)
		
		SSTab1.TabPages.Item(TABORDER).Text = MMessage.FindMessage(2,21)
		lblEndPaymentType.Text = MMessage.FindMessage(2,22)
		lblCreditPaymentType.Text = MMessage.FindMessage(2,23)
		lblCancelReason.Text = MMessage.FindMessage(2,24)
		lblNbDaysBeforeSale.Text = MMessage.FindMessage(2,25)
		lblNbDaysBeforeSending.Text = MMessage.FindMessage(2,26)
		lblSource.Text = MMessage.FindMessage(2,27)
		lblStatus.Text = MMessage.FindMessage(2,28)
		lblSupport.Text = MMessage.FindMessage(2,29)
        lblSourceForQueue.Text = MMessage.FindMessage(2, 68)
		
		SSTab1.TabPages.Item(TABINVOICE).Text = MMessage.FindMessage(2,67)
		lblOrderInvoice.Text = MMessage.FindMessage(2,30)
		'New Cashdesk
		lblFormat.Text = MMessage.FindMessage(2,48)
		grpHeader.Text = MMessage.FindMessage(2, 49)
		lblCompany.Text = MMessage.FindMessage(2, 50)
		chkCorporateName.Text = MMessage.FindMessage(2, 51)
		chkLogo.Text = MMessage.FindMessage(2, 52)
		chkAddress.Text = MMessage.FindMessage(2, 53)
		chkSiret.Text = MMessage.FindMessage(2, 54)
		chkTaxId.Text = MMessage.FindMessage(2, 56)
		lblAddressee.Text = MMessage.FindMessage(2, 57)
		chkAddressee.Text = MMessage.FindMessage(2, 53)
		grpDetail.Text = MMessage.FindMessage(2, 58)
		lblKeycardNumber.Text = MMessage.FindMessage(2, 59)
		chkKeycardNumber.Text = MMessage.FindMessage(2, 60)
		lblOnCredit.Text = MMessage.FindMessage(2, 61)
		chkOnCredit.Text = MMessage.FindMessage(2, 62)
		grpProduction.Text = MMessage.FindMessage(2, 63)
		lblCopyQty.Text = MMessage.FindMessage(2, 66)
		lblOrderInvoiceTitle.Text = MMessage.FindMessage(2,69)
		lblQuoteInvoiceTitle.Text = MMessage.FindMessage(2, 90)
		'More info
		SSTab1.TabPages.Item(TABMOREINFO).Text = MMessage.FindMessage(2,31)
		lblOut.Text = MMessage.FindMessage(2,32)
		lblIn.Text = MMessage.FindMessage(2,33)
		
		ListMoreInfo.Columns(CMOREINFO).Caption = MMessage.FindMessage(2,44)
		ListMoreInfo.Columns(CINFOCLIENT).Caption = MMessage.FindMessage(2,45)
		cmdAdd.Text = MMessage.FindMessage(2,34)
		cmdDelete.Text = MMessage.FindMessage(2,35)
		
		SSTab1.TabPages.Item(TABUI).Text = MMessage.FindMessage(2,5)
		chkReturnList.Text = MMessage.FindMessage(2,9)
		lblLogo.Text = MMessage.FindMessage(2,10)
		cmdSearch.Text = MMessage.FindMessage(2,11) & " ..."
		
		SSTab1.TabPages.Item(TABMF).Text = MMessage.FindMessage(2, 89)
		chkMF_Address1.Text = MMessage.FindMessage(2, 70)
		chkMF_Address2.Text = MMessage.FindMessage(2, 71)
		chkMF_Address3.Text = MMessage.FindMessage(2, 72)
		chkMF_Address4.Text = MMessage.FindMessage(2, 73)
		chkMF_Birthdate.Text = MMessage.FindMessage(2, 74)
		chkMF_Country.Text = MMessage.FindMessage(2, 75)
		chkMF_Fax.Text = MMessage.FindMessage(2, 76)
		chkMF_Gender.Text = MMessage.FindMessage(2, 77)
		chkMF_Heading.Text = MMessage.FindMessage(2, 78)
		chkMF_Mail.Text = MMessage.FindMessage(2, 79)
		chkMf_Mobile.Text = MMessage.FindMessage(2, 80)
        chkMF_Name.Text = MMessage.FindMessage(2, 81)
		chkMF_Nationality.Text = MMessage.FindMessage(2, 82)
		chkMF_Phone.Text = MMessage.FindMessage(2, 83)
		chkMF_Picture.Text = MMessage.FindMessage(2, 84)
		chkMF_SurName.Text = MMessage.FindMessage(2, 85)
		chkMF_Town.Text = MMessage.FindMessage(2, 86)
		chkMF_Type.Text = MMessage.FindMessage(2, 87)
		chkMF_ZipCode.Text = MMessage.FindMessage(2, 88)
		
		'Quote Configuration
		SSTab1.TabPages.Item(TABQUOTE).Text = MMessage.FindMessage(2, 91)
		lblQuoteValidity.Text = MMessage.FindMessage(2, 92)
		lblMailBody.Text = MMessage.FindMessage(2, 93)
		
		' Message 12 is kept in dt for use outside this routine.
		dt = MMessage.FindMessage(2, 12)
	End Sub
	
	
	''' <summary>
	''' Besides gating the sale-history options, this routine enables OK only for a cashier with
	''' SGDConfigurationUpd. Without that right, OK stays disabled and the form works read-only.
	''' </summary>
	Private Sub UpdateContext()
		If chkSaleHisto.CheckState = System.Windows.Forms.CheckState.Checked Then
			optCashDesk.Enabled = True
			optBadge.Enabled = True
		Else
			optCashDesk.Enabled = False
			optBadge.Enabled = False
		End If
		cmdOK.Enabled = UI.Cashier.Allow("SGDConfigurationUpd")
	End Sub
	
	''' <summary>
	''' Reloads the queue-source combo from the newly selected source list when its code is
	''' non-empty and differs from _sourceInfoListCode. For example, with list A stored at load,
	''' picking list B reloads the queue combo from B. Picking the blank item reloads nothing and
	''' disables the combo, so its current items stay loaded.
	''' </summary>
	Private Sub UpdateContextSource()
		Dim currentSelectedItem As GItem = GcboSource.SelectedItem
		
		If currentSelectedItem.Code <> _sourceInfoListCode AndAlso Not String.IsNullOrEmpty(currentSelectedItem.Code) Then
			gCboSourceForQueue.Enabled = True
			LoadComboSource(New GBString(currentSelectedItem.Code))
		End If
		
		gCboSourceForQueue.Enabled = Not String.IsNullOrEmpty(currentSelectedItem.Code)
	End Sub
	
	''' <summary>
	''' Like the handlers after it, this only marks a pending edit. frmConfig_Closing reads that
	''' mark to decide whether Cancel needs confirmation.
	''' </summary>
	Private Sub GcboCancelReason_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboCancelReason.Change
		Modify = True
	End Sub
	
	Private Sub GcboCreditPaymentType_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboCreditPaymentType.Change
		Modify = True
	End Sub
	
	Private Sub GcboEndPaymentType_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboEndPaymentType.Change
		Modify = True
	End Sub
	
	Private Sub GcboFamilyLink_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboFamilyLink.Change
		Modify = True
	End Sub
	
	Private Sub GcboFamilyType_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboFamilyType.Change
		Modify = True
	End Sub
	
	Private Sub GcboSupport_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboSupport.Change
		Modify = True
	End Sub
	
	''' <summary>
	''' A new source list also changes which items the queue-source combo can offer.
	''' </summary>
	Private Sub GcboSource_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboSource.Change
		Modify = True
		UpdateContextSource()
	End Sub
	
	Private Sub GcboStatus_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcboStatus.Change
		Modify = True
	End Sub
	
	''' <summary>
	''' UpdateContext recomputes the sale-history options and the OK button. It does not read this
	''' combo's value.
	''' </summary>
	Private Sub GComboCause_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GComboCause.Change
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub GComboCountry_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GComboCountry.Change
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub GComboHeading_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GComboHeading.Change
		Modify = True
	End Sub
	
	Private Sub GComboIdentity_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GComboIdentity.Change
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub GComboNationality_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GComboNationality.Change
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub GEcboOrderInvoice_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GEcboOrderInvoice.Change
		' BoundText holds the invoice mode as integer text, so it is converted to the
		' EOrderInvoice value before the layout controls are enabled or disabled.
		DeliveryNoteValid(CType(CInt(GEcboOrderInvoice.BoundText), GGCLient.GDeclaration.EOrderInvoice))
		Modify = True
	End Sub
	
	''' <summary>
	''' Any mode except Noinvoice enables the format and layout groups. Modify is set on every call,
	''' including the call from LoadOrderInvoice during load.
	''' </summary>
	Private Sub DeliveryNoteValid(ByVal mode As GGCLient.GDeclaration.EOrderInvoice)
		Dim bValue As Boolean
		
		bValue = mode <> GGCLient.GDeclaration.EOrderInvoice.Noinvoice
		lblFormat.Enabled = bValue
		GEComboFormat.Enabled = bValue
		grpHeader.Enabled = bValue
		grpDetail.Enabled = bValue
		grpProduction.Enabled = bValue
		If Not bValue Then
			' Choosing no invoice clears both titles on this form; OK saves them so.
			txtOrderInvoiceTitle.Text = String.Empty
			txtQuoteInvoiceTitle.Text = String.Empty
		End If
		
		Modify = True
	End Sub
	
	Private Sub ListMoreInfo_AfterColUpdate(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.ColEventArgs) Handles ListMoreInfo.AfterColUpdate
		Modify = True
	End Sub
	
	Private Sub lstMoreInfo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstMoreInfo.SelectedIndexChanged
		' SelectedIndex is -1 when nothing is selected, so Add is available only with an item
		' picked.
		cmdAdd.Enabled = lstMoreInfo.SelectedIndex <> -1
	End Sub
	
	Private Sub lstMoreInfo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstMoreInfo.DoubleClick
		' A double-click stands in for Add, but only when Add is enabled, so it does nothing
		' without a selection.
		If cmdAdd.Enabled = True Then
			cmdAdd_Click(cmdAdd, New System.EventArgs())
		End If
	End Sub
	
	Private Sub mskBeforeSale_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskBeforeSale.Change
		Modify = True
	End Sub
	
	Private Sub mskBeforeSend_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskBeforeSend.Change
		Modify = True
	End Sub
	
	Private Sub mskLogo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskLogo.TextChanged
		Modify = True
	End Sub
	
	Private Sub chkReturnList_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReturnList.CheckStateChanged
		Modify = True
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Cancelled is set before Close so that frmConfig_Closing, raised by Close, sees it and
		' can prompt.
		Cancelled = True
		Close()
	End Sub
	
	
	''' <summary>
	''' A blank card system goes in first, at index 0. The company's filtered card systems follow
	''' only when MakeCardSystemFilteredList returns True and collCardSystems is non-empty.
	''' Otherwise the combo holds only the blank entry.
	''' </summary>
	Private Sub GeneralLoadCombos()
		Dim ServerDate As GBInteger
		Dim cs As GGCardSystem.GCardSystem
		
		cs = New GGCardSystem.GCardSystem
		
		cboCardSystem.Items.Add(cs)
		
		
		ServerDate = New GBInteger
		
		ServerDate.Value = 2
		If GGCardSystemGCSGlobal_definst.GGCS.MakeCardSystemFilteredList(UI.Cashier.CompanyCode, Nothing, ServerDate, Nothing, collCardSystems) Then
			If collCardSystems.Count > 0 Then cboCardSystem.Items.AddRange(collCardSystems.ToArray)
		End If
		
	End Sub

	''' <summary>
	''' The company condition from ConfigCodeToSQLEgal(True) is appended directly after
	''' "CompanyCode". Both payment combos get their item lists from the same query through two
	''' separate MakeItemList calls. The two GE combos are configured by database, language and
	''' domain, and load nothing here.
	''' </summary>
	Private Sub OrderLoadCombos()
		Dim SqlSelect As String
		
		SqlSelect = "SELECT Code,Label,CompanyCode FROM PaymentType"
		SqlSelect = SqlSelect & " WHERE CompanyCode" & UI.Company.ConfigCodeToSQLEgal(True)
		SqlSelect = SqlSelect & " ORDER BY Code, CompanyCode"
		
		GcboEndPaymentType.SetItemList(MakeItemList(True, UI.Company.IsOtherConfigSuppliers, SqlSelect, "Code", "CompanyCode", "Label"))
		GcboCreditPaymentType.SetItemList(MakeItemList(True, UI.Company.IsOtherConfigSuppliers, SqlSelect, "Code", "CompanyCode", "Label"))
		
		SqlSelect = "SELECT Code, Label,CompanyCode FROM Support"
		SqlSelect = SqlSelect & " WHERE CompanyCode" & UI.Company.ConfigCodeToSQLEgal(True)
		SqlSelect = SqlSelect & " ORDER BY Code,CompanyCode"
		
		GcboSupport.SetItemList(MakeItemList(True, UI.Company.IsOtherConfigSuppliers, SqlSelect, "Code", "CompanyCode", "Label"))
		
		
		GEcboOrderInvoice.DatabaseName = UI.MDataBaseName
		GEcboOrderInvoice.Language = GBasicGBGlobal_definst.GB.Language
		GEcboOrderInvoice.Domain = "12"
		
		GEComboFormat.Language = GBasicGBGlobal_definst.GB.Language
		GEComboFormat.DatabaseName = MMessage.Source
		GEComboFormat.Domain = "20"
	End Sub
	
	''' <summary>
	''' One InfoList query, filtered and ordered like the order queries, builds a single GItemList.
	''' The same instance is then handed to ten combos. Their stored selections are made afterwards
	''' in frmConfig_Load by code and company code.
	''' </summary>
	Private Sub LoadInfoListCombos()
		
		Dim SqlSelect As String
		Dim m_ListTypeComboItems As GBasic.GItemList
		
		
		SqlSelect = "SELECT Code, Label,CompanyCode FROM InfoList"
		SqlSelect = SqlSelect & " WHERE CompanyCode" & UI.Company.ConfigCodeToSQLEgal(True)
		SqlSelect = SqlSelect & " ORDER BY Code,CompanyCode"
		
		m_ListTypeComboItems = MakeItemList(True, UI.Company.IsOtherConfigSuppliers, SqlSelect, "Code", "CompanyCode", "Label")
		
		GcboCancelReason.SetItemList(m_ListTypeComboItems)
		GcboSource.SetItemList(m_ListTypeComboItems)
		GcboStatus.SetItemList(m_ListTypeComboItems)
		GcboFamilyType.SetItemList(m_ListTypeComboItems)
		GcboFamilyLink.SetItemList(m_ListTypeComboItems)
		
		GComboCountry.SetItemList(m_ListTypeComboItems)
		GComboNationality.SetItemList(m_ListTypeComboItems)
		GComboIdentity.SetItemList(m_ListTypeComboItems)
		GComboCause.SetItemList(m_ListTypeComboItems)
		GComboHeading.SetItemList(m_ListTypeComboItems)
		
		GEComboDuration.Language = GBasicGBGlobal_definst.GB.Language
		GEComboDuration.DatabaseName = GDataGDGlobal_definst.GD.MMessage.Source
		GEComboDuration.Domain = "66"
		
	End Sub
End Class
