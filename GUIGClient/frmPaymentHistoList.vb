' Lists the current company's payment-history reports in a grid and lets the user open, display,
' create or delete one. Open and Display first look for an mdiPaymentHisto window already showing
' the selected code and bring it forward instead of creating a second one. On first activation
' RefreshList loads the rows and returns to the saved position. Closing saves that position with
' SaveCurRows, and a delete stores it with ChangeCurRows, both under key 10. UpdateContext sets
' the buttons after loading, after a row change and after a delete.
Option Strict Off
Option Explicit On

Friend Class frmPaymentHistoList
	Inherits System.Windows.Forms.Form
	
	Private MyForm As New GUI.GForm
	Private MyList As New GUI.GTDBGrid
	''' <summary>
	''' TL is assigned in Load, so every handler that reads the current row depends on Load having
	''' run first.
	''' </summary>
	Private TL As C1.Win.C1TrueDBGrid.C1TrueDBGrid 
	Private StatusMessage As String
	
	''' <summary>
	''' Column indexes into TL; the CCODE column holds the report code used to find reports and to
	''' match open windows.
	''' </summary>
	Private Const CCODE As Short = 0
	Private Const CLABEL As Short = 1
	
	''' <summary>
	''' ELabel values are passed as the second argument to MMessage.FindMessage in LoadMessage, one
	''' per caption.
	''' </summary>
	Private Enum ELabel
		EColCode = 0
		EColLabel = 1
		ETitle = 2
		EStatus = 3
		ELOpen = 4
		ELNew = 5
		ELDelete = 6
		ELClose = 7
		EcmdDisplay = 8
		EcmdGraphic = 9
	End Enum
	
	
	''' <summary>
	''' Delete is enabled only when rows are visible and no open mdiPaymentHisto window shows the
	''' selected code.
	''' </summary>
	Private Sub UpdateContext()
		
		If TL.VisibleRows > 0 Then
			cmdOpen.Enabled = True
			cmdDisplay.Enabled = True
			If IsOpen() Is Nothing Then
				cmdDelete.Enabled = True
			Else
				cmdDelete.Enabled = False
			End If
		Else
			cmdDelete.Enabled = False
			cmdOpen.Enabled = False
			cmdDisplay.Enabled = False
		End If
		
	End Sub
	
	
	''' <summary>
	''' Works like Open but sets Display to True and does not copy the label; the list form closes
	''' in both branches.
	''' </summary>
	Private Sub cmdDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisplay.Click
		Dim F As mdiPaymentHisto
		
		F = IsOpen()
		If Not F Is Nothing Then
			F.WindowState = System.Windows.Forms.FormWindowState.Normal
			F.Display = True
			F.Focus()
			Me.Close()
		Else
			F = New mdiPaymentHisto
			F.RCode.Value = TL.Columns(CCODE).Text
			F.Create = False
			F.Display = True
			F.Show()
			Me.Close()
		End If
		
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		
		Me.Close()
		
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		Dim R As GUIReport
		Dim C As New GBasic.GBString
		Dim Rep As Boolean
		
		R = New GUIReport
		Rep = True
		' Nothing changes unless the user answers Yes, but UpdateContext still runs afterwards.
		If GUI.GMessageBox.Display() = MsgBoxResult.Yes Then
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			C.Value = TL.Columns(CCODE).Text
			
			' Delete is tried only if FindReport succeeds; a failure at either step shows the GD
			' error.
			Rep = MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTPaymentHisto, C, R)
			If Rep Then Rep = R.Delete()
			If Not Rep Then
				GUI.GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error, True)
			Else 			     
				' The current bookmark is stored before refreshing so that RefreshList can return
				' to that position.
				Call ChangeCurRows(10, CStr(TL.Bookmark))
				
				'---   Rafraichit la liste
				RefreshList()
			End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End If
		Call UpdateContext()
	End Sub
	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		Dim F As mdiPaymentHisto
		
		' A new report starts with Create set to True and no code.
		F = New mdiPaymentHisto 
		F.Create = True 
		F.Show()
		Me.Close()
		
	End Sub
	
	Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
		Dim F As mdiPaymentHisto
		
		F = IsOpen()
		If Not F Is Nothing Then
			F.WindowState = System.Windows.Forms.FormWindowState.Normal
			F.Focus()
			Me.Close()
		Else
			' For an existing report, the code and label come from the selected row and Create is
			' False.
			F = New mdiPaymentHisto
			F.RCode.Value = TL.Columns(CCODE).Text
			F.RLabel.Value = TL.Columns(CLABEL).Text
			F.Create = False
			F.Show()
			Me.Close()
		End If
	End Sub
	
	Private Sub frmPaymentHistoList_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Because Loaded is Static, the loading body runs on the first activation only. On Error
		' Resume Next lets later steps run even if an earlier one fails.
		Static Loaded As Boolean
		
		If Not Loaded Then
			Loaded = True
			On Error Resume Next
			
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			Me.Refresh()
			
			'---   Rafraichit la liste
			RefreshList()
			
			Call UpdateContext()
			
			cmdOpen.Focus()
			
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End If
	End Sub
	
	Private Sub RefreshList()
		
		MyList.Refresh()
		' The count query runs only when the grid reports -1 rows after a refresh; the status bar
		' then shows the count followed by StatusMessage.
		If MyList.RowCount = -1 Then MyList.RowCount = CountReq()
		Call frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, CStr(MyList.RowCount) & Space(1) & StatusMessage)
		If MyList.RowCount > 0 Then
			' An empty saved position means the first row; otherwise the grid moves to the saved
			' bookmark.
			If GetCurRows(10) = "" Then 
				TL.MoveFirst()
			Else  
				On Error GoTo MoveRelative_Error
				
				' If the saved bookmark no longer exists, for example after deleting the last row,
				' the move fails and control drops to MoveRelative_Error.
				TL.MoveRelative(0, CInt(GetCurRows(10)))
				Exit Sub
MoveRelative_Error: 
				TL.MovePrevious()
			End If
		End If
		
	End Sub
	
	Private Sub frmPaymentHistoList_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Dividing by &H10000 keeps only the modifier bits. Delete alone gives 0 and is handled;
		' Shift+Delete (&H1002E) gives 1 and is ignored.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If Shift = 0 Then 
			Select Case KeyCode
				Case System.Windows.Forms.Keys.Delete
					If cmdDelete.Enabled Then
						cmdDelete.PerformClick()
						KeyCode = 0
					End If
			End Select
		End If
	End Sub
	
	Private Sub frmPaymentHistoList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		MyForm.Frm = Me 
		MyForm.CenterScreen()
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		MyList.List = Me.TDBGrid1
		TL = MyList.List 
		
		'---   Liste simple
		MyList.MultipleSelect = False
		MyList.Req = MakeReq
		MyList.Init(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DSN, 2, 0.3)
		
		'---   Declaration des champs de la liste
		TL.Columns(CCODE).DataField = "Code"
		TL.Columns(CLABEL).DataField = "Label"
		
		'-    Assigne les messages
		Call LoadMessage()
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub LoadMessage()
		
		TL.Columns(CCODE).Caption = MMessage.FindMessage(10, ELabel.EColCode)
		TL.Columns(CLABEL).Caption = MMessage.FindMessage(10, ELabel.EColLabel)
		Me.Text = MMessage.FindMessage(10, ELabel.ETitle)
		StatusMessage = MMessage.FindMessage(10, ELabel.EStatus)
		cmdOpen.Text = MMessage.FindMessage(10, ELabel.ELOpen)
		cmdNew.Text = MMessage.FindMessage(10, ELabel.ELNew)
		cmdDelete.Text = MMessage.FindMessage(10, ELabel.ELDelete)
		cmdClose.Text = MMessage.FindMessage(10, ELabel.ELClose)
		cmdDisplay.Text = MMessage.FindMessage(10, ELabel.EcmdDisplay)
	End Sub
	
	Private Function MakeReq() As String
		Dim Req As String
		
		Req = " SELECT Code, Label"
		Req = Req & " FROM Report"
		' Nothing is written between CompanyCode and VBtoSQLEgal, so VBtoSQLEgal must supply the
		' comparison as well as the value. CountReq uses the same filter, so its count matches the
		' listed rows.
		Req = Req & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
		Req = Req & " AND RType=" & GDeclaration.EReportType.ERTPaymentHisto
		Req = Req & " ORDER BY Code "
		MakeReq = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(Req)
		
	End Function
	
	Private Function CountReq() As Integer
		Dim Req As String
		Dim Rs As GBasic.GMDBResultSet
		
		Req = " SELECT  COUNT(*) AS Nbr"
		Req = Req & " FROM Report"
		Req = Req & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
		Req = Req & " AND RType= " & GDeclaration.EReportType.ERTPaymentHisto
		' A failed query counts as 0 rows. Rs is closed whenever it was set.
		If MDB.ExecuteQueryWithResult(Req, Rs) Then
			CountReq = Rs.rdoColumns("Nbr").Value
		Else 
			CountReq = 0
		End If
		If Not Rs Is Nothing Then
			Rs.Close()
		End If
		
	End Function
	
	Private Sub frmPaymentHistoList_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Saves the row count and bookmark under key 10 so the next RefreshList returns to the
		' same row.
		Call SaveCurRows(10, CShort(MyList.RowCount), CStr(TL.Bookmark))
	End Sub
	
	Private Sub frmPaymentHistoList_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		' Clears the list's message from the status bar.
		Call frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, "")
	End Sub
	
	''' <summary>
	''' A double-click acts as Open only when Open is enabled.
	''' </summary>
	Private Sub TDBGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDBGrid1.DoubleClick
		If cmdOpen.Enabled Then
			cmdOpen.PerformClick()
		End If
	End Sub
	
	''' <summary>
	''' Returns the first mdiPaymentHisto in frmClient.MDIs whose RCode matches the selected code,
	''' or Nothing. Both sides are trimmed, so "PH1 " matches "PH1".
	''' </summary>
	Private Function IsOpen() As mdiPaymentHisto
		Dim SCode As String
		Dim F As System.Object
		
		SCode = TL.Columns(CCODE).Text
		For	Each F In frmClient.MDIs
			If F.GetType Is GetType(mdiPaymentHisto) Then
				If Trim(CType(F, mdiPaymentHisto).RCode.Value) = Trim(SCode) Then
					IsOpen = CType(F, mdiPaymentHisto)
					Exit Function
				End If
			End If
		Next F
		IsOpen = Nothing
	End Function
	
	''' <summary>
	''' Each row change re-evaluates which buttons are enabled.
	''' </summary>
	Private Sub TDBGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
		UpdateContext()
	End Sub
End Class
