' Lists the web login records of the current company in a grid and lets the user open, create or
' delete them. Load reads the permission, binds the grid to the query from MakeReq, sets the
' captions, then refreshes the list and sets the buttons. CurRow keeps the bookmark of the last
' current row so that RefreshList can return to it after a reload. UpdateContext has to run after
' any change to the rows or the selection, or the buttons go stale. Editing goes through
' GWGC.ShowWebLogin, with this form moved off-screen while that call runs.
Option Strict Off
Option Explicit On

Imports GUI
Imports GUI.GDeclaration
Imports GUI.GUIGlobal
Imports GGCLient.GGCGlobal
Imports GBasic.GBGlobal
Imports GSale.GSGlobal
Imports GData.GDGlobal
Imports GWGClient.GWGCGlobal

Friend Class frmLogins
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Indexes into message group 24, which supplies the window title and the User and Password
	''' column captions.
	''' </summary>
	Private Enum ELabel
		ETitle = 0
		EUser = 1
		EPassword = 2
	End Enum
    Dim MyList As New GUI.GTDBGrid()
    Dim TL As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    ''' <summary>
    ''' Grid column indexes, shared by InitGrid's DataField mapping and LoadMessage's captions, so
    ''' the two must stay in step.
    ''' </summary>
    Const CCODE As Short = 0
    Const CUSER As Short = 1
    Const CPWD As Short = 2
    Const CNAME As Short = 3
    Const NBCOL As Short = 4
    Dim ColOrder As Short
    Dim DescOrder As Boolean
    Dim CurRow As String
    ''' <summary>
    ''' Gates only New and Delete; Open does not depend on it.
    ''' </summary>
    Dim AllowUpd As Boolean

    Private Sub frmLogins_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The permission is read once, when the form loads.
        AllowUpd = GGlobal.UI.Cashier.Allow("SCRMMWebServer")
        InitGrid()
        LoadMessage()
        CurRow = ""
        RefreshList()
        ' The size reached after setup becomes the floor, so the user cannot shrink the form below
        ' it.
        MinimumSize = Size
        UpdateContext()
    End Sub

    Private Sub LoadMessage()
        Text = GGlobal.MMessage.FindMessage(24, ELabel.ETitle)
        cmdNew.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMNew)
        cmdDelete.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMDelete)
        cmdClose.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMClose)
        cmdOpen.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMOpen)
        TDBGrid1.Columns(CNAME).Caption = GUIGUIGlobal_definst.GU.Translator.GetCleanMessage(GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMName))
        TDBGrid1.Columns(CCODE).Caption = GUIGUIGlobal_definst.GU.Translator.GetCleanMessage(GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(EGGUIDglobalMessages.EDGMCodeCaps))
        TDBGrid1.Columns(CUSER).Caption = GGlobal.MMessage.FindMessage(24, ELabel.EUser)
        TDBGrid1.Columns(CPWD).Caption = GGlobal.MMessage.FindMessage(24, ELabel.EPassword)
    End Sub

    Private Sub InitGrid()
        MyList.List = TDBGrid1
        TL = MyList.List
        ' The query string is built here, so the company filter is fixed when the form loads.
        MyList.Req = GGCLientGGCGlobal_definst.GGC.MakeQueryUnicode(MakeReq)
        MyList.Init(GGCLientGGCGlobal_definst.GGC.DSN, 3, 0.3)
        TL.RecordSelectors = True
        TL.AllowRowSelect = True
        TL.Splits.Item(0).DisplayColumns(CNAME).AllowSizing = False
        TL.Columns(CCODE).DataField = "CompanyCode"
        TL.Columns(CUSER).DataField = "User"
        TL.Columns(CPWD).DataField = "Password"
        ' The column captioned as the name shows CashDeskCode.
        TL.Columns(CNAME).DataField = "CashDeskCode"
        TL.Splits.Item(0).DisplayColumns(CCODE).Width = 100
        TL.Splits.Item(0).DisplayColumns(CUSER).Width = 100
        TL.Splits.Item(0).DisplayColumns(CPWD).Width = 100
        TDBGrid1.Splits.Item(0).FetchRowStyles = True
    End Sub

    Function MakeReq() As String
        ' VBtoSQLEgal is appended straight after CompanyCode, so it must supply the comparison and
        ' the value; User is bracketed to be read as a column name.
        MakeReq = "SELECT CashDeskCode, CompanyCode, [User], Password FROM WebLogin WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal & " ORDER BY [User]"
    End Function

    Private Sub RefreshList()

        ' Errors from reloading or repositioning, such as an empty or stale CurRow bookmark, are
        ' ignored.
        On Error Resume Next

        MyList.Refresh()
        ' With one visible row the grid goes to the first row; otherwise it moves zero rows from
        ' the CurRow bookmark, which reselects that row.
        If TL.VisibleRows = 1 Then
            TDBGrid1.MoveFirst()
        Else
            TDBGrid1.MoveRelative(0, CurRow)
        End If

    End Sub

    Private Sub UpdateContext()
        ' For example, two selected rows disable Open, while Delete stays enabled if the user has
        ' permission.
        cmdDelete.Enabled = TL.VisibleRows > 0 And AllowUpd
        cmdNew.Enabled = AllowUpd
        cmdOpen.Enabled = TL.VisibleRows > 0 And MyList.SelBookmarks.Count < 2
    End Sub

    Private Sub TDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TDBGrid1.Click
        ' A click opens the record only when Open is enabled, which means a single selected row.
        If cmdOpen.Enabled = True Then cmdOpen_Click(cmdOpen, New System.EventArgs)
    End Sub

    Private Sub TDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
        ' Each row change adds the new current row to the selection while fewer bookmarks than
        ' rows are selected.
        If MyList.SelBookmarks.Count < MyList.RowCount Then MyList.SelBookmarks.Add(TL.Bookmark, Nothing, Nothing, Nothing)
        On Error Resume Next
        ' Reading the bookmark can fail on an empty grid, hence the error suppression.
        CurRow = TDBGrid1.Bookmark
        UpdateContext()
    End Sub

    Private Sub TDBGrid1_SelChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles TDBGrid1.SelChange
        UpdateContext()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim C As New GGCLient.GWebLogin
        Dim SCode As New GBasic.GBString
        Dim Ok As Boolean
        Dim Ind As Object

        Ok = True

        If GMessageBox.Display(ETypeMessageBox.ETMBDelete) = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor

            ' Records are found by their trimmed User text. The loop stops at the first failed
            ' load or delete, and records deleted before it stay deleted.
            For Each Ind In MyList.SelBookmarks

                SCode.Value = Trim(TL.Columns(CUSER).CellText(Ind))
                Ok = C.Load(GGlobal.UI.Company.Code.Value, SCode.Value)

                If Ok Then Ok = C.Delete(True)

                If Not Ok Then
                    Exit For
                End If

            Next Ind

            ' Any failure is reported from GD.Error after the loop ends.
            If Not Ok Then Call GErrorMessage.Display(GDataGDGlobal_definst.GD.Error, True, "", "", Nothing)

            RefreshList()
            Me.Cursor = Cursors.Default

        End If

        UpdateContext()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim C As New GGCLient.GWebLogin

        C.CompanyCode.Value = GGlobal.UI.Company.Code.Value
        Me.Cursor = Cursors.WaitCursor
        Dim Top As Integer = Me.Top
        ' The form is hidden off-screen during the editor call, and its Top is restored
        ' afterwards.
        Me.Top = -80000
        GWGClientGWGCGlobal_definst.GWGC.ShowWebLogin(C)
        Me.Top = Top
        ' An empty User after the call skips the refresh.
        If Not C.User.Value = "" Then
            MyList.Refresh()
            TL.MoveFirst()
            ' Scans the visible rows for the new user so that RefreshList can reselect its row
            ' through CurRow.
            Do While TL.Row <= TL.VisibleRows
                If Trim(TL.Columns(CUSER).CellText(TL.Bookmark)) = C.User.Value Then
                    CurRow = TL.Bookmark
                    Exit Do
                End If
                TL.MoveNext()
            Loop
            RefreshList()
            UpdateContext()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim C As New GGCLient.GWebLogin
        Dim SCode As New GBasic.GBString
        Dim SName As New GBasic.GBString
        Dim Ok As Boolean

        Me.Cursor = Cursors.WaitCursor
        ' Columns.Text reads the current row, so only that one record is opened.
        SCode.Value = Trim(TL.Columns(CUSER).Text)
        Ok = C.Load(GGlobal.UI.Company.Code.Value, SCode.Value)
        If Ok Then
            Dim Top As Integer = Me.Top
            Me.Top = -80000
            GWGClientGWGCGlobal_definst.GWGC.ShowWebLogin(C)
            Me.Top = Top
            RefreshList()
            UpdateContext()
        End If
        Me.Cursor = Cursors.Default
        ' The error is shown after the cursor is restored, and it comes from GB.Error, not
        ' GD.Error.
        If Not Ok Then Call GErrorMessage.Display(GBasicGBGlobal_definst.GB.Error, True, "", "", Nothing)
    End Sub

End Class
