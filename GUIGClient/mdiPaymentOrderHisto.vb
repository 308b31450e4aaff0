' Drives an MDI child window for designing, saving and running the payment-order history report.
' Load fills the calendar, grouping and company lists. It then loads a stored report model unless
' Create is set, and unpacks that model's criteria into the in-memory grid array X shown in List.
' The New, Edit and Delete buttons change X directly. Before a save or a report run,
' InitCollections rebuilds the per-criterion collections and strings from X. SaveData writes the
' model and its linked criteria in one transaction, and DisplayReport passes the same collections,
' the period or calendar, and the grouping choices to the report generator.
Imports VB = Microsoft.VisualBasic
Imports GUIG = GUIGClient


Friend Class mdiPaymentOrderHisto
    Inherits System.Windows.Forms.Form


    'Les controles
    Private Enum ELabel
        ''' <summary>
        ''' Each ELabel value is passed with message set 16 to FindMessage to fetch one caption or
        ''' message text, so changing a number changes which text appears where.
        ''' </summary>
        ETitle = 0
        EColCrit = 1
        EColValu = 2
        EcmdClose = 3
        EcmdNew = 4
        EcmdDelete = 5
        EcmdReport = 6
        EcmdGraphic = 7
        EcmdSave = 8
        EcmdSaveTo = 9
        ETab1 = 10
        ETab2 = 11
        EFraDates = 12
        EDateDeb = 13
        EDateFin = 14
        E1 = 15
        ErrorMessage = 16
        EchkDetail = 17
        ElblCalendar = 18
        EchkDetailGroup = 19
        EColName = 20
    End Enum

    'List
    Const CCRIT As Short = 0
    ''' <summary>
    ''' CCRIT, CEGAL, CVALUE and CNAME are column indices shared by the X array and the List grid. X
    ''' is sized with columns 0 to 3 to hold exactly these four.
    ''' </summary>
    Const CEGAL As Short = 1
    Const CVALUE As Short = 2
    Const CNAME As Short = 3

    ''' <summary>
    ''' Number of criterion rows currently in X; it sizes X, controls whether Edit and Delete are
    ''' enabled, and bounds the loop in InitCollections.
    ''' </summary>
    Dim nbList As Short

    Dim SLoad, SHalfLoad As String

    Dim nbrcomp As Short
    ''' <summary>
    ''' Criterion kinds this window accepts, filled by LoadLimitations and handed to
    ''' InitLimitationsList for the grid's criterion column.
    ''' </summary>
    Dim Limits As New GBasic.GCollectionInteger
    Dim Companys As GBasic.GBString 'champ compagnie

    ''' <summary>
    ''' One collection per criterion kind; they are recreated empty by both LoadList and
    ''' InitCollections, filled from the saved report or from X, then passed to Make, Header and
    ''' SaveData.
    ''' </summary>
    Dim Codes As GReportClient.GCollectionGCriteria
    Dim Names As GReportClient.GCollectionGCriteria
    Dim Surnames As GReportClient.GCollectionGCriteria
    Dim Types As GReportClient.GCollectionGCriteria
    Dim Status As GReportClient.GCollectionGCriteria
    Dim PaymentTypes As GReportClient.GCollectionGCriteria
    Dim CCS As GReportClient.GCollectionGCriteria

    'Strings d'appel au sql
    Dim SCompanys As String
    ''' <summary>
    ''' Text forms built beside each collection by FillColCrit and CheckColCrit; SCompanys alone is
    ''' passed to the report header.
    ''' </summary>
    Dim SCodes As String
    Dim SNames As String
    Dim SSurnames As String
    Dim STypes As String
    Dim SStatus As String
    Dim SPaymentTypes As String
    Dim SCCS As String

    'MDI Data
    Dim MDIKey As String

    ''' <summary>
    ''' Grid data array holding one row per criterion, bound to List by BindToGrid; its rows are
    ''' indexed from 0 and used with List.Bookmark.
    ''' </summary>
    Dim X As New GUI.GXArray

    Dim nbrpay As Short
    Dim nbrUser As Short
    Dim nbrPV As Short
    Dim nbrCD As Short
    Dim se1, sErrorMessage As String

    'Public
    Public Create As Boolean
    ''' <summary>
    ''' When set before the window is activated, the next activation triggers a report run once and
    ''' the flag is cleared.
    ''' </summary>
    Public Display As Boolean       'Display du report
    Public Graphic As Boolean
    ''' <summary>
    ''' Code and label of the report model; RCode selects the model loaded by FindReport, and both
    ''' prefill the save-as dialog.
    ''' </summary>
    Public RCode As New GBasic.GBString
    Public RLabel As New GBasic.GBString

    ''' <summary>
    ''' Report model being edited; FindReport fills it on Load, LoadReport reads its criteria and
    ''' SaveData writes it back.
    ''' </summary>
    Public Report As New GUIReport

    ''' <summary>
    ''' Stays False until Load starts, so UpdateContext and the detail-group handler ignore events
    ''' raised before then.
    ''' </summary>
    Private bComponentsLoaded As Boolean

    ''' <summary>
    ''' Builds the designer controls, attaches the window to the main client frame, then registers
    ''' it under a fresh MDI key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        '
        'This call is required by the Windows Form Designer.
        '
        InitializeComponent()
        ' Must follow InitializeComponent so the controls exist before the window is parented.
        MdiParent = frmClient.DefInstance

        '
        'Initialisation du model de donnees
        '
        Form_Initialize()
    End Sub

#Region "Form"
    ''' <summary>
    ''' Takes the client's running MDI counter as this window's key, trimming the leading space Str
    ''' adds to positive numbers, and registers the window under that key.
    ''' </summary>
    Private Sub Form_Initialize()

        'Initialisation du model de donnees

        MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))

        ' The Closed handler removes the window with the same MDIKey, so the key must not change
        ' while the window is open.
        frmClient.MDIs.Add(Me, MDIKey)

        'Mise à jour de la clé mdi
        frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1

    End Sub

#End Region

#Region "Click sur une commande"
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the new-model dialog on the current Report, prefilled with the current code and label,
    ''' so the settings can be stored under another model.
    ''' </summary>
    Private Sub cmdSaveTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTo.Click

        Dim F As New frmNewModel
        F.Report = Report
        F.RType = GDeclaration.EReportType.ERTPayOrderHisto
        F.RDefaultCode = RCode.Value
        F.RDefaultLabel = RLabel.Value
        F.ShowDialog()

        ' The model is written only when F.Cancelled is False. Create is set so that SaveData adds a new
        ' model instead of updating the current one.
        If F.Cancelled = False Then
            Create = True
            SaveData()
        End If

    End Sub
#End Region

#Region "activated"

    ''' <summary>
    ''' Runs on every activation; errors from focusing or launching are ignored.
    ''' </summary>
    Private Sub mdiPaymentOrderHisto_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        On Error Resume Next

        mskDateDeb.Focus()

        If Display Then
            ' A Static local's initializer runs only the first time this line is reached for the
            ' form instance, so the GLaunch bound to cmdReport.PerformClick is built once.
            Static ReportLaunch As New GUI.GLaunch(AddressOf cmdReport.PerformClick)
            Display = False
        End If

    End Sub

#End Region

#Region "Load"

    ''' <summary>
    ''' Order matters: each list must be configured before a BoundText is assigned to it, Limits
    ''' must be filled before InitLimitationsList, and Report must be loaded by FindReport before
    ''' LoadList reads its criteria.
    ''' </summary>
    Private Sub mdiPaymentOrderHisto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Set first so the Change and CheckStateChanged handlers fired by the assignments below
        ' update the controls.
        bComponentsLoaded = True

        frmClient.DefInstance.Cursor = Cursors.WaitCursor
        'Récupération de la période
        mskDateDeb.Text = GGlobal.UI.StartDate.DateFormatString
        mskDateEnd.Text = GGlobal.UI.EndDate.DateFormatString

        'Chargement de la combo calendrier
        LoadGcmbCalendar()

        'Chargement des messages
        LoadMessage()

        'chargement de la liste de regroupement 3 criteres
        LoadGRPList()

        'Chargement des limitations
        LoadLimitations()

        ' Initialisation de la grille de selection
        UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.InitLimitationsList(List, CCRIT, CEGAL, Limits)

        ' In create mode nothing is read from the database; the controls keep the defaults set by
        ' LoadGRPList and the current period.
        If Create = False Then
            'Chargement du report
            GGlobal.MGUIGClient.FindReport(GGlobal.UI.Company.Code, GDeclaration.EReportType.ERTPayOrderHisto, RCode, Report)

            'Mise à jour de la combo calendrier
            GcmbCalendar.BoundText = Report.CalendarCode.Value

            'Mise a jour de la case regroupement
            chkDetailGroup.CheckState = IIf(Report.Check.Value, CheckState.Checked, CheckState.Unchecked)

            'mise a jour des cumul type
            lstGrp1.BoundText = Report.CumulType
            lstGrp2.BoundText = Report.CumulType2
            lstGrp3.BoundText = Report.CumulType3

            'mise a jour du detail
            chkDetail.CheckState = IIf(Report.detail.Value, CheckState.Checked, CheckState.Unchecked)

            'Chargement des Criteres
            Text = Text & " - " & Report.Code.Value

        End If

        'Chargement de la Liste et des Companies
        LoadList()

        'Mise a jour
        UpdateContext()

        ' Restores the cursor set to wait at the start of Load; an exception above would leave the
        ' wait cursor in place.
        frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region "formunload"

    ''' <summary>
    ''' Releases the data connections held by the list controls and unregisters the window from the
    ''' client.
    ''' </summary>
    Private Sub mdiPaymentOrderHisto_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        On Error Resume Next

        ' With Resume Next, a failure closing one list does not stop the others from being closed.
        lstGrp1.GConnectClose()
        lstGrp2.GConnectClose()
        lstGrp3.GConnectClose()
        lstExp.GConnectClose()

        ' Error trapping returns to normal here, so a failed removal from MDIs raises instead of
        ' being ignored.
        On Error GoTo 0
        frmClient.MDIs.Remove(MDIKey)
        GcmbCalendar.GConnectClose()

    End Sub

#End Region

#Region "Message"
    ''' <summary>
    ''' Fills every caption, grid column heading and message string from message set 16; cmdEdit
    ''' alone uses the shared global edit-button text.
    ''' </summary>
    Private Sub LoadMessage()
        cmdNew.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdNew)  'cmd New
        cmdDelete.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdDelete) 'cmd Delete
        cmdEdit.Text = UpgradeSupport.GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EMeditButton)            'cmd Edit
        Text = GGlobal.MMessage.FindMessage(16, ELabel.ETitle)          ' Titre
        cmdClose.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdClose) 'cmd Close
        SSTab1.TabPages.Item(0).Text = GGlobal.MMessage.FindMessage(16, ELabel.ETab1)
        SSTab1.TabPages.Item(1).Text = GGlobal.MMessage.FindMessage(16, ELabel.ETab2)
        cmdReport.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdReport) 'cmd Report
        fraDate.Text = GGlobal.MMessage.FindMessage(16, ELabel.EFraDates) 'fra date
        lblDeb.Text = GGlobal.MMessage.FindMessage(16, ELabel.EDateDeb) 'lbl deb
        lblEnd.Text = GGlobal.MMessage.FindMessage(16, ELabel.EDateFin) 'lbl end
        se1 = GGlobal.MMessage.FindMessage(16, ELabel.E1)               'msgbox 1
        sErrorMessage = GGlobal.MMessage.FindMessage(16, ELabel.ErrorMessage)               'msgbox 2
        cmdSave.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdSave) 'cmd save
        chkDetail.Text = GGlobal.MMessage.FindMessage(16, ELabel.EchkDetail) 'chk detail
        List.Columns.Item(CCRIT).Caption = GGlobal.MMessage.FindMessage(16, ELabel.EColCrit) ' Colonne Critere
        List.Columns.Item(CVALUE).Caption = GGlobal.MMessage.FindMessage(16, ELabel.EColValu) ' Colonne Valeur
        List.Columns.Item(CNAME).Caption = GGlobal.MMessage.FindMessage(16, ELabel.EColName) ' Colonne Nom
        lblCalendar.Text = GGlobal.MMessage.FindMessage(16, ELabel.ElblCalendar) 'lblcalendrier
        chkDetailGroup.Text = GGlobal.MMessage.FindMessage(16, ELabel.EchkDetailGroup) 'chk detail group
        cmdSaveTo.Text = GGlobal.MMessage.FindMessage(16, ELabel.EcmdSaveTo)
    End Sub
#End Region

#Region "load list"
    ''' <summary>
    ''' Resets the collections, reloads saved criteria when editing, configures the company list and
    ''' rebuilds X from the collections before binding it to List.
    ''' </summary>
    Private Sub LoadList()
        Dim SelectQuery As String
        Dim RO As GBasic.GMDBResultSet = Nothing
        'Init
        Companys = New GBasic.GBString
        Companys.Value = ""

        'Initialisation des Collections de codes
        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        PaymentTypes = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria
        Status = New GReportClient.GCollectionGCriteria

        ' Chargement du report si modification
        If Create = False Then
            LoadReport()
        End If

        SelectQuery = " SELECT LTRIM(RTRIM(Code)) AS CCode,Name"
        SelectQuery = SelectQuery & " FROM Company "
        SelectQuery = SelectQuery & " ORDER BY Code,Name"
        lstExp.DSN = UpgradeSupport.GDataGDGlobal_definst.GD.DSN
        lstExp.SQL = SelectQuery
        lstExp.BoundColumn = "CCode"
        lstExp.ListField = "Name"
        ' Runs the company query only to get the row count in nbrcomp; the recordset is closed at
        ' the end of this sub.
        Call UpgradeSupport.GDataGDGlobal_definst.GD.ExecuteQueryWithResult(SelectQuery, RO, nbrcomp)
        ' With a single company there is nothing to choose, so the company list is disabled.
        If nbrcomp = 1 Then lstExp.GEnabled = False

        ' A new model defaults to the current company; an existing one shows the company that
        ' LoadReport read from its criteria.
        If Create Then
            lstExp.BoundText = GGlobal.UI.Company.Code.Value
        Else
            lstExp.BoundText = Companys.Value
        End If


        ' Chargement de la Grille
        ' Redim du tableau de la grille
        nbList = Codes.Count + Names.Count + Surnames.Count + Types.Count _
        + PaymentTypes.Count + CCS.Count + Status.Count
        ' X gets one row per loaded criterion and the four grid columns; e.g. 2 codes plus 1
        ' status gives rows 0 to 2.
        X.Redim(0, nbList - 1, 0, 3)


        'tableau de donnees
        nbList = 0
        ' nbList is reset to zero and handed with X to each LoadCriteria call, one per criterion
        ' kind in a fixed order; the Delete button then follows the resulting count.
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EUserCode, Codes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EUserName, Names)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EUserSurname, Surnames)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EOrderTypeCode, Types)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EOrderStatus, Status)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode, PaymentTypes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ECCCode, CCS)
        cmdDelete.Enabled = nbList > 0

        'Binding du tableau a la grille
        X.BindToGrid(List)

        'Fermeture du recordset si besoin est
        If Not RO Is Nothing Then RO.Close()

    End Sub

#End Region

#Region "Load List GRP"
    ''' <summary>
    ''' Sets up the three grouping lists identically: same language, database and domain, each
    ''' starting on the no-grouping value.
    ''' </summary>
    Private Sub LoadGRPList()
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

#End Region

#Region "Date"
    ''' <summary>
    ''' Each edit of either date re-checks the period so the Report button follows its validity.
    ''' </summary>
    Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
        UpdateContext()
    End Sub
    Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
        UpdateContext()
    End Sub
#End Region

#Region "Report"
    Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
        DisplayReport()
    End Sub

#End Region

#Region "Chargement des limitations"
    ''' <summary>
    ''' Lists the seven criterion kinds the grid may hold; they match the seven collections filled
    ''' in InitCollections.
    ''' </summary>
    Private Sub LoadLimitations()

        'On charge toutes les colonnes
        With Limits
            .Add(GUIGeski.GDeclaration.EReportCriteria.EUserCode)
            .Add(GUIGeski.GDeclaration.EReportCriteria.EUserName)
            .Add(GUIGeski.GDeclaration.EReportCriteria.EUserSurname)
            .Add(GUIGeski.GDeclaration.EReportCriteria.EOrderTypeCode)
            .Add(GUIGeski.GDeclaration.EReportCriteria.EOrderStatus)
            .Add(GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode)
            .Add(GUIGeski.GDeclaration.EReportCriteria.ECCCode)
        End With

    End Sub

#End Region

#Region "Nouveau critere"
    ''' <summary>
    ''' Opens the criterion dialog with a blank payment-type criterion and, on OK, appends it as a
    ''' new last row of X.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
        Dim Crit As New GUIGeski.GCriteria

        'Init standard
        Crit.Criteria.Value = GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode
        ' New criteria default to an equality test with empty value and name.
        Crit.Egality.Value = True
        Crit.Value.Value = ""
        Crit.Name.Value = ""

        ''customisation
        If UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EPayment), GGlobal.UI.Company, Crit, _
        List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
            'on change de cellule
            nbList = nbList + 1

            ' When rows already exist, UpdateData commits any pending grid edit before X grows;
            ' e.g. with 2 rows nbList becomes 3 and a row is inserted at index 2.
            If nbList <> 1 Then
                List.UpdateData()
                X.Insert(1, nbList - 1)
            Else
                ' With no rows, X is redimensioned to a single row 0 instead of inserting.
                X.Redim(0, nbList - 1, 0, 3)
            End If

            'transfert dans la grille
            X.Value(nbList - 1, CCRIT) = CLng(Crit.Criteria.Value)
            ' The equality flag is stored as the CriteriaEgal or CriteriaNotEgal value, which
            ' FetchRowStyle and cmdEdit read back.
            X.Value(nbList - 1, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.CriteriaEgal, GUIGeski.GDeclaration.EEgalCriteria.CriteriaNotEgal))
            X.Value(nbList - 1, CVALUE) = Crit.Value.Value
            X.Value(nbList - 1, CNAME) = Crit.Name.Value

            ' Selects the new row so Edit and Delete act on it.
            List.Bookmark = nbList - 1
            List.Refresh()
            cmdDelete.Enabled = True
            UpdateContext()
        End If

    End Sub
#End Region

#Region "Supprimer un critere"
    ''' <summary>
    ''' After a Yes confirmation, removes the selected row from X and moves the selection to the
    ''' previous row.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click

        ' Any runtime error jumps to err_del, which leaves the sub without updating the context.
        On Error GoTo err_del

        Dim Rep As Short
        Dim Row As Short

        Row = List.Bookmark
        Rep = GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EWar)
        If Rep = MsgBoxResult.Yes Then

            nbList = nbList - 1
            ' Pending edits are committed only while rows remain; when the last row is being
            ' removed, nothing is left to commit.
            If nbList <> 0 Then List.UpdateData()

            ' Called with first argument 1, as X.Insert in cmdNew is, and the selected row index.
            X.Delete(1, Row)

            If nbList > 0 Then
                ' Selection moves back one row, or stays at 0 when the first row was deleted; e.g.
                ' deleting row 3 of 5 selects row 2.
                If Row > 0 Then
                    List.Bookmark = (Row - 1)
                Else
                    List.Bookmark = 0
                End If
            End If

            List.Refresh()
            If nbList = 0 Then
                cmdDelete.Enabled = False
            End If
        End If

        'Context
        UpdateContext()

        Exit Sub

err_del:

    End Sub

#End Region

#Region "Initialisation des collections"
    ''' <summary>
    ''' Rebuilds all criterion collections and their strings from the rows of X and the company
    ''' list; SaveData and DisplayReport call it before using them.
    ''' </summary>
    Private Sub InitCollections()

        Companys.Value = ""

        'Initialisation des Collections de codes
        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        PaymentTypes = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria
        Status = New GReportClient.GCollectionGCriteria


        'Init des strings
        SCompanys = ""
        SCodes = ""
        SNames = ""
        SSurnames = ""
        STypes = ""
        SPaymentTypes = ""
        SCCS = ""
        SStatus = ""

        ' On remplit les Collections en parcourant le tableau
        ' On  ajoute aux collections que les code et names rechercher
        List.UpdateData()
        ' UpdateData above commits the grid's current edit so this loop reads the latest values
        ' from X.
        For i As Short = 0 To nbList - 1
            ' Rows whose value is blank or only "*" are skipped and add no criterion.
            If Not (Trim(CStr(X.Value(i, CVALUE))) = "" Or Trim(CStr(X.Value(i, CVALUE))) = "*") Then
                ' Each row is offered to FillColCrit seven times, once per criterion kind, with
                ' the matching collection and string.
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EUserCode, Codes, SCodes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EUserName, Names, SNames)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EUserSurname, Surnames, SSurnames)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EOrderTypeCode, Types, STypes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode, PaymentTypes, SPaymentTypes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.ECCCode, CCS, SCCS)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), X.Value(i, CVALUE), X.Value(i, CNAME), GUIGeski.GDeclaration.EReportCriteria.EOrderStatus, Status, SStatus)
            End If
        Next i
        ''companies
        SCompanys = SCompanys & lstExp.defText
        ' The company filter is taken from the list's selection, not from X.
        Companys.Value = lstExp.BoundText

        ' Each collection and its string go through CheckColCrit after filling.
        GGlobal.CheckColCrit(Codes, SCodes)
        GGlobal.CheckColCrit(Names, SNames)
        GGlobal.CheckColCrit(Surnames, SSurnames)
        GGlobal.CheckColCrit(Types, STypes)
        GGlobal.CheckColCrit(PaymentTypes, SPaymentTypes)
        GGlobal.CheckColCrit(CCS, SCCS)
        GGlobal.CheckColCrit(Status, SStatus)

    End Sub
#End Region

#Region "Chargement du report"
    ''' <summary>
    ''' Reads the stored criteria of Report into Companys and the seven collections.
    ''' </summary>
    Private Sub LoadReport()

        ' bresult chains the reads: once any LoadCriteria returns False, the later ones are
        ' skipped.
        Dim bresult As Boolean = True ' retour de la lecture des criteres

        If bresult Then
            Dim criterias As New GReportClient.GCollectionGCriteria
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ECompanyCode, criterias)
            ' Only the first company criterion is used, at index 1, as the collection is indexed
            ' from 1.
            If bresult And criterias.Count > 0 Then
                Companys.Value = criterias.Item(1).Value.Value
            End If
        End If

        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserCode, Codes)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserName, Names)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserSurname, Surnames)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EOrderTypeCode, Types)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EOrderStatus, Status)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode, PaymentTypes)
        End If
        If bresult Then
            bresult = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ECCCode, CCS)
        End If
    End Sub
#End Region

#Region "Save As"
    ''' <summary>
    ''' In create mode the model's code and label are asked for first; otherwise the current model
    ''' is updated.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        If Create = True Then
            Dim F As New frmNewModel
            F.Report = Report
            F.RType = GDeclaration.EReportType.ERTPayOrderHisto
            F.ShowDialog()

            ' When F.Cancelled is set, nothing is saved and the form stays in create mode.
            If F.Cancelled Then Exit Sub
        End If

        SaveData()

    End Sub

#End Region

#Region "Update de la grid"

    ''' <summary>
    ''' Colours each grid row by its equality flag: blue for equal, red for not equal.
    ''' </summary>
    Private Sub List_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles List.FetchRowStyle
        ' Guard for an empty X, where no row value can be read.
        If X.NumberOfRows <> 0 Then
            If X.Value(e.Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.CriteriaEgal Then
                e.CellStyle.ForeColor = System.Drawing.Color.Blue
            Else
                e.CellStyle.ForeColor = System.Drawing.Color.Red
            End If
        End If
    End Sub

#End Region

#Region "Chargement list"
    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.DoubleClick
        ' A double-click edits the row selected through List.Bookmark, as Edit does when enabled.
        If cmdEdit.Enabled Then cmdEdit_Click(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Bouton Period"
    ''' <summary>
    ''' Lets the user pick a period in a dialog and writes it into the two date fields.
    ''' </summary>
    Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
        Dim StartDate, EndDate As New GBasic.GBDate
        Dim Cancel As New GBasic.GBBoolean
        UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(StartDate, EndDate, Cancel)

        ' The date fields change only when the dialog was not cancelled; their Change events then
        ' re-check the period.
        If Cancel.Value = False Then
            mskDateDeb.Text = StartDate.DateFormatString
            mskDateEnd.Text = EndDate.DateFormatString
        End If
    End Sub
#End Region

#Region "Load Combo Calendar"
    ''' <summary>
    ''' Configures the calendar combo with payment-date calendars of the current company.
    ''' </summary>
    Private Sub LoadGcmbCalendar()

        'Var locale
        Dim SQLQuery As String

        'Construction du sql
        SQLQuery = "SELECT LTRIM(RTRIM(Code)) AS SCode, "
        SQLQuery = SQLQuery & "LTRIM(RTRIM(Code)) + ' ' + LTRIM(RTRIM(Label)) AS SLabel"
        SQLQuery = SQLQuery & " FROM Calendar"
        ' VBtoSQLEgal supplies the comparison for the company code after the column name.
        SQLQuery = SQLQuery & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
        SQLQuery = SQLQuery & " AND Type=" & GCalendarBase.EType.EPaymentDate

        GcmbCalendar.DSN = UpgradeSupport.GDataGDGlobal_definst.GD.DSN
        GcmbCalendar.SQL = SQLQuery
        ' The bound value is the trimmed code; the list shows code and label joined by a space.
        GcmbCalendar.BoundColumn = "SCode"
        GcmbCalendar.ListField = "SLabel"

    End Sub
#End Region

#Region "Update du contexte"
    Private Sub GcmbCalendar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcmbCalendar.Change
        UpdateContext()
    End Sub
    ''' <summary>
    ''' Keeps dependent controls in step with the calendar choice, the grid rows and the period
    ''' fields.
    ''' </summary>
    Private Sub UpdateContext()

        If bComponentsLoaded Then
            ' A chosen calendar replaces the manual period, so the date fields and period button
            ' are enabled only when no calendar is selected.
            mskDateDeb.GEnabled = GcmbCalendar.BoundText = ""
            mskDateEnd.GEnabled = GcmbCalendar.BoundText = ""
            cmdPeriod.Enabled = GcmbCalendar.BoundText = ""
            chkDetailGroup.Enabled = GcmbCalendar.BoundText <> ""
            ' Without a calendar the detail-group box is disabled and forced checked.
            If GcmbCalendar.BoundText = "" Then
                chkDetailGroup.CheckState = CheckState.Checked
            End If
            cmdEdit.Enabled = nbList > 0
            ' The report can be run only while IsPeriodFieldValid accepts the two date texts.
            cmdReport.Enabled = UpgradeSupport.GUIGUIGlobal_definst.GU.IsPeriodFieldValid(mskDateDeb.Text, mskDateEnd.Text, lblDeb, lblEnd)

        End If

    End Sub
#End Region

#Region "Check detail group"
    ''' <summary>
    ''' Grouping lists and the detail box are usable only while grouping is checked; unchecking also
    ''' clears detail.
    ''' </summary>
    Private Sub chkDetailGroup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDetailGroup.CheckStateChanged
        If bComponentsLoaded Then
            lstGrp1.GEnabled = chkDetailGroup.CheckState = CheckState.Checked
            lstGrp2.GEnabled = chkDetailGroup.CheckState = CheckState.Checked
            lstGrp3.GEnabled = chkDetailGroup.CheckState = CheckState.Checked
            chkDetail.Enabled = chkDetailGroup.CheckState = CheckState.Checked
            If chkDetailGroup.CheckState = CheckState.Unchecked Then
                chkDetail.CheckState = CheckState.Unchecked
            End If
            UpdateContext()
        End If
    End Sub
#End Region

#Region "Affichage du report"
    ''' <summary>
    ''' Validates the period, rebuilds the criteria, generates the report with Make and, on success,
    ''' shows it on screen and stores the period.
    ''' </summary>
    Private Sub DisplayReport()

        Dim MyReport As New GReportClient.GReportPaymentOrderHisto
        Dim StartDate As New GBasic.GBDate
        Dim EndDate As New GBasic.GBDate
        Dim nbGrp As Short
        Dim CGrp1, CGrp2, CGrp3 As GReportClient.GDeclaration.EPaymentHistoGrpCriteria
        Dim CDetail As Boolean
        Dim CDetailGroup As Boolean
        Dim Comments As New GBasic.GBString
        Dim Calendar As GBasic.GBString = Nothing
        Dim bMake As Boolean


        'Refresh
        Me.Refresh()
        ' Commits any pending grid edit before InitCollections reads X.
        List.UpdateData()

        'On controle la date
        StartDate.Value = CDate(mskDateDeb.Text)
        EndDate.Value = CDate(mskDateEnd.Text)

        ' A positive second difference means the start is later than the end; e.g. start 5 Jan and
        ' end 4 Jan show the error and stop before the wait cursor is set.
        If DateDiff(Microsoft.VisualBasic.DateInterval.Second, EndDate.Value, StartDate.Value) > 0 Then
            GUI.GErrorMessage.DisplaySingleMessage(sErrorMessage)
            Exit Sub
        End If

        frmClient.DefInstance.Cursor = Cursors.WaitCursor

        'Mise a jour des dates
        EndDate.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, EndDate.Value)
        ' With the one-day step just before, the end becomes the last second of the chosen day;
        ' e.g. 31 Mar 00:00 becomes 31 Mar 23:59:59, so the whole end day is included.
        EndDate.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, EndDate.Value)

        ' Must run after the date checks and before Make, which receives the rebuilt collections.
        InitCollections()

        ' Initialisation du generateur
        UpgradeSupport.GReportClientGRCGlobal_definst.GRC.Init()

        'Detail
        CDetail = chkDetail.CheckState = CheckState.Checked
        CDetailGroup = chkDetailGroup.CheckState = CheckState.Checked

        ' The lists' bound text is assigned to the grouping enum values passed to GiveGrp, Make
        ' and Edit.
        CGrp1 = lstGrp1.BoundText
        CGrp2 = lstGrp2.BoundText
        CGrp3 = lstGrp3.BoundText

        ' nbGrp is filled by GiveGrp from the three grouping choices and passed on to Make and
        ' Edit.
        GGlobal.UI.GiveGrp(CGrp1, CGrp2, CGrp3, nbGrp)

        ' Calendar stays Nothing when no calendar is chosen, and that Nothing is what Make, Header
        ' and Edit receive.
        If GcmbCalendar.BoundText <> "" Then


            Calendar = New GBasic.GBString
            Calendar.Value = GcmbCalendar.BoundText
        End If


        'Generation
        bMake = MyReport.Make( _
        GGlobal.UI.Company.Code, _
        PaymentTypes, _
        Codes, _
        Names, _
        Surnames, _
        Types, _
        Status, _
        CCS, _
        StartDate, _
        EndDate, _
        Calendar, _
        CGrp1, _
        CGrp2, _
        CGrp3, _
        nbGrp, _
        CDetail, _
        CDetailGroup, _
        frmClient.DefInstance.MyStatusBar)
        ' Header and Edit run only when generation succeeded; otherwise the error is shown after
        ' the cursor is reset.
        If bMake Then

            ' The end date is reset to the typed date so the header and the saved period carry it
            ' without the 23:59:59 extension.
            EndDate.Value = CDate(mskDateEnd.Text)

            'Construction du titre du report
            MyReport.Header(GGlobal.UI.Company, SCompanys, Codes, Names, Surnames, Types, Status, PaymentTypes, CCS, StartDate, EndDate, Calendar)
            'Recuperation du report et de la config.
            'on edit le report
            MyReport.Edit(GUI.GReportViewer.DestinationEnum.EScreen, CGrp1, CGrp2, CGrp3, nbGrp, CDetail, CDetailGroup, Comments, Calendar)

            'sauvegarde de la periode 
            GGlobal.UI.StartDate.Value = StartDate.Value
            ' Stores the period globally so later windows start from it.
            GGlobal.UI.EndDate.Value = EndDate.Value
        End If

        'Efface la barre de status
        frmClient.DefInstance.MyStatusBar.State(GStatusBar.PaneEnum.EPState, "")

        ' The status bar and cursor are reset whether or not generation succeeded.
        frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
        'Tracage messages erreurs si besoin
        If bMake = False Then GUI.GErrorMessage.Display(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.Error, True)

    End Sub
#End Region

#Region "Sauvegarde"
    ''' <summary>
    ''' Writes the model settings and all criteria in one transaction; each step runs only while the
    ''' previous ones succeeded.
    ''' </summary>
    Private Sub SaveData()

        Dim bresult As Boolean = True 'retour de la lecture des criteres
        Dim oCriteria As GReportClient.GCriteria 'vba:Object
        Dim i As Short

        frmClient.DefInstance.Cursor = Cursors.WaitCursor
        ' Rebuilds the collections from X first so the saved criteria match the grid.
        InitCollections()

        'debut du transactionnel
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()

        ' An update starts by deleting every stored criterion, and the current set is then added
        ' again below.
        If Not Create Then
            'dans le cas d'un update on efface tous les criteres
            bresult = Report.DeleteAllCriteria()
        End If

        ' The grouping list values are converted with CShort and stored on Report along with both
        ' check boxes and the calendar code.
        If bresult Then
            'enregistrement des groupes
            Report.CumulType = CShort(lstGrp1.BoundText)
            Report.CumulType2 = CShort(lstGrp2.BoundText)
            Report.CumulType3 = CShort(lstGrp3.BoundText)
            Report.detail.Value = chkDetail.CheckState = CheckState.Checked
            Report.Check.Value = chkDetailGroup.CheckState = CheckState.Checked

            Report.CalendarCode.Value = GcmbCalendar.BoundText

            'ensuite on insere le dictionnaire d'users

            If Create Then
                ' Create decides between adding a new model and updating the current one.
                bresult = Report.AddNew()
            Else
                bresult = Report.Update()
            End If


        End If

        ' The company criterion is added only when a company is selected; an empty selection adds
        ' no company criterion.
        If bresult AndAlso Companys.Value <> "" Then
            ''cration du critere global sur les companys
            oCriteria = New GReportClient.GCriteria
            oCriteria.Egality.Value = True
            oCriteria.Value.Value = Companys.Value
            bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ECompanyCode, oCriteria, GUIGeski.GDeclaration.ECriteriaType.ECString)

        End If

        'Codes
        If bresult Then
            ' Each collection is added item by item from index 1; the first failed AddLinkCriteria
            ' stops the loop and every later block.
            If Not Codes Is Nothing Then
                For i = 1 To Codes.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserCode, Codes.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If


        If bresult Then
            If Not Names Is Nothing Then
                For i = 1 To Names.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserName, Names.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If


        If bresult Then
            If Not Surnames Is Nothing Then
                For i = 1 To Surnames.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EUserSurname, Surnames.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If


        If bresult Then
            If Not Types Is Nothing Then
                For i = 1 To Types.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EOrderTypeCode, Types.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If

        If bresult Then
            If Not Status Is Nothing Then
                For i = 1 To Status.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EOrderStatus, Status.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If

        'PaymentTypes
        If bresult Then
            If Not PaymentTypes Is Nothing Then
                For i = 1 To PaymentTypes.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EPaymentTypeCode, PaymentTypes.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If

        'Groupe Manag
        If bresult Then
            If Not CCS Is Nothing Then
                For i = 1 To CCS.Count
                    bresult = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ECCCode, CCS.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECString)
                    If Not bresult Then Exit For
                Next i
            End If
        End If

        'plus en mode create
        If bresult Then Create = False

        ' EndTransaction receives bresult, and Create is cleared just before only on success, so a
        ' failed save keeps the window in create mode.
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(bresult)

        'maj de la periode en cours
        If IsDate(mskDateDeb.Text) Then GGlobal.UI.StartDate.Value = CDate(mskDateDeb.Text)
        ' The typed period is stored globally only when the text parses as a date, whether or not
        ' the save succeeded.
        If IsDate(mskDateEnd.Text) Then GGlobal.UI.EndDate.Value = CDate(mskDateEnd.Text)
        ' The title is rebuilt from the base caption so the model code is not appended twice.
        Text = GGlobal.MMessage.FindMessage(16, ELabel.ETitle)
        Text = Text & " - " & Report.Code.Value

        frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
#End Region

#Region "Edition"
    ''' <summary>
    ''' Loads the selected row of X into a criterion, opens the criterion dialog and writes the
    ''' result back to the same row.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        Dim Crit As New GUIGeski.GCriteria
        Dim Row As Short

        ' Row comes from the grid selection and indexes X directly, as cmdNew and cmdDelete also
        ' do.
        Row = List.Bookmark

        'Init standard
        Crit.Criteria.Value = X.Value(Row, CCRIT)
        Crit.Value.Value = X.Value(Row, CVALUE)
        ' The stored CEGAL value is turned back into the True/False equality flag that the dialog
        ' expects.
        Crit.Egality.Value = X.Value(Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.CriteriaEgal
        Crit.Name.Value = X.Value(Row, CNAME)

        If UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EPayment), GGlobal.UI.Company, Crit, _
        List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
            ' Even after OK, the row changes only when Crit.Label.Value is True.
            If Crit.Label.Value = True Then
                X.Value(Row, CCRIT) = CLng(Crit.Criteria.Value)
                X.Value(Row, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.CriteriaEgal, GUIGeski.GDeclaration.EEgalCriteria.CriteriaNotEgal))
                X.Value(Row, CVALUE) = Crit.Value.Value
                X.Value(Row, CNAME) = Crit.Name.Value
                List.Refresh()
            End If
        End If
    End Sub

#End Region
End Class
