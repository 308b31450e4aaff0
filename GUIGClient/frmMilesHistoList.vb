''' <summary>
''' Lists the current company's Report rows of type ERTMilesHisto in a paged grid, and lets the user
''' open, display, create or delete one. Load binds MyList to TDBGrid1 with the MakeReq query. The
''' first Activated event fills the grid through RefreshList and sets the buttons through
''' UpdateContext, which runs again on every row change and after a delete attempt. Open, Display
''' and New each hand over to an mdiMilesHisto window and close this list, while Delete removes the
''' report and reloads the grid. The grid position is kept in GGlobal slot 23: it is saved on
''' Closing, changed after a delete and restored in RefreshList.
''' </summary>
Friend Class frmMilesHistoList
    Inherits System.Windows.Forms.Form

    Private MyForm As New GUI.GForm
    Private MyList As New GUI.GTDBGrid
    ''' <summary>
    ''' Alias for MyList.List, set in Load; every grid read in this form goes through it.
    ''' </summary>
    Private TL As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Private StatusMessage As String

    ''' <summary>
    ''' Grid column indexes, matching the column order of the MakeReq SELECT (Code, then Label).
    ''' </summary>
    Private Const CCODE As Short = 0
    Private Const CLABEL As Short = 1

    ''' <summary>
    ''' These values are message numbers within message group 23, which LoadMessage reads.
    ''' </summary>
    Private Enum ELabel
        ETitle
        EStatus
    End Enum

    '***************************************************
    '*    Routine de mise a jour du contexte           *
    '***************************************************
    Private Sub UpdateContext()

        ' Open and Display need a selected row, so all three buttons turn off when the grid shows
        ' no rows.
        If TL.VisibleRows > 0 Then
            cmdOpen.Enabled = True
            cmdDisplay.Enabled = True

            ' Delete stays off while an mdiMilesHisto window for the selected code is open, so a
            ' report shown elsewhere cannot be removed under it.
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

    Private Sub cmdDisplay_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDisplay.Click
        Dim f As mdiMilesHisto

        ' An already open window for this code is restored and focused instead of creating a
        ' second one.
        f = IsOpen()
        If Not f Is Nothing Then
            f.WindowState = System.Windows.Forms.FormWindowState.Normal
            f.Display = True
            f.Focus()
            Me.Close()
        Else
            f = New mdiMilesHisto
            ' A new window here gets only the code; unlike Open, RLabel is not filled.
            f.RCode.Value = TL.Columns(CCODE).Text
            f.Create = False
            f.Display = True
            f.Show()
            Me.Close()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDelete.Click
        Dim ok As Boolean
        Dim ReportR As GUIReport
        Dim TmpCode As GBasic.GBString

        ' Nothing happens unless the user answers Yes; the wait cursor is set and reset only
        ' inside this branch.
        If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EQuestionYesNo) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor

            ReportR = New GUIReport
            TmpCode = New GBasic.GBString(TL.Columns(CCODE).Text)
            ' FindReport loads the report matching company, type and code into ReportR. Delete
            ' runs only when it is found, and a failure at either step ends in the error box fed
            ' from GD.Error.
            ok = MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTMilesHisto, TmpCode, ReportR)
            If ok Then
                '--DO-DELETE
                ok = ReportR.Delete(True)
            End If

            If Not ok Then
                GUI.GErrorMessage.Display(UpgradeSupport.GDataGDGlobal_definst.GD.Error, True, "", "", Nothing)
            Else
                ' pour la barre d'etat
                GGlobal.ChangeCurRows(23, TL.Bookmark)
                ' The bookmark recorded in slot 23 just before lets RefreshList reposition near
                ' the removed row.
                RefreshList()
            End If

            Cursor = Cursors.Default
        End If
        ' Runs even after a No answer, keeping the buttons in step with the current row.
        UpdateContext()

    End Sub

    Private Sub cmdNew_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNew.Click
        Dim f As mdiMilesHisto

        f = New mdiMilesHisto
        ' Create is set with no code, so the window starts a new report.
        f.Create = True
        f.Show()
        Me.Close()
    End Sub

    Private Sub cmdOpen_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOpen.Click
        Dim f As mdiMilesHisto

        f = IsOpen()
        If Not f Is Nothing Then
            f.WindowState = System.Windows.Forms.FormWindowState.Normal
            f.Focus()
            Me.Close()
        Else
            f = New mdiMilesHisto
            f.RCode.Value = TL.Columns(CCODE).Text
            f.RLabel = TL.Columns(CLABEL).Text
            f.Create = False
            f.Show()
            Me.Close()
        End If
    End Sub

    Private Sub frmMilesHistoList_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
        ' A Static local keeps its value between calls, so the grid loads on the first activation
        ' only and not each time focus returns.
        Static PremiereFois As Boolean = True

        If PremiereFois Then
            PremiereFois = False

            ' Any error in the steps below is skipped, so the cursor is always put back.
            On Error Resume Next

            Cursor = Cursors.WaitCursor
            Refresh()
            RefreshList()
            UpdateContext()
            cmdOpen.Focus()

            Cursor = Cursors.Default
        End If

    End Sub


    Private Sub RefreshList()

        MyList.Refresh()
        ' A RowCount of -1 means the count is unknown; CountReq then supplies it with the same
        ' filter as the list query.
        If MyList.RowCount = -1 Then
            MyList.RowCount = CountReq()
        End If

        ' pour la barre d'etat
        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, MyList.RowCount & " " & StatusMessage)

        If MyList.RowCount > 0 Then
            ' An empty slot means no saved position, so the first row is used.
            If GGlobal.GetCurRows(23) = "" Then
                TL.MoveFirst()
            Else
                On Error GoTo MoveRelative_Error
                ' Offset 0 from the stored bookmark, so a saved "5" lands on bookmark 5; if that
                ' row no longer exists, the error handler steps back one row instead.
                TL.MoveRelative(0, CInt(GGlobal.GetCurRows(23)))
                ' Keeps the successful path from falling into the error label.
                Exit Sub
MoveRelative_Error:
                TL.MovePrevious()
            End If
        End If

    End Sub
    Private Sub frmMilesHistoList_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData. For example, Ctrl+Delete gives
        ' &H2002E, so Shift becomes 2 and the key is ignored.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If Shift = 0 And KeyCode = System.Windows.Forms.Keys.Delete Then

            ' The Delete key follows the button's own enabled state, so it cannot bypass the
            ' open-window check.
            If cmdDelete.Enabled Then
                cmdDelete.PerformClick()
                KeyCode = 0
            End If
        End If

    End Sub

    Private Sub frmMilesHistoList_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        MyForm.Frm = Me
        MyForm.CenterScreen()

        'pointe sur la fenetre d'attente

        Cursor = Cursors.WaitCursor

        MyList.List = TDBGrid1
        TL = MyList.List
        MyList.MultipleSelect = False
        MyList.Req = MakeReq()
        ' The query must be set in Req before Init, and the TL alias must be taken before the
        ' columns are bound below.
        MyList.Init(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DSN, 2, 0.3)

        ' DataField names must match the column names selected in MakeReq.
        TL.Columns(CCODE).DataField = "Code"
        TL.Columns(CLABEL).DataField = "Label"
        LoadMessage()
        Cursor = Cursors.Default
    End Sub

    '*************************************************************************************
    ' Gestion des messages
    '************************************************************************************

    Private Sub LoadMessage()
        ' The title and the status suffix come from message group 23; RefreshList appends the
        ' suffix to the row count.
        Text = GGlobal.MMessage.FindMessage(23, ELabel.ETitle)
        StatusMessage = GGlobal.MMessage.FindMessage(23, ELabel.EStatus)

        'Libelles de la grille
        TL.Columns(CCODE).Caption = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EDMLabel)
        TL.Columns(CLABEL).Caption = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EDMListStatus)

        'Boutons

        cmdOpen.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ELMOpen)
        cmdNew.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ELMNew)
        cmdDelete.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ELMDelete)
        cmdClose.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ELMClose)
        cmdDisplay.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ELMDisplay)
    End Sub

    Private Function MakeReq() As String
        Dim Req As String

        '--REQUETE
        Req = " SELECT Code, Label"
        Req = Req & " FROM Report"
        ' CountReq repeats this filter, so the count shown matches the rows listed.
        Req = Req & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
        Req = Req & " AND RType=" & GDeclaration.EReportType.ERTMilesHisto
        ' A fixed order by Code keeps the restored bookmarks pointing at the same rows between
        ' visits.
        Req = Req & " ORDER BY Code "

        MakeReq = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(Req)

    End Function
    Private Function CountReq() As Integer
        Dim RsUnit As GBasic.GMDBResultSet = Nothing
        Dim i As Integer

        Dim StrQuery As String

        StrQuery = " SELECT  COUNT(*) AS Nbr"
        StrQuery = StrQuery & " FROM Report"
        StrQuery = StrQuery & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
        StrQuery = StrQuery & " AND RType= " & GDeclaration.EReportType.ERTMilesHisto
        ' A failed query counts as 0 rows; the result set is closed whenever one was created.
        If MDB.ExecuteQueryWithResult(StrQuery, RsUnit, i) Then
            CountReq = RsUnit.rdoColumns("Nbr").Value
        Else
            CountReq = 0
        End If

        If Not RsUnit Is Nothing Then RsUnit.Close()

    End Function

    Private Sub frmMilesHistoList_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Saves the row count and current bookmark in slot 23 for the next time the list opens.
        GGlobal.SaveCurRows(23, MyList.RowCount, TL.Bookmark)
    End Sub

    Private Sub frmMilesHistoList_Closed(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Closed
        ' Clears the status text that RefreshList wrote.
        frmClient.DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, "")
    End Sub

    Private Sub TDBGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TDBGrid1.DoubleClick
        ' A double click acts as Open only when Open is enabled, which means the grid has rows.
        If cmdOpen.Enabled Then
            cmdOpen.PerformClick()
        End If
    End Sub

    '***************************************************
    '*    Fenetre deja ouverte ?                       *
    '***************************************************
    Private Function IsOpen() As mdiMilesHisto

        ' Uses the code of the selected row; a result of Nothing means no window is open for it.
        IsOpen = frmClient.IsOpenMilesHisto(TL.Columns(CCODE).Text)
    End Function

    Private Sub TDBGrid1_RowColChange(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
        UpdateContext()
    End Sub
End Class
