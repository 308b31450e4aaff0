' Shows the current company's payment-order history reports in a grid, from which the user can
' open, display, create or delete one. On load, the grid is bound to the query built by MakeReq.
' On first activation, RefreshList fills the grid, uses CountReq for the row count if needed, and
' returns to the row saved under key 15. UpdateContext sets which buttons are enabled from the
' visible rows and from whether the selected code already has an open window. Closing saves the
' row count and bookmark under key 15. Open, display and new each close this list after showing
' the detail window.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.IO
Imports GUI
Imports GUI.GDeclaration
Imports GBasic
Imports GData
Imports GSale
Imports GCard
Imports GReportClient
Imports C1.Win.C1TrueDBGrid
Imports C1.Win.C1TrueDBDropdown
Imports C1.Win.C1List

Friend Class frmPaymentOrderHistoList
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Indexes into message group 15; LoadMessage passes them to FindMessage to get the column,
    ''' title, status and button captions.
    ''' </summary>
    Enum ELabel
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
    Private MyForm As New GForm
    Private MyList As New GTDBGrid
    Private TL As C1TrueDBGrid
    Private StatusMessage As String
    ''' <summary>
    ''' Grid column indexes; the Load handler binds column 0 to the Code field and column 1 to the
    ''' Label field.
    ''' </summary>
    Private Const CCODE As Short = 0
    Private Const CLABEL As Short = 1
    ''' <summary>
    ''' Open and Display need at least one visible row. Delete is enabled only when
    ''' IsOpenPaymentOrderHisto finds no open window for the selected code.
    ''' </summary>
    Private Sub UpdateContext()
        If TL.VisibleRows > 0 Then
            cmdOpen.Enabled = True
            cmdDisplay.Enabled = True
            If frmClient.IsOpenPaymentOrderHisto(TL.Columns(CCODE).Text) Is Nothing Then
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
    ''' If a window for this code is already open, it is restored, switched to display mode and
    ''' focused. Otherwise a new window is created with Create False and Display True.
    ''' </summary>
    Private Sub cmdDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisplay.Click
        Dim MI As mdiPaymentOrderHisto
        MI = frmClient.IsOpenPaymentOrderHisto(TL.Columns.Item(CCODE).Text)
        If MI Is Nothing Then
            Dim Ctl As New mdiPaymentOrderHisto()
            Ctl.RCode.Value = TL.Columns.Item(CCODE).Text
            Ctl.Create = False
            Ctl.Display = True
            Ctl.Show()
        Else
            MI.WindowState = FormWindowState.Normal
            MI.Display = True
            MI.Focus()
        End If

        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs only after the user confirms. The report is looked up by company code, report type and
    ''' selected code, and Delete runs only if it was found. A failed lookup or a failed delete both
    ''' show the GD error.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim MReport As New GUIReport
        Dim OCode As New GBString
        Dim Res As Boolean = True

        If GMessageBox.Display() = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            OCode.Value = TL.Columns(CCODE).Text

            Res = GGlobal.MGUIGClient.FindReport(GGlobal.UI.Company.Code, GDeclaration.EReportType.ERTPayOrderHisto, OCode, MReport)
            If Res Then
                Res = MReport.Delete()
            End If
            If Not Res Then
                GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error, True, "", "", Nothing)
            Else
                ' The current bookmark is stored under key 15 before the refresh, so RefreshList
                ' can move back to that position.
                GGlobal.ChangeCurRows(15, CStr(TL.Bookmark))
                RefreshList()
            End If
            Me.Cursor = Cursors.Default
        End If
        UpdateContext()
    End Sub

    ''' <summary>
    ''' Opens an empty detail window in create mode and closes the list.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
        Dim Ctl As New mdiPaymentOrderHisto
        Ctl.Create = True
        Ctl.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same reuse logic as display, but a new window gets both the code and the label of the
    ''' selected row.
    ''' </summary>
    Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
        Dim MI As mdiPaymentOrderHisto
        MI = frmClient.IsOpenPaymentOrderHisto(TL.Columns.Item(CCODE).Text)
        If MI Is Nothing Then
            Dim Ctl As New mdiPaymentOrderHisto
            Ctl.create = False
            Ctl.RCode.Value = TL.Columns.Item(CCODE).Text
            Ctl.RLabel.Value = TL.Columns.Item(CLABEL).Text
            Ctl.Show()
        Else
            MI.WindowState = FormWindowState.Normal
            MI.Focus()
        End If

        Me.Close()
    End Sub

    Private Sub frmPaymentOrderHistoList_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' The Static flag makes this setup run only on the first activation, not each time the
        ' form regains focus. Errors in it are skipped because of Resume Next.
        Static Load As Boolean = True
        If Load Then
            Load = False
            On Error Resume Next
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            RefreshList()
            UpdateContext()
            cmdOpen.Focus()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub RefreshList()
        MyList.Refresh()
        ' A row count of -1 means the grid has none yet, so CountReq supplies one.
        If MyList.RowCount = -1 Then
            MyList.RowCount = CountReq()
        End If
        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, MyList.RowCount & " " & StatusMessage)
        If MyList.RowCount > 0 Then
            ' With no saved bookmark, the first row is selected.
            If GGlobal.GetCurRows(15) = "" Then
                TL.MoveFirst()
            Else
                ' If MoveRelative to the saved bookmark raises, control goes to MoveRelative_Error and the
                ' previous row is selected.
                On Error GoTo MoveRelative_Error
                TL.MoveRelative(0, GGlobal.GetCurRows(15))
            End If
            ' This keeps the success path from falling into the MoveRelative_Error handler.
            Exit Sub
MoveRelative_Error:
            ' Reached only through the handler; the selection moves back one row from where it
            ' stands.
            TL.MovePrevious()
        End If
    End Sub

    Private Sub frmPaymentOrderHistoList_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so Shift is 0 only when no modifier
        ' is held. For example, Shift+Delete gives &H10000 + &H2E, so Shift is 1 and the key is
        ' ignored.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If Shift = 0 And KeyCode = System.Windows.Forms.Keys.Delete Then
            If cmdDelete.Enabled Then
                cmdDelete.PerformClick()
                KeyCode = 0
            End If
        End If
    End Sub

    Private Sub frmPaymentOrderHistoList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        MyForm.Frm = Me
        MyForm.CenterScreen()
        Me.Cursor = Cursors.WaitCursor

        MyList.List = TDBGrid1
        TL = MyList.List
        MyList.MultipleSelect = False

        ' The query and the selection mode are set on MyList before Init. The data fields are set
        ' afterwards, so columns 0 and 1 show the query's Code and Label.
        MyList.Req = MakeReq()
        MyList.Init(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DSN, 2, 0.3)
        TL.Columns(CCODE).DataField = "Code"
        TL.Columns(CLABEL).DataField = "Label"

        LoadMessage()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub LoadMessage()
        TL.Columns(CCODE).Caption = GGlobal.MMessage.FindMessage(15, ELabel.EColCode)
        TL.Columns(CLABEL).Caption = GGlobal.MMessage.FindMessage(15, ELabel.EColLabel)
        Me.Text = GGlobal.MMessage.FindMessage(15, ELabel.ETitle)
        StatusMessage = GGlobal.MMessage.FindMessage(15, ELabel.EStatus)
        cmdOpen.Text = GGlobal.MMessage.FindMessage(15, ELabel.ELOpen)
        cmdNew.Text = GGlobal.MMessage.FindMessage(15, ELabel.ELNew)
        cmdDelete.Text = GGlobal.MMessage.FindMessage(15, ELabel.ELDelete)
        cmdClose.Text = GGlobal.MMessage.FindMessage(15, ELabel.ELClose)
        cmdDisplay.Text = GGlobal.MMessage.FindMessage(15, ELabel.EcmdDisplay)
    End Sub
    ''' <summary>
    ''' Selects code and label of payment-order history reports for the current company, sorted by
    ''' code. VBtoSQLEgal supplies the comparison that follows CompanyCode, since no operator is
    ''' written here. The text then passes through MakeQueryUnicode.
    ''' </summary>
    Private Function MakeReq() As String
        Dim Req As String
        Req = " SELECT Code, Label"
        Req = Req & " FROM Report"
        Req = Req & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
        Req = Req & " AND RType=" & GDeclaration.EReportType.ERTPayOrderHisto
        Req = Req & " ORDER BY Code "
        MakeReq = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(Req)
    End Function

    ''' <summary>
    ''' Uses the same filter as MakeReq without sorting. It returns 0 when the query fails, and
    ''' closes the result set whenever one was created.
    ''' </summary>
    Private Function CountReq() As Integer
        Dim Rs As GMDBResultSet = Nothing
        Dim Req As String
        Req = " SELECT  COUNT(*) AS Nbr"
        Req = Req & " FROM Report"
        Req = Req & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
        Req = Req & " AND RType= " & GDeclaration.EReportType.ERTPayOrderHisto
        If GGlobal.MDB.ExecuteQueryWithResult(Req, Rs) Then
            CountReq = Rs("Nbr").Value
        Else
            CountReq = 0
        End If
        If Not Rs Is Nothing Then
            Rs.Close()
        End If
    End Function
    Private Sub frmPaymentOrderHistoList_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The row count and bookmark saved here are what RefreshList reads back through
        ' GetCurRows(15).
        GGlobal.SaveCurRows(15, CShort(MyList.RowCount), CStr(TL.Bookmark))
    End Sub

    Private Sub frmPaymentOrderHistoList_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Clears the row-count message that RefreshList put in the status bar.
        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, "")
    End Sub

    ''' <summary>
    ''' A double-click acts as Open only when Open is enabled, so it does nothing on an empty list.
    ''' </summary>
    Private Sub TDBGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDBGrid1.DoubleClick
        If cmdOpen.Enabled Then
            cmdOpen.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the button states in step with the selected row.
    ''' </summary>
    Private Sub TDBGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
        Call UpdateContext()
    End Sub
End Class
