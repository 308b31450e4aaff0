' Lists the sale-history reports of the current company in a grid and lets the user open, display,
' create or delete one, each action handing over to an mdiSaleHisto window and closing the list.
' Load binds the grid to the query from MakeReq, and the first Activated fetches the rows, counts
' them with CountReq when needed, and returns to the row saved under key 8. UpdateContext sets the
' buttons from the visible rows and from whether the selected code already has an open window.
' Closing saves the row count and bookmark under key 8, which RefreshList and cmdDelete_Click read
' back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GUI.GForm
Imports System.ComponentModel


Friend Class frmSaleHistoList
    Inherits System.Windows.Forms.Form
    Dim MyForm As New GUI.GForm
    Dim MyList As New GUI.GTDBGrid
    ''' <summary>
    ''' Points at the same grid as MyList.List once Load has run, and every column read takes the
    ''' grid's current row.
    ''' </summary>
    Dim TL As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Dim StatusMessage As String

    ''' <summary>
    ''' Column indexes into TL.Columns, which Load binds to the Code and Label fields.
    ''' </summary>
    Const CCODE As Short = 0
    Const CLABEL As Short = 1

    ''' <summary>
    ''' Message indexes for group 8 of MMessage.FindMessage, numbered implicitly from 0 (EColCode)
    ''' to 9 (EcmdDisplay), so inserting a member shifts every later index.
    ''' </summary>
    Private Enum ELabel
        EColCode = 0
        EColLabel
        ETitle
        EStatus
        ELOpen
        ELNew
        ELDelete
        ELClose
        EcmdDisplay
        EcmdGraphic
    End Enum

    ''' <summary>
    ''' Delete stays disabled while a window is open for the selected code, so a report being edited
    ''' cannot be removed from the list.
    ''' </summary>
    Private Sub UpdateContext()
        If (TL.VisibleRows > 0) Then
            cmdOpen.Enabled = True
            cmdDisplay.Enabled = True
            If (IsOpen() Is Nothing) Then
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
    ''' Unlike Open, a new window here gets only the code and no label, and both branches set
    ''' Display to True.
    ''' </summary>
    Private Sub cmdDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisplay.Click
        Dim MySheet As mdiSaleHisto
        MySheet = IsOpen()
        If Not (MySheet Is Nothing) Then
            MySheet.WindowState = System.Windows.Forms.FormWindowState.Normal
            MySheet.Display = True
            MySheet.Focus()
            Me.Close()
        Else
            Dim MDIForm As New mdiSaleHisto
            MDIForm.RCode.Value = TL.Columns(CCODE).Text
            MDIForm.Create = False
            MDIForm.Display = True
            MDIForm.Show()
            Me.Close()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The report is looked up by company, type and code, and Delete runs only if the lookup
    ''' succeeded; either failure shows the GD error. UpdateContext runs even when the user answers
    ''' No.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim MyReport As New GUIReport
        Dim MyCode As New GBasic.GBString
        Dim MyStatus As Boolean = True

        If (GUI.GMessageBox.Display() = MsgBoxResult.Yes) Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            MyCode.Value = TL.Columns(CCODE).Text
            MyStatus = MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTSaleHisto, MyCode, MyReport)
            If (MyStatus) Then MyStatus = MyReport.Delete()
            If Not (MyStatus) Then
                GUI.GErrorMessage.Display(GDataGDGlobal_definst.GD.Error)
            Else
                ' The current bookmark is stored before RefreshList so the refreshed grid returns
                ' to this position, falling back one row if it no longer exists.
                ChangeCurRows(8, CStr(TL.Bookmark))
                Call RefreshList()
            End If
            Cursor = System.Windows.Forms.Cursors.Default
        End If
        UpdateContext()
    End Sub

    ''' <summary>
    ''' A new report window gets no code; Create set to True marks it as a new report.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
        Dim MDIForm As New mdiSaleHisto
        MDIForm.Create = True
        MDIForm.Show()
        Me.Close()
    End Sub

    Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
        Dim MDIForm As mdiSaleHisto
        MDIForm = IsOpen()
        ' An existing window for this code is brought forward instead of opening a second one.
        ' Setting WindowState to Normal restores it from the minimized state.
        If Not (MDIForm Is Nothing) Then
            MDIForm.WindowState = System.Windows.Forms.FormWindowState.Normal
            MDIForm.Focus()
            Me.Close()
        Else
            MDIForm = New mdiSaleHisto
            MDIForm.RCode.Value = TL.Columns(CCODE).Text
            MDIForm.RLabel = TL.Columns(CLABEL).Text
            MDIForm.Create = False
            MDIForm.Show()
            Me.Close()
        End If
    End Sub

    Private Sub frmSaleHistoList_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' The static flag lets the loading run only on the first activation, so returning to this
        ' form from another window does not reload it.
        Static PremiereFois As Boolean = True
        If Not PremiereFois Then Exit Sub
        PremiereFois = False
        ' From here an error in any step is skipped and the remaining steps still run.
        On Error Resume Next

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Repaints the form before the query, which may be slow.
        Refresh()
        RefreshList()
        UpdateContext()
        cmdOpen.Focus()
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub RefreshList()
        MyList.Refresh()
        ' A count of -1 means the grid did not know its row count, so CountReq supplies it; with
        ' 12 reports the status bar shows "12 " followed by StatusMessage.
        If (MyList.RowCount = -1) Then
            MyList.RowCount = CountReq()
        End If

        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, CStr(MyList.RowCount) & " " & StatusMessage)
        If (MyList.RowCount > 0) Then
            ' An empty saved bookmark means no position was kept, so the first row is selected.
            If (GetCurRows(8) = "") Then
                TL.MoveFirst()
            Else
                ' If the saved bookmark no longer exists, for example the last row was just
                ' deleted, control jumps to MoveRelative_Error and moves back one row. Exit Sub keeps the success
                ' path from running MoveRelative_Error.
                On Error GoTo MoveRelative_Error
                TL.MoveRelative(0, CInt(GetCurRows(8)))
                Exit Sub
MoveRelative_Error:
                TL.MovePrevious()
            End If
        End If
    End Sub

    Private Sub frmSaleHistoList_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier keys sit above the low 16 bits of KeyData, so the division is 0 only for a bare
        ' key; Shift+Delete or Ctrl+Delete is ignored.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If (Shift = 0) And (KeyCode = System.Windows.Forms.Keys.Delete) Then
            If (cmdDelete.Enabled) Then
                cmdDelete.PerformClick()
                KeyCode = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' MyList.List must be set before TL takes it, and Req before Init, which opens the data
    ''' source; the columns are bound after Init.
    ''' </summary>
    Private Sub frmSaleHistoList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        MyForm.Frm = Me
        MyForm.CenterScreen()
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        MyList.List = TDBGrid1
        TL = MyList.List
        MyList.MultipleSelect = False
        MyList.Req = MakeReq()
        MyList.Init(GGCLientGGCGlobal_definst.GGC.DSN, 2, 0.3)
        TL.Columns(CCODE).DataField = "Code"
        TL.Columns(CLABEL).DataField = "Label"
        LoadMessage()
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub LoadMessage()
        TL.Columns(CCODE).Caption = MMessage.FindMessage(8, ELabel.EColCode)
        TL.Columns(CLABEL).Caption = MMessage.FindMessage(8, ELabel.EColLabel)
        Text = MMessage.FindMessage(8, ELabel.ETitle)
        StatusMessage = MMessage.FindMessage(8, ELabel.EStatus)
        cmdOpen.Text = MMessage.FindMessage(8, ELabel.ELOpen)
        cmdNew.Text = MMessage.FindMessage(8, ELabel.ELNew)
        cmdDelete.Text = MMessage.FindMessage(8, ELabel.ELDelete)
        cmdClose.Text = MMessage.FindMessage(8, ELabel.ELClose)
        cmdDisplay.Text = MMessage.FindMessage(8, ELabel.EcmdDisplay)
    End Sub

    Private Function MakeReq() As String
        Dim ReqSelect As String

        ReqSelect = " SELECT Code, Label"
        ReqSelect = ReqSelect & " FROM Report"
        ' VBtoSQLEgal is appended straight after the column name, so it supplies both the
        ' comparison operator and the value.
        ReqSelect = ReqSelect & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal()
        ReqSelect = ReqSelect & " AND RType=" & GDeclaration.EReportType.ERTSaleHisto
        ReqSelect = ReqSelect & " ORDER BY Code "

        ' The grid shows rows in code order because of the ORDER BY above.
        MakeReq = GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(ReqSelect)
    End Function

    ''' <summary>
    ''' Uses the same filter as MakeReq without ordering; the two WHERE clauses must stay alike or
    ''' the status count will not match the grid. A failed query returns 0.
    ''' </summary>
    Private Function CountReq() As Integer
        Dim ReqSelect As String
        Dim MyResultSet As GBasic.GMDBResultSet = Nothing

        ReqSelect = " SELECT  COUNT(*) AS Nbr"
        ReqSelect = ReqSelect & " FROM Report"
        ReqSelect = ReqSelect & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal()
        ReqSelect = ReqSelect & " AND RType= " & GDeclaration.EReportType.ERTSaleHisto

        If MDB.ExecuteQueryWithResult(ReqSelect, MyResultSet) Then
            CountReq = MyResultSet.rdoColumns("Nbr").Value
        Else
            CountReq = 0
        End If
        ' The result set is closed whenever one was returned, including after a failed query.
        If Not MyResultSet Is Nothing Then
            MyResultSet.Close()
        End If
    End Function

    Private Sub frmSaleHistoList_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Saved under the same key 8 that RefreshList and cmdDelete_Click use.
        SaveCurRows(8, CShort(MyList.RowCount), CStr(TL.Bookmark))
    End Sub

    Private Sub frmSaleHistoList_Closed(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Closed
        ' Clears the count message that RefreshList put in the main status bar.
        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, "")
    End Sub


    Private Sub TDBGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDBGrid1.DoubleClick
        ' Checking Enabled keeps double-click under the same rules as the Open button.
        If (cmdOpen.Enabled) Then
            Call cmdOpen.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Returns the open window for the selected row's code, or Nothing when there is none.
    ''' </summary>
    Private Function IsOpen() As mdiSaleHisto
        IsOpen = frmClient.IsOpenSaleHisto(TL.Columns(CCODE).Text)
    End Function

    Private Sub TDBGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
        ' Each new row selection can change whether that code has an open window, so the buttons
        ' are recomputed.
        Call UpdateContext()
    End Sub

End Class
