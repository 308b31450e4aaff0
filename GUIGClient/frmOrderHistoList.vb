' Lists the current company's order-history reports in a grid and lets the user open, display,
' create or delete one. On load the grid is bound through the GTDBGrid wrapper to the SELECT built
' by MakeReq, and the first activation fills it through RefreshList. Open and Display reuse an
' mdiOrderHisto window already showing the selected code, found through IsOpen, and create one
' otherwise; Open, Display and New then close the list. The grid bookmark is saved while closing
' and restored by RefreshList on the next load, and UpdateContext sets the buttons after each row
' change or delete.
Option Strict Off
Option Explicit On
Imports GBasic.LanguageManagement

Friend Class frmOrderHistoList
	Inherits System.Windows.Forms.Form
	
	Private MyForm As New GUI.GForm
	Private MyList As New GUI.GTDBGrid 'Liste
	''' <summary>
	''' Grid control taken from MyList.List in Load; every column read goes through it, so it must
	''' be set before RefreshList or UpdateContext run.
	''' </summary>
	Private TL As C1.Win.C1TrueDBGrid.C1TrueDBGrid 'Contient ma liste
	
	''' <summary>
	''' Suffix shown after the row count in the status bar, loaded by LoadMessage.
	''' </summary>
	Private StatusMessage As String
	
	''' <summary>
	''' The implicit values 0 to 8 are passed to FindMessage as message indexes, so reordering or
	''' inserting members changes the text each control receives.
	''' </summary>
	Private Enum ELabel
		EColCode
		EColLabel
		ETitle
		EStatus
		ELOpen
		ELNew
		ELDelete
		ELClose
		EcmdDisplay
	End Enum
	
	
	''' <summary>
	''' Grid column indexes; Load binds column 0 to Code and column 1 to Label.
	''' </summary>
	Private Const CCODE As Short = 0
	Private Const CLABEL As Short = 1
	
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' Open and Display need at least one visible row; Delete is also disabled while the selected
	''' report is open in an mdiOrderHisto window.
	''' </summary>
	Private Sub UpdateContext()
		
		If TL.VisibleRows > 0 Then
			cmdOpen.Enabled = True
			cmdDisplay.Enabled = True
			If IsOpen Is Nothing Then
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
	
	Private Sub cmdDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisplay.Click
		Dim H As mdiOrderHisto
		
		' An open window is restored and switched to display mode instead of creating a second
		' window for the same code; a new window receives only the code, unlike cmdOpen which also
		' passes the label.
		H = IsOpen
		If Not H Is Nothing Then
			H.WindowState = System.Windows.Forms.FormWindowState.Normal
			H.Display = True
			H.Focus()
			Me.Close()
		Else
			H = New mdiOrderHisto
			H.RCode.Value = TL.Columns(CCODE).Text
			H.Create = False
			H.Display = True
			H.Show()
			Me.Close()
		End If
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		Dim B As Boolean
		Dim Code As New GBasic.GBString
		Dim Rep As New GUIReport
		
		' Nothing happens unless the user answers Yes; the report is found by company, type and
		' code before deletion, and a failed lookup or delete shows the global data error.
		If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.ETMBYesNo) = MsgBoxResult.Yes Then
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			B = True
			Code.Value = TL.Columns(CCODE).Text
			B = MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTOrderHisto, Code, Rep)
			If B Then
				B = Rep.Delete(True)
			End If
			If Not B Then
				GUI.GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error, True, "", "", Nothing)
			Else
				' The current bookmark is passed to ChangeCurRows before reloading, and
				' RefreshList uses the saved position to reselect a row.
				ChangeCurRows(GGDeclaration.ERList.ERLUserReport, CStr(TL.Bookmark))
				RefreshList()
			End If
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End If
		' Runs on both answers so the buttons match the grid after a possible delete.
		UpdateContext()
	End Sub
	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		Dim H As mdiOrderHisto
		
		H = New mdiOrderHisto
		H.Create = True
		H.Show()
		Me.Close()
	End Sub
	
	Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
		Dim H As mdiOrderHisto
		
		H = IsOpen
		If Not H Is Nothing Then
			H.WindowState = System.Windows.Forms.FormWindowState.Normal
			H.Focus()
			Me.Close()
		Else
			H = New mdiOrderHisto
			H.RCode.Value = TL.Columns(CCODE).Text
			H.RLabel = TL.Columns(CLABEL).Text
			H.Create = False
			H.Show()
			Me.Close()
		End If
	End Sub
	
	Private Sub frmOrderHistoList_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Static flag makes the list load only on the first activation, not each time the form
		' regains focus; errors in these steps are skipped so the cursor is still reset.
		Static Loaded As Boolean
		
		If Not Loaded Then
			Loaded = True
            On Error Resume Next
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            RefreshList()
            UpdateContext()
            cmdOpen.Focus()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
	End Sub
	
	Private Sub RefreshList()
		MyList.Refresh()
		' When the wrapper reports a RowCount of -1, it is filled from CountReq, which counts with
		' the same filter as MakeReq.
		If MyList.RowCount = - 1 Then
			MyList.RowCount = CountReq
		End If
		Call frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, CStr(MyList.RowCount) & " " & StatusMessage)
		If MyList.RowCount > 0 Then
			' An empty saved position selects the first row; otherwise the saved bookmark is
			' reached with offset 0, and if that move raises an error the handler moves one row
			' back instead.
			If GetCurRows(GGDeclaration.ERList.ERLUserReport) = "" Then
				TL.MoveFirst()
			Else
				On Error GoTo MoveRelative_Error
				TL.MoveRelative(0, CInt(GetCurRows(GGDeclaration.ERList.ERLUserReport)))
				Exit Sub
MoveRelative_Error: 
				TL.MovePrevious()
			End If
		End If
	End Sub
	
	Private Sub frmOrderHistoList_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Dividing KeyData by &H10000 keeps only the modifier bits (Shift 1, Control 2, Alt 4), so
		' 0 means Delete was pressed alone.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If Shift = 0 Then
            If KeyCode = System.Windows.Forms.Keys.Delete Then
                If cmdDelete.Enabled Then
                    cmdDelete.PerformClick()
                    KeyCode = 0
                End If
            End If
        End If
    End Sub

    Private Sub frmOrderHistoList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		MyForm.Frm = Me
		MyForm.CenterScreen()
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		MyList.List = TDBGrid1
		
		TL = MyList.List
		MyList.MultipleSelect = False
		' The SQL string is built once here, so it holds the company code at load time.
		MyList.Req = MakeReq
		Call MyList.Init(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DSN, 2, 0.3)
		
		' These field names must match the columns selected in MakeReq.
		TL.Columns(CCODE).DataField = "Code"
		TL.Columns(CLABEL).DataField = "Label"
		
		LoadMessage()
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub LoadMessage()
        Me.TL.Columns(CCODE).Caption = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.EColCode)
        Me.TL.Columns(CLABEL).Caption = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.EColLabel)
        Me.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.ETitle)

        StatusMessage = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.EStatus)

        cmdOpen.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.ELOpen)

        cmdNew.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.ELNew)

        cmdDelete.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.ELDelete)

        cmdClose.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.ELClose)

        cmdDisplay.Text = GGlobal.MMessage.FindMessage(GGDeclaration.EMessageCodeLFile.EMClOrderList, ELabel.EcmdDisplay)

    End Sub

    ''' <summary>
    ''' Selects code and label of the company's order-history reports, sorted by code; the company
    ''' condition text comes from VBtoSQLEgal, and the statement is passed through MakeQueryUnicode.
    ''' </summary>
    Private Function MakeReq() As String
		
		Dim Req As String
		
		Req = " SELECT Code, Label"
		Req = Req & " FROM Report"
		Req = Req & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
		Req = Req & " AND RType=" & GDeclaration.EReportType.ERTOrderHisto
		Req = Req & " ORDER BY Code "
		
		MakeReq = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(Req)
	End Function
	
	''' <summary>
	''' Uses MakeReq's filter without ordering; returns 0 when the query fails and closes any result
	''' set it got.
	''' </summary>
	Private Function CountReq() As Integer
		Dim RS As GBasic.GMDBResultSet
		Dim Req As String
		
		Dim Nbr As Integer
		
		RS = Nothing
		
		Req = " SELECT  COUNT(*) AS Nbr"
		Req = Req & " FROM Report"
		Req = Req & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
		Req = Req & " AND RType= " & GDeclaration.EReportType.ERTOrderHisto
		
		If MDB.ExecuteQueryWithResult(Req, RS, Nbr) Then
			CountReq = RS.rdoColumns("Nbr").Value
		Else
			CountReq = 0
		End If
		
		If Not RS Is Nothing Then
			RS.Close()
		End If
		
	End Function
	
	Private Sub frmOrderHistoList_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stores the row count and bookmark that RefreshList reads back through GetCurRows.
        Call SaveCurRows(GGDeclaration.ERList.ERLUserReport, CShort(MyList.RowCount), CStr(TL.Bookmark))
    End Sub
	
	Private Sub frmOrderHistoList_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		' Clears the count message written by RefreshList.
		Call frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, "")
	End Sub
	Private Sub TDBGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDBGrid1.DoubleClick
		' Double-click acts as Open only when Open is enabled.
		If cmdOpen.Enabled Then cmdOpen.PerformClick()
	End Sub
	
	''' <summary>
	''' Result depends on the grid's current row, since the lookup uses its code.
	''' </summary>
	Private Function IsOpen() As mdiOrderHisto
		IsOpen = frmClient.IsOpenOrderHisto(TL.Columns(CCODE).Text)
	End Function
	
	Private Sub TDBGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
		UpdateContext()
	End Sub
End Class
