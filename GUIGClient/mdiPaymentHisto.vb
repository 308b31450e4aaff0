' Builds, edits, saves and runs a payment history report from an MDI child window. The window
' holds a date range or a payment-date calendar, up to three grouping levels, detail flags, a
' company, and a grid of criteria rows kept in the array X. Load fills the calendar and grouping
' lists and, for a saved report (Create False), reads its settings and criteria into collections
' that LoadList copies into X. New, Edit and Delete change rows of X, and InitCollections later
' sorts those rows back into one collection and one display string per criterion kind;
' DisplayReport and SaveData both depend on that rebuild. UpdateContext keeps buttons and fields
' consistent and does nothing until Load sets bComponentsLoaded, while construction and Closed add
' and remove the form in frmClient.MDIs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1TrueDBGrid
Friend Class mdiPaymentHisto
    Inherits System.Windows.Forms.Form
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Payment History ReportClient Manager
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    '''''''''''''''''''''''''''''''''''''''''
    'Declarations of Contants
    ''''''''''''''''''''''''''''''''''''''''
    'Columns
    Const CCRIT As Short = 0
    ''' <summary>
    ''' CCRIT (0) to CNAME (3) index the columns of both X and the grid List; every Redim of X in
    ''' this form uses columns 0 to 3, so each row holds exactly these four values.
    ''' </summary>
    Const CEGAL As Short = 1
    Const CVALUE As Short = 2
    Const CNAME As Short = 3

    ''' <summary>
    ''' Number of rows in X. LoadList sets it from the LoadCriteria calls, New adds one and Delete
    ''' removes one; it enables Delete and Edit and bounds the loop in InitCollections.
    ''' </summary>
    Dim nbList As Short 'Number of Rows to be Displayed
    Dim SLoad As String
    Dim SHalfLoad As String
    ''' <summary>
    ''' Row count returned by the company query in LoadList; when exactly one company exists, the
    ''' company list is disabled.
    ''' </summary>
    Dim nbrcomp As Short 'Number of companies

    'Components Limitations
    Dim Limits As New GBasic.GCollectionInteger

    'Selection Criteria
    Dim Companys As GBasic.GBString
    ''' <summary>
    ''' One collection per criterion kind. LoadList and InitCollections recreate them empty, then
    ''' fill them from the saved report or from the grid rows; Make, Header and SaveData read them.
    ''' </summary>
    Dim Codes As GReportClient.GCollectionGCriteria
    Dim Names As GReportClient.GCollectionGCriteria
    Dim Surnames As GReportClient.GCollectionGCriteria
    Dim Types As GReportClient.GCollectionGCriteria
    Dim Pays As GReportClient.GCollectionGCriteria
    Dim CCS As GReportClient.GCollectionGCriteria
    ''' <summary>
    ''' Display strings built next to the collections by FillColCrit in InitCollections; SCompanys
    ''' gets the company list's text and is passed to the report header.
    ''' </summary>
    Dim SCompanys As String
    Dim SCodes As String
    Dim SNames As String
    Dim SSurnames As String
    Dim STypes As String
    Dim SPays As String
    Dim SCCS As String

    ''' <summary>
    ''' Key of this form in frmClient.MDIs, set in Form_Initialize and used by Closed to remove the
    ''' entry.
    ''' </summary>
    Dim MDIKey As String 'Current MDI in frmclient.MDis

    ''' <summary>
    ''' Table behind the grid List, one row per criterion; New, Edit and Delete change it directly
    ''' and then refresh the grid.
    ''' </summary>
    Dim X As New GUI.GXArray
    'Avance Payment
    Dim nbrpay As Short
    Dim nbrUser As Short
    Dim nbrPV As Short
    Dim nbrCD As Short

    Dim se1 As String
    ''' <summary>
    ''' Shown by DisplayReport when the start date falls after the end date.
    ''' </summary>
    Dim sErrorMessage As String

    ''' <summary>
    ''' Set by the caller. When True, Load skips the saved report, the company defaults to the
    ''' current one and Save asks for a new code; SaveData clears it after a successful store.
    ''' </summary>
    Public Create As Boolean 'True If Create
    ''' <summary>
    ''' When True, the first activation launches the report through cmdReport and then clears the
    ''' flag.
    ''' </summary>
    Public Display As Boolean 'True If Create from Desktop
    Public Graphic As Boolean 'True If Graphic -- Useless in this menu
    ''' <summary>
    ''' Code of the saved report that Load looks up when Create is False, and the default code
    ''' offered by Save To.
    ''' </summary>
    Public RCode As New GBasic.GBString
    Public RLabel As New GBasic.GBString
    ''' <summary>
    ''' Saved report record: FindReport fills it in Load, SaveData writes it, and frmNewModel
    ''' receives it.
    ''' </summary>
    Public Report As New GUIReport

    ''' <summary>
    ''' False until Load starts; UpdateContext and the detail-group handler skip their work while it
    ''' is False, so change events raised before Load leave the controls alone.
    ''' </summary>
    Dim bComponentsLoaded As Boolean


    ''' <summary>
    ''' Message numbers passed to FindMessage under EcfcPaymentHisto; members take values 0, 1, 2 …
    ''' in order, so inserting or reordering one shifts which message every later control receives.
    ''' </summary>
    Private Enum ELabel
        ETitle
        EColCrit
        EColValu
        EcmdClose
        EcmdNew
        EcmdDelete
        EcmdReport
        EcmdGraphic
        EcmdSave
        EcmdSaveTo
        ETab1
        ETab2
        EFraDates
        EDateDeb
        EDateFin
        E1
        ErrorMessage
        EchkDetail
        ElblCalendar
        EchkDetailGroup
        EColName
    End Enum

    ''' <summary>
    ''' MdiParent and the MDIs registration are set here, before Load runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = frmClient.DefInstance
        Form_Initialize()
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves a copy under a code and label chosen in frmNewModel, which starts from the current
    ''' RCode and RLabel.
    ''' </summary>
    Private Sub cmdSaveTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTo.Click
        Dim NewModel As New frmNewModel
        NewModel.Report = Report
        NewModel.RType = GDeclaration.EReportType.ERTPaymentHisto
        NewModel.RDefaultCode = RCode.Value
        NewModel.RDefaultLabel = RLabel.Value
        NewModel.ShowDialog()
        ' Cancelled is False when the dialog was not cancelled. Create is set so SaveData adds the
        ' report under the new model instead of updating the current one.
        If NewModel.Cancelled = False Then
            Create = True
            Call SaveData()
        End If
    End Sub

    ''' <summary>
    ''' Errors raised in this handler are ignored.
    ''' </summary>
    Private Sub mdiPaymentHisto_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        On Error Resume Next
        Me.mskDateDeb.Focus()
        If Display Then
            ' A Static local is created only the first time this line runs for this form; it is
            ' given cmdReport.PerformClick. Display is then cleared, so later activations skip the
            ' launch.
            Static ReportLaunch As GUI.GLaunch = New GUI.GLaunch(AddressOf Me.cmdReport.PerformClick)
            Display = False
        End If
    End Sub

    Private Sub Form_Initialize()
        ' Str puts a leading space before a positive number and Trim removes it: a counter of 5
        ' gives key "5". The counter then becomes 6, so each form gets its own key.
        Me.MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))
        frmClient.MDIs.Add(Me, MDIKey)
        frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1
    End Sub

    Private Sub mdiPaymentHisto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Set first so the Change events raised by the date assignments below already reach
        ' UpdateContext.
        bComponentsLoaded = True
        'Set Wait Cursor
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.WaitCursor
        'Date pickers
        Me.mskDateDeb.Text = GGlobal.UI.StartDate.DateFormatString()
        Me.mskDateEnd.Text = GGlobal.UI.EndDate.DateFormatString()
        LoadGcmbCalendar()

        'Load Messages
        LoadMessage()
        LoadGRPList()
        'Init Limitation
        LoadLimitations()
        ' Must follow LoadLimitations because it reads Limits; it prepares the criterion column
        ' whose ValueItems the criteria dialog later receives.
        Call UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.InitLimitationsList(Me.List, CCRIT, CEGAL, Limits)

        If Not Create Then
            ' An existing report is found by company, report type and RCode; its stored calendar,
            ' grouping levels and detail flags replace the defaults set above, and its code is
            ' added to the title.
            GGlobal.MGUIGClient.FindReport(GGlobal.UI.Company.Code, GDeclaration.EReportType.ERTPaymentHisto, RCode, Report)
            Me.GcmbCalendar.BoundText = Report.CalendarCode.Value
            Me.chkDetailGroup.CheckState = IIf(Report.Check.Value, _
                Windows.Forms.CheckState.Checked, Windows.Forms.CheckState.Unchecked)
            Me.lstGrp1.BoundText = Report.CumulType
            Me.lstGrp2.BoundText = Report.CumulType2
            Me.lstGrp3.BoundText = Report.CumulType3
            Me.chkDetail.CheckState = IIf(Report.detail.Value, _
                Windows.Forms.CheckState.Checked, Windows.Forms.CheckState.Unchecked)
            Me.Text = Me.Text & " - " & Report.Code.Value
        End If

        'Load History Liste
        LoadList()

        'Refresh Context
        UpdateContext()

        'Set default cursor
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub mdiPaymentHisto_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        'Destroy window
        On Error Resume Next
        ' Errors from closing these list connections are ignored.
        lstGrp1.GConnectClose()
        lstGrp2.GConnectClose()
        lstGrp3.GConnectClose()
        lstExp.GConnectClose()
        On Error GoTo 0
        ' The key given in Form_Initialize is removed here. Errors from this point on are
        ' no longer ignored.
        frmClient.MDIs.Remove(MDIKey)
        GcmbCalendar.GConnectClose()
    End Sub

    '''''''''''''''''''''''''''''
    'LoadMessage
    'Loads Messages for Selected Language
    ''''''''''''''''''''''''''''''''''''''''
    Private Sub LoadMessage()
        ' The Edit caption comes from the global messages; every other text comes from this form's
        ' messages, chosen by ELabel number.
        cmdEdit.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EEdit)

        cmdNew.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdNew)
        cmdDelete.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdDelete)
        Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ETitle)
        cmdClose.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdClose)
        SSTab1.TabPages(0).Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ETab1)
        SSTab1.TabPages(1).Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ETab2)
        cmdReport.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdReport)
        fraDate.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EFraDates)
        lblDeb.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EDateDeb)
        lblEnd.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EDateFin)
        se1 = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.E1)
        sErrorMessage = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ErrorMessage)
        cmdSave.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdSave)
        chkDetail.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EchkDetail)
        ' Only the criterion, value and name columns get captions here.
        List.Columns(CCRIT).Caption = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EColCrit)
        List.Columns(CVALUE).Caption = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EColValu)
        List.Columns(CNAME).Caption = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EColName)
        lblCalendar.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ElblCalendar)
        chkDetailGroup.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EchkDetailGroup)
        cmdSaveTo.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.EcmdSaveTo)
    End Sub

    '''''''''''''''''''''''''
    'LoadList
    'Load List of Criterions
    ''''''''''''''''''''''''
    Private Sub LoadList()
        ' Recreates empty collections, fills them from the saved report when one is being edited,
        ' sets up the company list, and rebuilds X from the collections.
        Dim SSql As String
        Dim RsTmp As GBasic.GMDBResultSet = Nothing

        ' Empty unless LoadReport finds a stored company criterion.
        Companys = New GBasic.GBString
        Companys.Value = "" 'Default Company Creating

        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        Pays = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria

        ' Must run before the counts below, because X is sized from what it loads.
        If Not Create Then LoadReport()
        ' Codes are trimmed so the bound values match the trimmed codes used as BoundText.
        SSql = " SELECT LTRIM(RTRIM(Code)) AS CCode,Name"
        SSql = SSql & " FROM Company "
        SSql = SSql & " ORDER BY Code,Name"

        lstExp.DSN = UpgradeSupport.GDataGDGlobal_definst.GD.DSN
        lstExp.SQL = SSql
        lstExp.BoundColumn = "CCode"
        lstExp.ListField = "Name"
        ' The same query is run here only to get the company count into nbrcomp; lstExp runs its
        ' own SQL for display.
        Call UpgradeSupport.GDataGDGlobal_definst.GD.ExecuteQueryWithResult(SSql, RsTmp, nbrcomp)
        If nbrcomp = 1 Then lstExp.GEnabled = False
        ' A new report preselects the current company; a saved one shows its stored company, which
        ' is empty when none was stored.
        If Create Then
            lstExp.BoundText = GGlobal.UI.Company.Code.Value
        Else
            lstExp.BoundText = Companys.Value
        End If

        ' Total rows = sum of the six counts. With 2 codes, 1 name and no others, nbList is 3 and
        ' X gets rows 0 to 2.
        nbList = CType(Codes.Count + Names.Count + Surnames.Count + Types.Count + Pays.Count + CCS.Count, Short)
        X.Redim(0, nbList - 1, 0, 3)
        'Reformating List
        nbList = 0

        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EGCRCode, Codes)
        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EGCRName, Names)
        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EGCRSurname, Surnames)
        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ECardType, Types)
        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EGCRCountry, Pays)
        Call LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EGCRCCs, CCS)
        'Delete allowed
        cmdDelete.Enabled = (nbList > 0)
        X.BindToGrid(List)

        If Not RsTmp Is Nothing Then RsTmp.Close()
    End Sub

    ''' <summary>
    ''' All three grouping lists use the same domain and start on the no-grouping value; Load may
    ''' then set them from the saved report.
    ''' </summary>
    Private Sub LoadGRPList()
        'Group List Preparation
        lstGrp1.Language = UpgradeSupport.GBasicGBGlobal_definst.GB.Language
        lstGrp1.DatabaseName = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp1.Domain = GReportClient.GDeclaration.EDomGPaymentHistoGroup
        lstGrp1.BoundText = GReportClient.GDeclaration.EPaymentHistoGrpCriteria.NoGPaymentHistoGroup

        lstGrp2.Language = UpgradeSupport.GBasicGBGlobal_definst.GB.Language
        lstGrp2.DatabaseName = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp2.Domain = GReportClient.GDeclaration.EDomGPaymentHistoGroup
        lstGrp2.BoundText = GReportClient.GDeclaration.EPaymentHistoGrpCriteria.NoGPaymentHistoGroup

        lstGrp3.Language = UpgradeSupport.GBasicGBGlobal_definst.GB.Language
        lstGrp3.DatabaseName = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp3.Domain = GReportClient.GDeclaration.EDomGPaymentHistoGroup
        lstGrp3.BoundText = GReportClient.GDeclaration.EPaymentHistoGrpCriteria.NoGPaymentHistoGroup
    End Sub


    ''' <summary>
    ''' Any date change rechecks the period, which decides whether Report is enabled.
    ''' </summary>
    Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
        Call UpdateContext()
    End Sub

    Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
        Call UpdateContext()
    End Sub

    Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
        'Call Printinf to display printer form
        Me.DisplayReport()
    End Sub

    ''' <summary>
    ''' The six criterion kinds handled by LoadReport, LoadList, InitCollections and SaveData; the
    ''' company is handled separately through lstExp.
    ''' </summary>
    Private Sub LoadLimitations()
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EGCRCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EGCRName)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EGCRSurname)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ECardType)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EGCRCountry)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EGCRCCs)
    End Sub

    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click

        ' The dialog opens on the last-modification criterion, set to equal, with an empty value
        ' and name.
        Dim Crit As New GUIGeski.GCriteria

        Crit.Criteria.Value = GUIGeski.GDeclaration.EReportCriteria.EGCRLastModification
        Crit.Egality.Value = True
        Crit.Value.Value = ""
        Crit.Name.Value = ""
        Select Case UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EGabAppli), _
                GGlobal.UI.Company, Crit, List.Columns(CCRIT).ValueItems)
            Case Windows.Forms.DialogResult.OK
                ' The count is raised first. With rows already present, pending grid edits are
                ' committed and a row is inserted at index nbList - 1; for example, 3 rows give
                ' nbList 4 and a new row at index 3. An empty list is instead redimensioned to a
                ' single row.
                nbList = nbList + 1
                If nbList <> 1 Then
                    List.UpdateData()
                    X.Insert(1, nbList - 1)
                Else 'nbList = 1 not dimensionned
                    X.Redim(0, nbList - 1, 0, 3)
                End If
                X.Value(nbList - 1, CCRIT) = Crit.Criteria.Value
                ' The equality flag is stored as Egal or Diff, which FetchRowStyle uses to colour
                ' the row.
                X.Value(nbList - 1, CEGAL) = IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.Egal, GUIGeski.GDeclaration.EEgalCriteria.Diff)
                X.Value(nbList - 1, CVALUE) = Crit.Value.Value
                X.Value(nbList - 1, CNAME) = Crit.Name.Value
                ' Moves the grid selection to the appended row.
                List.Bookmark = nbList - 1
                List.Refresh()
                cmdDelete.Enabled = True
                Call UpdateContext()
        End Select
    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        ' Any error jumps to the end and skips UpdateContext.
        On Error GoTo EndProcedure
        Dim BookMark As Short
        BookMark = CType(List.Bookmark, Short)
        Select Case GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EAllSelected)
            Case MsgBoxResult.Yes
                ' Removes the bookmarked row. When rows remain, the selection moves to the
                ' previous row, or stays at 0 when the first row was deleted; for example,
                ' deleting row 2 of 3 leaves 2 rows with row 1 selected. Pending edits are
                ' committed only when at least one row remains.
                nbList = nbList - 1
                If nbList <> 0 Then List.UpdateData()
                X.Delete(1, BookMark)
                If nbList > 0 Then
                    If BookMark > 0 Then
                        List.Bookmark = BookMark - 1
                    Else
                        List.Bookmark = 0
                    End If
                End If
                List.Refresh()
                If nbList = 0 Then cmdDelete.Enabled = False
        End Select

        Call UpdateContext()
EndProcedure:
    End Sub

    Private Sub List_FetchRowStyle(ByVal sender As Object, ByVal e As FetchRowStyleEventArgs) Handles List.FetchRowStyle
        ' Guards the lookup when X holds no rows.
        If X.NumberOfRows = 0 Then Exit Sub
        ' Egal rows are drawn in blue and Diff rows in red.
        If X.Value(e.Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.Egal Then
            e.CellStyle.ForeColor = System.Drawing.Color.Blue
        Else
            e.CellStyle.ForeColor = System.Drawing.Color.Red
        End If
    End Sub


    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.DoubleClick
        ' Edit is enabled only when rows exist, so a double-click on an empty grid does nothing.
        If cmdEdit.Enabled Then Me.cmdEdit_Click(Me, System.EventArgs.Empty)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''
    'Init Collections (Criterions)
    'Make Strings of Criterions
    ''''''''''''''''''''''''''''''''''''''''''
    Private Sub InitCollections()
        ' Rebuilds the six collections and strings from the rows of X. Each row is offered to all
        ' six FillColCrit calls, each with one target kind and its own collection and string.
        Dim i As Short

        Companys.Value = "" 'Default Company creating

        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        Pays = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria

        SCompanys = ""
        SCodes = ""
        SNames = ""
        SSurnames = ""
        STypes = ""
        SPays = ""
        SCCS = ""

        ' Commits a pending grid edit so X holds what the user typed before the rows are read.
        List.UpdateData()
        For i = 0 To nbList - 1
            ' Rows whose trimmed value is empty or "*" are skipped; for example, "  *  " trims to
            ' "*" and adds nothing.
            If Trim(X.Value(i, CVALUE)) = "" Or Trim(X.Value(i, CVALUE)) = "*" Then GoTo EndFor

            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EGCRCode, Codes, SCodes)
            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EGCRName, Names, SNames)
            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EGCRSurname, Surnames, SSurnames)
            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.ECardType, Types, STypes)
            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EGCRCountry, Pays, SPays)
            FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EGCRCCs, CCS, SCCS)

EndFor:
        Next i

        ' The company is taken from the list after the loop, not from the grid.
        SCompanys = SCompanys & lstExp.defText
        Companys.Value = lstExp.BoundText

        'Verify if "*" has been put in left criter
        CheckColCrit(Codes, SCodes)
        CheckColCrit(Names, SNames)
        CheckColCrit(Surnames, SSurnames)
        CheckColCrit(Types, STypes)
        CheckColCrit(Pays, SPays)
        CheckColCrit(CCS, SCCS)

    End Sub


    Private Sub LoadReport()
        ' Ok starts True, so the company block always runs; each later load runs only if every
        ' earlier one succeeded, so a failure leaves the remaining collections empty.
        Dim Ok As Boolean = True
        If Ok Then
            Dim Criterias As New GReportClient.GCollectionGCriteria
            Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCompany, Criterias)
            ' Only the first stored company criterion is used.
            If Ok And Criterias.Count > 0 Then Me.Companys.Value = Criterias.Item(1).Value.Value
        End If

        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCode, Codes)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRName, Names)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRSurname, Surnames)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ECardType, Types)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCountry, Pays)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCCs, CCS)
    End Sub

    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click


        ' A new report first asks for its code and label; cancelling leaves everything unsaved. An
        ' existing report goes straight to SaveData and is updated.
        If Create Then
            Dim NewModel As New frmNewModel
            NewModel.Report = Report
            NewModel.RType = GDeclaration.EReportType.ERTPaymentHisto
            NewModel.ShowDialog()
            If NewModel.Cancelled Then Exit Sub 'Exit as user has cancelled
        End If
        Call SaveData()

    End Sub

    Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
        Dim dateDeb As New GBasic.GBDate
        Dim dateEnd As New GBasic.GBDate
        Dim cancel As New GBasic.GBBoolean
        ' The dates are replaced only when the dialog was not cancelled; setting the texts raises
        ' their Change events, which recheck the period.
        UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(dateDeb, dateEnd, cancel)
        If Not cancel.Value Then
            Me.mskDateDeb.Text = dateDeb.DateFormatString()
            Me.mskDateEnd.Text = dateEnd.DateFormatString()
        End If
    End Sub


    Private Sub LoadGcmbCalendar()

        'Load Calendar 
        Dim SSQL As String
        ' Lists only calendars of the current company whose type is payment date; the bound value
        ' is the trimmed code and the shown text is code, a space, then label.
        SSQL = "SELECT LTRIM(RTRIM(Code)) AS SCode, "
        SSQL = SSQL & "LTRIM(RTRIM(Code))+' '+LTRIM(RTRIM(Label)) AS SLabel"
        SSQL = SSQL & " FROM Calendar"
        SSQL = SSQL & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
        SSQL = SSQL & " AND Type=" & GCalendarBase.EType.EPaymentDate


        GcmbCalendar.DSN = UpgradeSupport.GDataGDGlobal_definst.GD.DSN
        GcmbCalendar.SQL = SSQL
        GcmbCalendar.BoundColumn = "SCode"
        GcmbCalendar.ListField = "SLabel"

    End Sub

    Private Sub GcmbCalendar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcmbCalendar.Change
        UpdateContext()
    End Sub

    Private Sub UpdateContext()
        ' Choosing a calendar disables the date fields and the period button and enables the
        ' detail-group box. With no calendar, the dates are editable and the detail-group box is
        ' forced to Checked. Report is enabled only when IsPeriodFieldValid accepts both date
        ' texts.
        If bComponentsLoaded Then
            mskDateDeb.GEnabled = (GcmbCalendar.BoundText = "")
            mskDateEnd.GEnabled = (GcmbCalendar.BoundText = "")
            cmdPeriod.Enabled = (GcmbCalendar.BoundText = "")

            chkDetailGroup.Enabled = (GcmbCalendar.BoundText <> "")
            ' Setting the box raises its CheckStateChanged handler only when the state actually
            ' changes, so the calls between these two handlers come to an end.
            If GcmbCalendar.BoundText = "" Then chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked

            cmdEdit.Enabled = (nbList > 0)
            cmdReport.Enabled = UpgradeSupport.GUIGUIGlobal_definst.GU.IsPeriodFieldValid(mskDateDeb.Text, mskDateEnd.Text, lblDeb, lblEnd)
        End If
    End Sub

    Private Sub chkDetailGroup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDetailGroup.CheckStateChanged
        ' The grouping lists and the detail box follow the detail-group box; unchecking it also
        ' unchecks detail, so detail is never kept on without grouping.
        If bComponentsLoaded Then
            lstGrp1.GEnabled = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
            lstGrp2.GEnabled = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
            lstGrp3.GEnabled = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
            chkDetail.Enabled = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
            If chkDetailGroup.CheckState = Windows.Forms.CheckState.Unchecked Then
                chkDetail.CheckState = Windows.Forms.CheckState.Unchecked
            End If
            UpdateContext()
        End If
    End Sub

    ''''''''''''''''''''''''''''
    'DisplayReport
    'Report Printing
    '''''''''''''''''''''''''''''
    Private Sub DisplayReport()
        ' Checks the dates, rebuilds the criteria collections, builds the report with Make and, on
        ' success, writes its header, shows it on screen and stores the dates as the session
        ' defaults. On failure it shows the GGC error.
        Dim ReportToPrint As New GReportClient.GReportPaymentHisto
        Dim dateDeb As New GBasic.GBDate
        Dim dateEnd As New GBasic.GBDate
        Dim grp1 As GReportClient.GDeclaration.EPaymentHistoGrpCriteria
        Dim grp2 As GReportClient.GDeclaration.EPaymentHistoGrpCriteria
        Dim grp3 As GReportClient.GDeclaration.EPaymentHistoGrpCriteria
        Dim nbGrp As Short
        Dim detail As Boolean
        Dim detailgrp As Boolean
        Dim strError As New GBasic.GBString
        Dim strCalendarCode As GBasic.GBString = Nothing
        Dim Made As Boolean

        Me.Refresh()  'Erase Dialog Forms
        Me.List.UpdateData()

        ' CDate raises an error on text that is not a date.
        dateDeb.Value = CDate(mskDateDeb.Text)
        dateEnd.Value = CDate(mskDateEnd.Text)

        'Verification of the Dates
        If DateDiff(Microsoft.VisualBasic.DateInterval.Second, dateEnd.Value, dateDeb.Value, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) > 0 Then
            GUI.GErrorMessage.DisplaySingleMessage(sErrorMessage)
            Exit Sub
        End If

        'Set Hourglass Cursor
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.WaitCursor

        ' The end moves to the last second of its own day: 5 March 00:00 becomes 6 March 00:00,
        ' then 5 March 23:59:59, so the whole end day is included.
        dateEnd.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, dateEnd.Value)
        dateEnd.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, dateEnd.Value)

        'Fill Dates
        Call InitCollections() 'Fill Collections
        ' GRC.Init runs before Make.
        UpgradeSupport.GReportClientGRCGlobal_definst.GRC.Init()
        detail = (chkDetail.CheckState = Windows.Forms.CheckState.Checked)
        detailgrp = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
        'GGLobal is not working with a GReportClient.GDeclaration.EJounalGrpCriteria. So first convert to it.
        grp1 = CType(lstGrp1.BoundText, GReportClient.GDeclaration.EPaymentHistoGrpCriteria)
        grp2 = CType(lstGrp2.BoundText, GReportClient.GDeclaration.EPaymentHistoGrpCriteria)
        grp3 = CType(lstGrp3.BoundText, GReportClient.GDeclaration.EPaymentHistoGrpCriteria)
        ' GiveGrp fills nbGrp from the three grouping levels.
        GGlobal.UI.GiveGrp(grp1, grp2, grp3, nbGrp)


        ' The calendar code stays Nothing unless a calendar is chosen.
        If GcmbCalendar.BoundText <> "" Then
            strCalendarCode = New GBasic.GBString
            strCalendarCode.Value = GcmbCalendar.BoundText
        End If

        Made = ReportToPrint.Make(GGlobal.UI.Company.Code, Pays, Codes, Names, Surnames, Types, CCS, dateDeb, dateEnd, strCalendarCode, grp1, grp2, grp3, nbGrp, detail, detailgrp, frmClient.DefInstance.MyStatusBar)
        If Made Then
            ' The header gets the date as typed, not the extended end; that typed date also
            ' becomes the stored EndDate.
            dateEnd.Value = CDate(mskDateEnd.Text)
            ReportToPrint.Header(GGlobal.UI.Company, SCompanys, Codes, Names, Surnames, Types, Pays, CCS, dateDeb, dateEnd, strCalendarCode)
            ReportToPrint.Edit(GUI.GReportViewer.DestinationEnum.Screen, grp1, grp2, grp3, nbGrp, detail, detailgrp, strError, strCalendarCode)
            GGlobal.UI.StartDate.Value = dateDeb.Value
            GGlobal.UI.EndDate.Value = dateEnd.Value
        End If
        ' The status bar state and the cursor are reset whether Make succeeded or not.
        frmClient.DefInstance.MyStatusBar.State(GStatusBar.PaneEnum.EPState)
        'Printing is finished
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.Default
        If Not Made Then
            GUI.GErrorMessage.Display(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.Error, True)
            Exit Sub
        End If
    End Sub

    Private Sub SaveData()
        ' Writes the grid and settings to Report inside one GGC transaction. retour carries the
        ' first failure forward: once it is False every later step is skipped, and EndTransaction
        ' receives the final result.
        Dim retour As Boolean = True
        Dim Crit As GReportClient.GCriteria
        Dim i As Short
        Dim length As Short

        ' Pending grid edits are committed before InitCollections reads X.
        Call Me.List.UpdateData()
        'Set Wait Cursor
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.WaitCursor

        Call InitCollections()

        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()

        ' An existing report loses all its stored criteria first; they are written again below
        ' from the current collections.
        If Not Create Then retour = Report.DeleteAllCriteria()
        If retour Then
            ' Each grouping level's bound value is converted to Byte.
            Report.CumulType = CType(lstGrp1.BoundText, Byte)
            Report.CumulType2 = CType(lstGrp2.BoundText, Byte)
            Report.CumulType3 = CType(lstGrp3.BoundText, Byte)
            Report.detail.Value = (chkDetail.CheckState = Windows.Forms.CheckState.Checked)
            Report.Check.Value = (chkDetailGroup.CheckState = Windows.Forms.CheckState.Checked)
            Report.CalendarCode.Value = GcmbCalendar.BoundText

            ' The report record is added or updated before any criteria are linked to it.
            If Create Then
                retour = Report.AddNew()
            Else
                retour = Report.Update()
            End If

            'Save Companies requested
            If retour Then
                ' With no company selected, no company criterion is stored, so LoadReport later
                ' leaves Companys empty.
                If Companys.Value <> "" Then
                    Crit = New GReportClient.GCriteria

                    Crit.Egality.Value = True
                    Crit.Value.Value = Companys.Value
                    retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCompany, Crit)
                End If
            End If

            If retour Then
                If Not Codes Is Nothing Then
                    length = Codes.Count
                    ' Collection items are read by index from 1 to Count, and the loop stops at
                    ' the first failed link.
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCode, Codes.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If

            If retour Then
                If Not Names Is Nothing Then
                    length = Names.Count
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRName, Names.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If


            If retour Then
                If Not Surnames Is Nothing Then
                    length = Surnames.Count
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRSurname, Surnames.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If

            If retour Then
                If Not Types Is Nothing Then
                    length = Types.Count
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ECardType, Types.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If

            If retour Then
                If Not Pays Is Nothing Then
                    length = Pays.Count
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCountry, Pays.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If

            If retour Then
                If Not CCS Is Nothing Then
                    length = CCS.Count
                    For i = 1 To length
                        retour = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EGCRCCs, CCS.Item(i))
                        If Not retour Then Exit For
                    Next i
                End If
            End If
        End If


        ' Create is cleared once the report is stored, so the next save updates this report
        ' instead of adding a new one.
        If retour Then Create = False
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(retour)

        ' The session default dates change only for texts that parse as dates; invalid text leaves
        ' them as they were.
        If IsDate(mskDateDeb.Text) Then GGlobal.UI.StartDate.Value = CDate(mskDateDeb.Text)
        If IsDate(mskDateEnd.Text) Then GGlobal.UI.EndDate.Value = CDate(mskDateEnd.Text)


        ' The title is rebuilt from the base message plus the code, so repeated saves do not keep
        ' adding suffixes.
        MyBase.Text = GGlobal.MMessage.FindMessage(GMessage.EcfcPaymentHisto, ELabel.ETitle)
        MyBase.Text = MyBase.Text & " - " & Report.Code.Value
        'Set Default Cursor
        frmClient.DefInstance.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' Copies the bookmarked row into Crit, shows the criteria dialog, and writes the values
        ' back only when the dialog returns OK and Crit.Label.Value is True.
        Dim BM As Short
        Dim Crit As New GUIGeski.GCriteria
        Dim DID As System.Windows.Forms.DialogResult
        BM = CType(List.Bookmark, Short)
        ' The stored Egal or Diff value is turned back into a Boolean for the dialog.
        Crit.Criteria.Value = X.Value(BM, CCRIT)
        Crit.Value.Value = X.Value(BM, CVALUE)
        Crit.Egality.Value = (X.Value(BM, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.Egal)
        Crit.Name.Value = X.Value(BM, CNAME)

        DID = UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EGabAppli), _
            GGlobal.UI.Company, Crit, List.Columns(CCRIT).ValueItems)

        Select Case DID
            Case Windows.Forms.DialogResult.OK
                If Crit.Label.Value Then
                    X.Value(BM, CCRIT) = Crit.Criteria.Value
                    X.Value(BM, CEGAL) = IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.Egal, GUIGeski.GDeclaration.EEgalCriteria.Diff)
                    X.Value(BM, CVALUE) = Crit.Value.Value
                    X.Value(BM, CNAME) = Crit.Name.Value
                    List.Refresh()
                End If
        End Select
    End Sub
End Class
