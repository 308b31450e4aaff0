''' <summary>
''' A login dialog that connects a cashier to a company before customer management opens. On load,
''' the captions come from message group 3, and the company combo is filled from the Company table.
''' With exactly one company, that company is preselected and the combo is locked. OK runs a chain
''' of steps: company lookup, connect, the permission check, card system setup and a dongle check.
''' Each step runs only while the earlier ones succeeded. Closing the form turns mContinue into the
''' DialogResult that the caller sees.
''' </summary>
Friend Class frmConnect
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each value is the message index that LoadMessage passes to FindMessage together with group
	''' 3, one for each caption.
	''' </summary>
	Private Enum ELabel
		ELOK = 1
		ELCancel = 2
		ELlblPassword = 3
		ELlblUserCode = 4
		ELlblCompanyCode = 5
        ELFraUser = 6
	End Enum
	''' <summary>
	''' Load resets this to False, so Cancel or closing the window gives Cancel. Only a completed
	''' cmdOK_Click sets it to True, and the dongle check can still clear it.
	''' </summary>
	Private mContinue As Boolean

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim mUserCode As New GBasic.GBString
		Dim mPassword As New GBasic.GBString
		Dim mMsgBox As New GUI.GMessageBox
		Dim OK As Boolean
		Dim mCashier As New GData.GCashDesk

		' The first failed step skips all the later ones, shows GD.Error and leaves the form open
		' for another try.
		OK = True
		GGlobal.UI.Company.Code.Value = GComboExp.Text
		mUserCode.Value = mskUserCode.Text
		mPassword.Value = mskPassword.Text
		' The company is looked up and its collection rebuilt only when the entered code differs
		' from GGlobal.UI.GCompany.
		If GGlobal.UI.Company.Code.Value <> GGlobal.UI.GCompany Then
			OK = UpgradeSupport.GDataGDGlobal_definst.GD.FindCompany(GGlobal.UI.Company.Code, GGlobal.UI.Company)
			If OK Then
				GGlobal.UI.Company.BuildCollection()
			End If
		End If
		If OK Then
            OK = UpgradeSupport.GDataGDGlobal_definst.GD.Connect(GGlobal.UI.Company.Code, mUserCode, mPassword, True, GGlobal.UI.Cashier, mCashier)
		End If
		If OK Then
            ' A cashier without this right fails the login in the same way as a failed connect.
            OK = GGlobal.UI.Cashier.Allow("SCustomerRelationshipManagement")
		End If
		If OK Then
            UpgradeSupport.GCardGCGlobal_definst.GC.InitAfterConnect(GGlobal.UI.Cashier)
            UpgradeSupport.GGCardSystemGCSGlobal_definst.GGCS.InitAfterConnect(GGlobal.UI.Cashier)
            UpgradeSupport.GWGCardSystemGWGCSGlobal_definst.GWGCS.InitAfterConnect(GGlobal.UI.Cashier)
			If OK Then
                OK = UpgradeSupport.GGCardSystemGCSGlobal_definst.GGCS.LoadCardSystemList(GGlobal.UI.Cashier) 'For general tickets, costumer management 
			End If
			If OK Then
                UpgradeSupport.GCardGCGlobal_definst.GC.Allow(GGlobal.UI.Company.Code)
			End If
		End If
		If Not OK Then
			GUI.GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error, False, "", "", Nothing)
			Exit Sub
		End If
        mContinue = True
		' The dongle check runs only for companies flagged WithDongle and cashiers who are not
		' admins. If it returns False, the form still closes, but with Cancel.
		If GGlobal.UI.Company.WithDongle.Value And Not GGlobal.UI.Cashier.IsAdmin() Then
            mContinue = UpgradeSupport.GBasicGBGlobal_definst.GB.Dongle.CheckDongleMsgBox(CShort(GGlobal.UI.Company.Code.Value), False, 0)
		End If
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
		Me.Close()
	End Sub
	
	Private Sub frmConnect_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Errors from the Focus calls are ignored.
        On Error Resume Next
        If GComboExp.BoundText = "" Then
            GComboExp.Focus()
        Else
            mskUserCode.Focus()
        End If

	End Sub
	
	Private Sub frmConnect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		mContinue = False
        Me.Text = UpgradeSupport.GGPLApplication_definst.GetApplicationTitle(GPLApplication.ApplicationEnum.CustomerManagement)
        Me.Icon = UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.CustomerManagement)
		LoadMessage()
		LoadCombo()
        ' Because the combo is preset, Activated moves the focus straight to the user code.
        If UpgradeSupport.GDataGDGlobal_definst.GD.NumberOfCompany = 1 Then
            GComboExp.BoundText = UpgradeSupport.GDataGDGlobal_definst.GD.CompanyCode.Value
            GComboExp.GEnabled = False
        End If
	End Sub
	
	Private Sub frmConnect_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Setting the result in Closed covers every way of closing the form, including Cancel and
        ' the window's close box.
        Me.DialogResult = If(mContinue, System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Cancel)
		GComboExp.GConnectClose()
	End Sub
	
	Private Sub LoadMessage()


		cmdOK.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELOK)
		cmdCancel.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELCancel)
		lblPassword.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELlblPassword)
		lblUserCode.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELlblUserCode)
		lblCompanyCode.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELlblCompanyCode)
        fraUser.Text = GGlobal.MMessage.FindMessage(3, ELabel.ELFraUser)

	End Sub
	Private Sub LoadCombo()
		Dim mSQL As String

        ' CCode is the trimmed bound value that becomes Company.Code, and CodeLabel shows the
        ' code, a space and the name.
        mSQL = "SELECT LTRIM(RTRIM(Code)) AS CCode, "
        mSQL = mSQL & "LTRIM(RTRIM(Code))+' '+LTRIM(RTRIM(Name)) As CodeLabel"
		mSQL = mSQL & " FROM Company "
		mSQL = mSQL & " ORDER BY Code,Name"
        GComboExp.DSN = UpgradeSupport.GDataGDGlobal_definst.GD.DSN
		GComboExp.SQL = mSQL
		GComboExp.BoundColumn = "CCode"
		GComboExp.ListField = "CodeLabel"

	End Sub
	
End Class
