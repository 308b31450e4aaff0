' Holds the save side of the configuration form. Control events set Modify. cmdAdd and cmdDelete
' move codes between lstMoreInfo and the Z grid behind ListMoreInfo, with NbrMI as its row count.
' On OK, cmdOK_Click writes the logo and return-list settings to Config, then calls
' InitClientConfig to copy every control into GGC.CConfig. It then rebuilds the authorised
' extra-info records from the grid rows, applies the picture to frmClient, and copies the info
' list. Each step runs only if the previous ones succeeded.
Option Strict Off
Option Explicit On

Imports GSale
Imports GData
Imports GBasic
Imports GGCLient.GDeclaration
Imports GUI
Imports System

Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	
	'$ajout des infos complémentaires
	
	Private Sub cboCardSystem_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboCardSystem.SelectedIndexChanged
		' Each settings handler only sets Modify; cmdOK_Click saves nothing unless Modify is True.
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub chkNVCClientSelection_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNVCClientSelection.CheckStateChanged
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub chkSaleHisto_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSaleHisto.CheckStateChanged
		' Any change to sale history also selects the cash-desk option, so InitClientConfig will
		' store BySearchingOrTyping unless another identification option is chosen afterwards.
		optCashDesk.Checked = True
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub chkWarnIfNotValid_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkWarnIfNotValid.CheckStateChanged
		Modify = True
		UpdateContext()
	End Sub
	
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		Dim Code As String
		Dim Label As String
		
		Dim Frm As frmInfoClient
		
		' Code and Label start empty and are passed to TextlstMoreInfo before being written into
		' the new grid row.
		Code = ""
		Label = ""
		Frm = New frmInfoClient
		Frm.ShowDialog()
		' If the dialog returns NoInfo, no row is added, but the code below still sets Modify and
		' toggles the buttons.
		If Frm.Code <> EInfoClient.NoInfo Then
			Call TextlstMoreInfo(Code, Label)
			NbrMI = NbrMI + 1
			' The first row sizes Z as a single row with columns 0 to 3. Later rows are inserted
			' at index NbrMI - 1, so the new row is always last.
			If NbrMI <> 1 Then
				ListMoreInfo.Update()
				Z.Insert(1, NbrMI - 1)
			Else 
				Z.Redim(0, NbrMI - 1, 0, 3)
			End If
			' Column CMOREINFO holds the code and the label in one cell. FindMIInGrid and
			' cmdOK_Click split it at the first space, so the code part must be followed by a
			' space.
			Z.Value(NbrMI - 1, CMOREINFO) = GBasicGBGlobal_definst.GB.Tabul(Code, 5) & Label
			Z.Value(NbrMI - 1, CCORRESP) = MMessage.FindMessage(2, ELabel.ELCorrespondTo)
			Z.Value(NbrMI - 1, CCODE) = Frm.Code
			Z.Value(NbrMI - 1, CINFOCLIENT) = MMessage.FindMessage(18, Frm.Code)
			ListMoreInfo.Refresh()
			ListMoreInfo.Bookmark = NbrMI - 1
			' The chosen code leaves the available list while it is in the grid; cmdDelete_Click
			' adds it back.
			lstMoreInfo.Items.RemoveAt(lstMoreInfo.SelectedIndex)
			lstMoreInfo.SelectedIndex = - 1
		End If
		Modify = True
		cmdAdd.Enabled = False
		cmdDelete.Enabled = True
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		' Any runtime error jumps to the label at the end, so the handler ends with no message and
		' any steps after the failing one are skipped.
		On Error GoTo CmdDelete_Click_Error
		
		Dim nLigne As Short
		Dim Code As String
		
		nLigne = ListMoreInfo.Bookmark
		
		If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EDelete) = MsgBoxResult.Yes Then
			Modify = True
			nLigne = CShort(ListMoreInfo.Bookmark)
			' The cell text is read before the row is deleted, so the same text can be returned to
			' lstMoreInfo below.
			Code = ListMoreInfo.Columns.Item(CMOREINFO).Text
			NbrMI = NbrMI - 1
			If NbrMI <> 0 Then
				ListMoreInfo.Update()
			End If
			' After the delete, the selection moves to the row above the removed one, or to row 0
			' when the first row was removed. For example, deleting row 2 of 4 leaves the bookmark
			' on row 1.
			Z.Delete(1, nLigne)
			
			If NbrMI > 0 Then 
				If nLigne > 0 Then 
					ListMoreInfo.Bookmark = nLigne - 1
				Else
					ListMoreInfo.Bookmark = 0
				End If
			End If
			ListMoreInfo.Refresh()
			If MoreInfos.Count > nLigne Then 
				' Collection indexes start at 1, while grid rows start at 0. Rows added in the
				' dialog come after the loaded ones and have no entry.
				MoreInfos.Remove(nLigne + 1)
			End If
			lstMoreInfo.Items.Add(Code)
			If NbrMI = 0 Then cmdDelete.Enabled = False
		End If
		
CmdDelete_Click_Error: 
	End Sub
	
	''' <summary>
	''' Scans rows 0 to NbrMI - 1 and compares the text before the first space with Code. For a cell
	''' "AB Label", InStr gives 3 and Left takes "AB". The scan returns True on the first match.
	''' </summary>
	Private Function FindMIInGrid(ByRef Code As String) As Boolean
		Dim i As Short
		Dim p1 As Integer
		Dim FoundId As Boolean
		
		FoundId = False
		For i = 0 To NbrMI - 1
			p1 = InStr(Z.Value(i, CMOREINFO), " ")
			If Microsoft.VisualBasic.Left(Z.Value(i, CMOREINFO), p1 - 1) = Code Then
				FoundId = True
				Exit For
			End If
		Next i
		
		FindMIInGrid = FoundId
	End Function
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		' Passes the form's window handle so the help topic opens over this form.
		MHelp.DisplayTopic(Me.Handle.ToInt32, "GUICRM_Configuration.htm")
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim Ok As Boolean
		
		' When nothing was modified, Ok stays True and the form simply closes.
		Ok = True
		If Modify Then
			Me.Cursor = Cursors.WaitCursor
			' The logo path and the ReturnList flag ("1" or "0") go to the local Config first.
			' Each later write runs only while Ok is still True.
			Ok = Config.WriteString("Parameters", "Picture", mskLogo.Text)
			
			If chkReturnList.CheckState = System.Windows.Forms.CheckState.Checked Then 
				If Ok Then Ok = Config.WriteString("Parameters", "ReturnList", "1")
			Else
				If Ok Then Ok = Config.WriteString("Parameters", "ReturnList", "0")
			End If
			
			If Ok Then
				InitClientConfig()
				
				' CConfig is sent only while connected, but InitClientConfig always refreshes the
				' in-memory values.
				If GGCLientGGCGlobal_definst.GGC.IsConnected Then Ok = GGCLientGGCGlobal_definst.GGC.CConfig.Update(UI.Company.Code)
				
				GGCLientGGCGlobal_definst.GGC.ResetInfoListItemIsEmpty()
			End If
			
			If Ok Then
				Dim SpacePosition As Integer
				Dim BeginText As String
				Dim EndText As String
				Dim j As Short
				Dim AuthorisedInfo As GGCLient.GMoreInfoAutorised
				' The saved authorised list is replaced as a whole: all records for the company
				' are deleted, then one record is added per grid row.
				Ok = GGCLientGGCGlobal_definst.GGC.DeleteAllMoreInfoAutorised(UI.Company.Code, True)
				For j = 0 To NbrMI - 1
					' The first failure, the delete's included, ends the loop and is reported.
					If Not Ok Then Exit For
					SpacePosition = InStr(Z.Value(j, CMOREINFO), " ")
					BeginText = Microsoft.VisualBasic.Left(Z.Value(j, CMOREINFO), SpacePosition - 1)
					' The label is everything after the first space, trimmed. For "AB Label", Mid
					' from position 3 gives " Label" and Trim gives "Label".
					EndText = Trim(Mid(Z.Value(j, CMOREINFO), SpacePosition))
					AuthorisedInfo = New GGCLient.GMoreInfoAutorised
					AuthorisedInfo.CompanyCode.Value = UI.Company.Code.Value
					AuthorisedInfo.Code.Value = BeginText
					AuthorisedInfo.Label.Value = EndText
					AuthorisedInfo.InfoClient = CInt(Z.Value(j, CCODE))
					Ok = AuthorisedInfo.AddNew(True)
				Next 
			End If
			
			If Ok Then
				' UI values change only after every save above has succeeded, so a failed save
				' leaves the session settings untouched.
				UI.ReturnList = (chkReturnList.CheckState = System.Windows.Forms.CheckState.Checked)
				UI.PictureName = Trim(mskLogo.Text)
				If Not UI.Cashier.IsAdmin Then
					' The previous background image is disposed before it is replaced, so its
					' image resources are released. A path that Image.FromFile cannot load leaves
					' no background instead of raising an error.
					If frmClient.DefInstance.BackgroundImage IsNot Nothing Then frmClient.DefInstance.BackgroundImage.Dispose()
					If UI.PictureName <> "" Then
						Try
							frmClient.DefInstance.BackgroundImage = System.Drawing.Image.FromFile(UI.PictureName)
						Catch ex As Exception
							frmClient.DefInstance.BackgroundImage = Nothing
						End Try
					Else
						frmClient.DefInstance.BackgroundImage = Nothing
					End If
				End If
			End If
			If Ok And GGCLientGGCGlobal_definst.GGC.IsConnected Then
				Ok = GGCLientGGCGlobal_definst.GGC.CopyInfolist(UI.Company.Code)
			End If
		End If
		
		' The cursor is reset on every path. On failure, the form stays open and shows GGC.Error.
		Me.Cursor = Cursors.Default
		If Ok Then
			Me.Close()
		Else
			GErrorMessage.Display(GGCLientGGCGlobal_definst.GGC.Error, True, "", "", Nothing)
		End If
	End Sub
	
	''' <summary>
	''' Copies each control into GGC.CConfig. Each list combo writes two values: its selected code
	''' and the matching company-code suffix.
	''' </summary>
	Private Sub InitClientConfig()
		If cboCardSystem.SelectedIndex >= 0 Then
			GGCLientGGCGlobal_definst.GGC.CConfig.CardSystemCode.Value = CStr(DirectCast(cboCardSystem.SelectedItem, GGCardSystem.GCardSystem).Code)
		Else
			GGCLientGGCGlobal_definst.GGC.CConfig.CardSystemCode.Value = ""
		End If
		
		GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCountry.Value = GComboCountry.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.ILCountry_CompanyCode.Value = GComboCountry.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.InfoListNationality.Value = GComboNationality.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.ILNationality_CompanyCode.Value = GComboNationality.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.InfoListIdentity.Value = GComboIdentity.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.ILIdentity_CompanyCode.Value = GComboIdentity.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.InfoListCause.Value = GComboCause.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.ILCause_CompanyCode.Value = GComboCause.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.InfoListHeading.Value = GComboHeading.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.ILHeading_CompanyCode.Value = GComboHeading.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.SaleHisto.Value = chkSaleHisto.CheckState <> System.Windows.Forms.CheckState.Unchecked
		
		' If neither option in a pair is checked, IdClient or CardQuantity keeps its previous
		' value.
		If optCashDesk.Checked Then
			GGCLientGGCGlobal_definst.GGC.CConfig.IdClient = EIDClient.BySearchingOrTyping
		End If
		If optBadge.Checked Then
			GGCLientGGCGlobal_definst.GGC.CConfig.IdClient = EIDClient.ByReading
		End If
		
		If optOneCard.Checked Then
			GGCLientGGCGlobal_definst.GGC.CConfig.CardQuantity = ECardQuantity.OneCard
		End If
		If optMoreCard.Checked Then
			GGCLientGGCGlobal_definst.GGC.CConfig.CardQuantity = ECardQuantity.MoreCard
		End If
		
		GGCLientGGCGlobal_definst.GGC.CConfig.NVCClientSelection.Value = chkNVCClientSelection.CheckState <> System.Windows.Forms.CheckState.Unchecked
		GGCLientGGCGlobal_definst.GGC.CConfig.WarnIfNotValid.Value = chkWarnIfNotValid.CheckState <> System.Windows.Forms.CheckState.Unchecked
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderEndPaymentType.Value = GcboEndPaymentType.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OEndPayment_CompanyCode.Value = GcboEndPaymentType.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderCreditPaymentType.Value = GcboCreditPaymentType.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OCreditPayment_CompanyCode.Value = GcboCreditPaymentType.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderCancelReasonList.Value = GcboCancelReason.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OCancelReason_CompanyCode.Value = GcboCancelReason.GetSelectedSuffix
		
		' An empty day count becomes 0. Any other text goes through CShort, which throws for
		' non-numeric text or values outside the Short range.
		If mskBeforeSale.Text = "" Then
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSale.Value = 0
		Else
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSale.Value = CShort(mskBeforeSale.Text)
		End If
		
		If mskBeforeSend.Text = "" Then
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSending.Value = 0
		Else
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderNbDaysBeforeSending.Value = CShort(mskBeforeSend.Text)
		End If
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderSourceList.Value = GcboSource.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OSource_CompanyCode.Value = GcboSource.GetSelectedSuffix
		GGCLientGGCGlobal_definst.GGC.CConfig.OSourceForQueue.Value = gCboSourceForQueue.GetSelectedCode
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderStatusList.Value = GcboStatus.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OStatus_CompanyCode.Value = GcboStatus.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderPrintingSupport.Value = GcboSupport.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.OPrintSupport_CompanyCode.Value = GcboSupport.GetSelectedSuffix
		
		' OrderInvoice is only overwritten when the combo has a bound value.
		If GEcboOrderInvoice.BoundText <> "" Then
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoice = CShort(GEcboOrderInvoice.BoundText)
		End If
		
		' Runs after OrderInvoice is set and before the family lists and mandatory fields are
		' copied.
		InitOrderInvoice()
		
		GGCLientGGCGlobal_definst.GGC.CConfig.FamilyTypeList.Value = GcboFamilyType.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.FamilyType_CompanyCode.Value = GcboFamilyType.GetSelectedSuffix
		
		GGCLientGGCGlobal_definst.GGC.CConfig.FamilyLinkList.Value = GcboFamilyLink.GetSelectedCode
		GGCLientGGCGlobal_definst.GGC.CConfig.FamilyLink_CompanyCode.Value = GcboFamilyLink.GetSelectedSuffix
		
		GetMandatoryFields()

		' Val reads only the leading number, so "12abc" gives 12 and text with no leading number
		' gives 0. The unit is changed only when the duration combo has a value.
		GGCLientGGCGlobal_definst.GGC.CConfig.QuoteValidityNumberOfRU = CInt(Val(mskQuoteValidity.Text))
		If Not String.IsNullOrEmpty(GEComboDuration.BoundText) Then
			GGCLientGGCGlobal_definst.GGC.CConfig.QuoteValidityRefUnit = CType(CInt(GEComboDuration.BoundText), GData.GDeclaration.ERefUnit)
		End If
		GGCLientGGCGlobal_definst.GGC.CConfig.QuoteBodyText.Value = txtQuoteBody.Text
	End Sub

	Private Sub GetMandatoryFields()
		' Each checkbox maps to one mandatory-field flag of the client record.
		With GGCLientGGCGlobal_definst.GGC.CConfig.MandatoryFields
			.Surname = chkMF_SurName.Checked
			.BirthDate = chkMF_Birthdate.Checked
			.Nationality = chkMF_Nationality.Checked
			.TelephonNumber = chkMF_Phone.Checked
			.MobilNumber = chkMf_Mobile.Checked
			.FaxNumber = chkMF_Fax.Checked
			.Mail = chkMF_Mail.Checked
			.ClientType = chkMF_Type.Checked
			.Sex = chkMF_Gender.Checked
			.Heading = chkMF_Heading.Checked
			.Address1 = chkMF_Address1.Checked
			.Address2 = chkMF_Address2.Checked
			.Address3 = chkMF_Address3.Checked
			.Address4 = chkMF_Address4.Checked
			.PostCode = chkMF_ZipCode.Checked
			.Town = chkMF_Town.Checked
			.Country = chkMF_Country.Checked
			.Picture = chkMF_Picture.Checked
		End With
	End Sub

	Private Sub InitOrderInvoice()
		' A format value of 0 stores the flags as the big invoice and keeps the title. Any other
		' value stores them as the small invoice and clears the title. The unused format is always
		' reset to 0.
		If CDbl(GEComboFormat.BoundText) = 0 Then
			GGCLientGGCGlobal_definst.GGC.CConfig.BigOrderInvoice = GetDeliveryNoteFlags()
			GGCLientGGCGlobal_definst.GGC.CConfig.SmallOrderInvoice = CType(0, GData.GDeclaration.EDeliveryNoteProperties)
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoiceTitle.Value = txtOrderInvoiceTitle.Text
		Else
			GGCLientGGCGlobal_definst.GGC.CConfig.SmallOrderInvoice = GetDeliveryNoteFlags()
			GGCLientGGCGlobal_definst.GGC.CConfig.BigOrderInvoice = CType(0, GData.GDeclaration.EDeliveryNoteProperties)
			GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoiceTitle.Value = String.Empty
		End If
		GGCLientGGCGlobal_definst.GGC.CConfig.QuoteInvoiceTitle.Value = txtQuoteInvoiceTitle.Text

		' The NumericUpDown value is a Decimal, so it is converted to Int32 here.
		GGCLientGGCGlobal_definst.GGC.CConfig.OrderInvoiceCopyQuantity = Convert.ToInt32(updDeliveryCopies.Value)
	End Sub

	Private Function GetDeliveryNoteFlags() As GData.GDeclaration.EDeliveryNoteProperties
		Dim flags As GData.GDeclaration.EDeliveryNoteProperties

		' Every result includes this base value of 1024. Each checked box then adds its own member
		' once. For example, with only Logo and TVA checked, the result is 1024 + Logo + TVA.
		flags = CType(1024, GData.GDeclaration.EDeliveryNoteProperties)

		If chkCorporateName.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.Corporate
		End If
		If chkLogo.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.Logo
		End If
		If chkAddress.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.Address
		End If
		If chkSiret.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.CorpID
		End If
		If chkTaxId.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.TVA
		End If
		If chkAddressee.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.Addressee
		End If
		If chkKeycardNumber.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.KeycardNumber
		End If
		If chkOnCredit.Checked Then
			flags = flags + GData.GDeclaration.EDeliveryNoteProperties.OnCredit
		End If

		Return flags
	End Function

	Private Sub cmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
		' Opens the picture browser starting from the current logo path.
		PicBrowser(mskLogo.Text)
	End Sub
End Class
