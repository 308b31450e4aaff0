' Dialog that asks for the code and label of a new report of type RType and refuses a code that
' already exists for the current company. The caller sets RType and Report, and optionally
' RDefaultCode and RDefaultLabel, before showing it. Load centres the form, loads captions from
' message group 9 and pre-fills both fields. OK then fills the caller's Report, and Cancel sets
' Cancelled.
Option Strict Off
Option Explicit On
Friend Class frmNewModel
	Inherits System.Windows.Forms.Form
	
    Dim MyForm As GUI.GForm = New GUI.GForm
	Public RType As GDeclaration.EReportType
	Public Report As GUIReport
	Public RDefaultCode As String
	Public RDefaultLabel As String
	Public Cancelled As Boolean
	
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	
	' cf msg table GMessage.
    Private Enum ELabel
		ETitle
		ELFraId
		ELlblCode
		ELCancel
		ELOK
		ELlblLabel
		EMessageErr
	End Enum
	
	
	' Annulation
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		Cancelled = True
		Me.Close()
		
	End Sub
	
	' Validation de la création d'un nouveau rapport
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim tmpReport As New GUIReport
		
		' It's a OK
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' True means a report with this trimmed code already exists for the company and type, so
		' the error is shown, focus and cursor are restored, and Report is left unchanged.
		If GGlobal.MGUIGClient.FindReport(GGlobal.UI.Company.Code, RType, New GBasic.GBString(Trim(mskCode.Text)), tmpReport) Then
            GUI.GErrorMessage.DisplaySingleMessage(GGlobal.MMessage.FindMessage(9, ELabel.EMessageErr))
			mskCode.Focus()
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		' Report must be set by the caller before OK. Its fields are written only once the code
		' is accepted.
		Report.CompanyCode.Value = GGlobal.UI.Company.Code.Value
		Report.Code.Value = Trim(mskCode.Text)
		Report.Label.Value = Trim(mskLabel.Text)
		Report.RType = RType
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Close()
		
	End Sub
	
	Private Sub frmNewModel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		MyForm.Frm = Me
		MyForm.CenterScreen()
		
		LoadMessage()
		
		
		' Reset on each load, so only the Cancel button makes it True.
		Cancelled = False
		UpdateContext()
	End Sub
	
	Private Sub LoadMessage()
		
		Me.Text = GGlobal.MMessage.FindMessage(9, ELabel.ETitle) & " ..."
		fraId.Text = GGlobal.MMessage.FindMessage(9, ELabel.ELFraId)
		lblCode.Text = GGlobal.MMessage.FindMessage(9, ELabel.ELlblCode)
		cmdCancel.Text = GGlobal.MMessage.FindMessage(9, ELabel.ELCancel)
		cmdOK.Text = GGlobal.MMessage.FindMessage(9, ELabel.ELOK)
		lblLabel.Text = GGlobal.MMessage.FindMessage(9, ELabel.ELlblLabel)
		
		' The defaults are copied only here, so they must be set before the form loads.
		mskCode.Text = RDefaultCode
		mskLabel.Text = RDefaultLabel
		
	End Sub
	
	Private Sub UpdateContext()
		
		Dim bEnabled As Boolean
		
		bEnabled = True
		
        ' Each check is AND-ed in, so OK stays disabled while either field trims to empty; for
        ' example, a code of "  " disables it.
        bEnabled = bEnabled And UpgradeSupport.GUIGUIGlobal_definst.GU.IsFieldValid(Trim(mskCode.Text) <> "", lblCode)
        bEnabled = bEnabled And UpgradeSupport.GUIGUIGlobal_definst.GU.IsFieldValid(Trim(mskLabel.Text) <> "", lblLabel)
		
		' Ok possible
		cmdOK.Enabled = bEnabled
		
	End Sub
	
	' Modif du libellé
	Private Sub mskLabel_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskLabel.Change
		
		UpdateContext()
		
	End Sub
	
	' Modif du Code
	Private Sub mskCode_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskCode.Change
		
		UpdateContext()
		
	End Sub
End Class
