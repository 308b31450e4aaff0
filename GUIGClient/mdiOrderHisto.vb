' Lets the user build, save and run an order-history report model made of a criteria grid, a
' company, a date range or calendar, and up to three grouping levels. The grid rows live in the
' two-dimensional array X. Load reads a stored model's criteria into fifteen per-kind collections
' through LoadReport, and LoadList then flattens them into X, where rows are added, edited and
' deleted through criteria dialogs. Before a run or a save, InitCollections rebuilds every
' collection from X, so DisplayReport and SaveChange work from what the grid shows, not from what
' was loaded. Create chooses between adding a new model and replacing the criteria of the stored
' one. UpdateContext keeps the date, calendar and button states in step after each change.
Option Strict Off
Option Explicit On

Imports GUIReport = GUIGClient.GUIReport
Imports VB = Microsoft.VisualBasic
''' <summary>
''' An MDI child of frmClient that registers itself in frmClient.MDIs under a numeric key when built
''' and removes itself when closed.
''' </summary>
Friend Class mdiOrderHisto
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Create is True while the model has not yet been stored. Setting Display makes the first
	''' Activated event launch the report once.
	''' </summary>
	Public Create, Display As Boolean
	
	''' <summary>
	''' Code of the stored model that Load looks up when Create is False; cmdCopy also offers it as
	''' the default code.
	''' </summary>
	Public RCode As New GBasic.GBString
	Public RLabel As String
	''' <summary>
	''' The model being edited: FindReport fills it in Load, SaveChange writes its settings and
	''' criteria, and its label can prefix the report title.
	''' </summary>
	Public Report As New GUIReport
	
	''' <summary>
	''' Key under which this form sits in frmClient.MDIs; Closed removes it with the same key.
	''' </summary>
	Private MDIKey As String
    ''' <summary>
    ''' Backing store of the List grid, one row per criterion, with four columns addressed by CCRIT,
    ''' CEGAL, CVALUE and CNAME.
    ''' </summary>
    Private X As New GUI.GXArray

	''' <summary>
	''' Column indexes used for X and for List.Columns. X is dimensioned with column bounds 0 to 3
	''' in both cmdNew and LoadList, so adding a column means changing both Redim calls.
	''' </summary>
	Private Const CCRIT As Short = 0
	Private Const CEGAL As Short = 1
	Private Const CVALUE As Short = 2
	Private Const CNAME As Short = 3
	
	''' <summary>
	''' Number of rows in X, so valid row indexes run from 0 to nbList - 1; cmdNew and cmdDelete
	''' change it together with X.
	''' </summary>
	Private nbList As Short
	''' <summary>
	''' nbrcomp receives the row count of the company query in LoadList; a value of 1 locks the
	''' company list.
	''' </summary>
	Private nbrcomp, nbrUser, nbrPV, nbrCD As Short
	
	
	''' <summary>
	''' Translated texts set by LoadMessage; sErrorMessage is shown when the start date is after the
	''' end date.
	''' </summary>
	Private se1, sErrorMessage As String
	
	''' <summary>
	''' Company code taken from lstExp; when it is empty, SaveChange stores no company criterion.
	''' </summary>
	Private Companys As GBasic.GBString
	
	''' <summary>
	''' One collection per criterion kind, filled from the stored model by LoadReport and rebuilt
	''' from X by InitCollections.
	''' </summary>
	Private Orders As GReportClient.GCollectionGCriteria
	Private Codes As GReportClient.GCollectionGCriteria
	Private Names As GReportClient.GCollectionGCriteria
	Private Surnames As GReportClient.GCollectionGCriteria
	Private Types As GReportClient.GCollectionGCriteria
	Private Status As GReportClient.GCollectionGCriteria
	Private Tickets As GReportClient.GCollectionGCriteria
	Private Units As GReportClient.GCollectionGCriteria
	Private ProductTypes As GReportClient.GCollectionGCriteria
	Private CustomerTypes As GReportClient.GCollectionGCriteria
	Private Validities As GReportClient.GCollectionGCriteria
	Private PGs As GReportClient.GCollectionGCriteria
	Private CCS As GReportClient.GCollectionGCriteria
    Private PartiallyProduced As GReportClient.GCollectionGCriteria
    Private OrderType As GReportClient.GCollectionGCriteria

    ''' <summary>
    ''' Criterion kinds offered in the grid, filled by LoadLimitations and handed to
    ''' InitLimitationsList.
    ''' </summary>
    Private Limits As New GBasic.GCollectionInteger

	''' <summary>
	''' Text forms kept beside each collection and built by FillColCrit and CheckColCrit; SCompanys
	''' also receives the lstExp text and goes to R.Header.
	''' </summary>
	Private SCompanys As String
	
	Private SOrders As String
	Private SCodes As String
	Private SNames As String
	Private SSurnames As String
	Private STypes As String
	Private SStatus As String
	Private STickets As String
	Private SUnits As String
	Private SProductTypes As String
	Private SCustomerTypes As String
	Private SValidities As String
	Private SPGs As String
	Private SCCS As String
    Private SPartiallyProduced As String
    Private SOrderType As String


	''' <summary>
	''' Stays False until Load begins, so handlers raised while the designer sets up controls do not
	''' touch controls or state that are not ready.
	''' </summary>
	Private bComponentsLoaded As Boolean
	
	''' <summary>
	''' Indexes into message group 14 for FindMessage. Their values are implicit, so ETitle is 0 and
	''' EColName is 20; inserting a member shifts every message after it.
	''' </summary>
	Private Enum ELabel
		ETitle
		ELClose
		EColCrit
		EColvalue
		EcmdNew
		EcmdSup
		Elblexp
		ETab1
		ETab2
		EcmdReport
		EFraDates
		EDateDeb
		EDateFin
		E1
		ErrorMessage
		EcmdSave
        EchkDetail
		ElblCalendar
        EchkDetailGroup
		EcmdCopy
		EColName
	End Enum

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The parent is set before Form_Initialize adds the form to frmClient.MDIs.
		MdiParent = frmClient.DefInstance
		Form_Initialize()
	End Sub
	
	''' <summary>
	''' Group detail governs the three grouping lists and chkDetail: they are enabled only while it
	''' is checked, and unchecking it also clears chkDetail, so detail is never kept without
	''' grouping.
	''' </summary>
	Private Sub chkDetailGroup_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkDetailGroup.CheckStateChanged
		If bComponentsLoaded Then
			lstGrp1.GEnabled = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
			lstGrp2.GEnabled = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
            lstGrp3.GEnabled = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
			chkDetail.Enabled = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
			If (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
				chkDetail.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			' With no calendar chosen, UpdateContext forces chkDetailGroup back to Checked, which
			' raises this handler again with Checked and re-enables the lists.
			UpdateContext()
		End If	
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	Private Sub cmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopy.Click
		'Enregistrement sous
		
		Dim rDlg As New frmNewModel
		
		rDlg.Report = Report
		rDlg.RType = GDeclaration.EReportType.ERTOrderHisto
		' The dialog starts from the current code and label so the copy can be renamed.
		rDlg.RDefaultCode = RCode.Value
		rDlg.RDefaultLabel = RLabel
		rDlg.ShowDialog()
		
		' When rDlg.Cancelled is False the settings are stored as a new model. Create is set so
		' SaveChange adds rather than updates.
		If Not rDlg.Cancelled Then
			Create = True
			SaveChange()
		End If
		
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim i As Short

        On Error GoTo CmdDelete_Click_Error

        ' The row to delete is the grid's current bookmark. Any runtime error jumps to
        ' CmdDelete_Click_Error, which also skips UpdateContext.
        i = CShort(List.Bookmark)
		If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.ETMBDelete) = VB.MsgBoxResult.Yes Then
			' The count drops first. Pending grid edits are committed into X only if rows remain
			' after the delete.
			nbList = nbList - 1
			If nbList <> 0 Then
				List.UpdateData()
			End If
			' Removes the bookmarked row i from X.
			X.Delete(1, i)
			If nbList > 0 Then
				' Selection moves to the row above. For example, deleting row 2 of 4 leaves the
				' bookmark on row 1, and deleting row 0 keeps it on row 0.
				If i > 0 Then
					List.Bookmark = i - 1
				Else
					List.Bookmark = 0
				End If
			End If
			List.Refresh()
			If nbList = 0 Then
				cmdDelete.Enabled = False
			End If
		End If
		
		UpdateContext()
CmdDelete_Click_Error: 
	End Sub
	
	''' <summary>
	''' A new criterion starts as an order-status, equal-type row with empty value and name. Nothing
	''' changes unless the dialog returns OK, and then the row is appended last.
	''' </summary>
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		'Nouvelle restriction
		
		Dim Crit As GUIGeski.GCriteria
		
		Crit = New GUIGeski.GCriteria
		Crit.Criteria.Value = GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus
		Crit.Egality.Value = True
		Crit.Value.Value = ""
		Crit.Name.Value = ""
        If GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EGeski), UI.Company, Crit, List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
            nbList = nbList + 1
            ' The first row dimensions X to one row of four columns. Otherwise pending grid edits
            ' are committed and a row is inserted at nbList - 1: with 3 rows, nbList becomes 4 and
            ' the insert goes at index 3.
            If nbList <> 1 Then
                List.UpdateData()
                X.Insert(1, nbList - 1)
            Else
                X.Redim(0, nbList - 1, 0, 3)
            End If
            ' The kind and the equality are stored as Long. CEGAL holds ECEgal or ECDiff, which
            ' List_FetchRowStyle reads to choose the row colour.
            X.Value(nbList - 1, CCRIT) = CLng(Crit.Criteria.Value)
            X.Value(nbList - 1, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.ECEgal, GUIGeski.GDeclaration.EEgalCriteria.ECDiff))
            X.Value(nbList - 1, CVALUE) = Crit.Value.Value
            X.Value(nbList - 1, CNAME) = Crit.Name.Value
            List.Bookmark = nbList - 1
            List.Refresh()
            cmdDelete.Enabled = True
            UpdateContext()
        End If
	End Sub
	
	''' <summary>
	''' Fills both date boxes from the period dialog unless it was cancelled. The text changes raise
	''' the date Change handlers, which re-run UpdateContext.
	''' </summary>
	Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
        Dim StartDate As New GBasic.GBDate
        Dim EndDate As New GBasic.GBDate
        Dim bAnnuler As New GBasic.GBBoolean

        GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(StartDate, EndDate, bAnnuler)

        If Not bAnnuler.Value Then
            mskDateDeb.Text = StartDate.DateFormatString
            mskDateEnd.Text = EndDate.DateFormatString
        End If
	End Sub
	
	Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
		DisplayReport()
	End Sub
	
	''' <summary>
	''' Commits the grid, checks the dates, rebuilds the collections from X, builds the report with
	''' R.Make, and only on success writes the header and shows it on screen.
	''' </summary>
	Private Sub DisplayReport()
        Dim R As New GReportClient.GReportOrderHisto
        Dim Grp1, Grp2 As GUIGeski.GDeclaration.EReportCriteria
        Dim Grp3 As GUIGeski.GDeclaration.EReportCriteria
        Dim DateDeb, DateFin As New GBasic.GBDate
        Dim nbGrp As Short
        Dim PartialReportTitle As New GBasic.GBString
        Dim CalendarCode As GBasic.GBString = Nothing
        Dim bDetail, bDetailGroup As Boolean
        Dim bOk As Boolean

		Me.Refresh()
		
		' Commits any cell edit still open in List into X before the dates and criteria are read.
		List.UpdateData()
		
		' CDate raises on text that is not a date. UpdateContext enables cmdReport according to
		' IsPeriodFieldValid for these two texts.
		DateDeb.Value = CDate(mskDateDeb.Text)
		DateFin.Value = CDate(mskDateEnd.Text)
		
		' A start later than the end, even by one second, shows sErrorMessage and stops. Equal dates pass
		' and give a one-day report.
		If DateDiff(Microsoft.VisualBasic.DateInterval.Second, DateFin.Value, DateDeb.Value) > 0 Then
			GUI.GErrorMessage.DisplaySingleMessage(sErrorMessage)
			Exit Sub
		End If
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
        ' Moves the end to the last second of its day so the whole end day is included: an end of
        ' 31/03 becomes 01/04 00:00:00 and then 31/03 23:59:59.
        DateFin.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, DateFin.Value)
        DateFin.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, DateFin.Value)

		' Rebuilds the per-kind collections from the current grid rows and the company list.
		InitCollections()
		
		' When GRC.Init fails, nothing else runs except the cursor reset.
		If GReportClientGRCGlobal_definst.GRC.Init() Then
			' nbGrp starts at 0 and is only given a value by UI.GiveGrp.
			Grp1 = CShort(lstGrp1.BoundText)
			Grp2 = CShort(lstGrp2.BoundText)
            Grp3 = CShort(lstGrp3.BoundText)

			UI.GiveGrp(Grp1, Grp2, Grp3, nbGrp)
            bDetailGroup = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
            bDetail = chkDetail.CheckState = System.Windows.Forms.CheckState.Checked
            ' With no calendar chosen, CalendarCode stays Nothing, and Make, Header and Edit
            ' receive Nothing.
            If Not GcmbCalendar.BoundText = "" Then
                CalendarCode = New GBasic.GBString
                CalendarCode.Value = GcmbCalendar.BoundText
            End If
            bOk = R.Make(UI.Company.Code, Orders, Codes, Names, Surnames, Types, Status, Tickets, Units, ProductTypes, CustomerTypes, Validities, PGs, CCS, PartiallyProduced, OrderType, DateDeb, DateFin, CalendarCode, Grp1, Grp2, Grp3, nbGrp, bDetail, bDetailGroup, frmClient.DefInstance.MyStatusBar)
            If bOk Then
                'Edition de l'entete
                DateFin.Value = CDate(mskDateEnd.Text)

                R.Header(UI.Company, SCompanys, Orders, Codes, Names, Surnames, Types, Status, Tickets, Units, ProductTypes, CustomerTypes, Validities, PGs, CCS, PartiallyProduced, OrderType, DateDeb, DateFin, CalendarCode)

                ' The model's label and code form the title prefix only for a model that has a
                ' label and when UI.ReportNameFromModel is set; otherwise PartialReportTitle is
                ' passed as created.
                If (Report.Label.Value <> "") And UI.ReportNameFromModel Then
                    PartialReportTitle.Value = Report.Label.Value & " (" & Report.Code.Value & ")"
                End If

                R.Edit(GUI.GReportViewer.DestinationEnum.Screen, Grp1, Grp2, Grp3, nbGrp, bDetail, bDetailGroup, PartialReportTitle, CalendarCode)
                ' After a successful run these dates become the session defaults that Load copies
                ' into the date boxes of the next form.
                UI.StartDate.Value = DateDeb.Value
                UI.EndDate.Value = DateFin.Value
            End If

            ' The status bar is reset whether or not Make succeeded, and the cursor on every
            ' path. The error is shown only on failure.
            frmClient.DefInstance.MyStatusBar.State(GUI.GStatusBar.PaneEnum.EPState, "")
            If Not bOk Then
                GUI.GErrorMessage.Display(GBasicGBGlobal_definst.GB.Error, True, "", "", Nothing)
            End If
		End If
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Dim R As frmNewModel
		
		' A model not yet stored needs a code and label first. Closing the dialog with Cancelled set
		' leaves nothing saved.
		If Create Then
			R = New frmNewModel
			
			R.Report = Report
			R.RType = GDeclaration.EReportType.ERTOrderHisto
			R.ShowDialog()
			
			If R.Cancelled Then
				Exit Sub
			End If
		End If
		SaveChange()
	End Sub
	
	''' <summary>
	''' Writes the model and all its criteria inside one transaction. Ok chains every step so the
	''' first failure skips all later writes, and EndTransaction receives the final result.
	''' </summary>
	Private Sub SaveChange()
		Dim Crit As GReportClient.GCriteria

        Dim i As Short
		Dim Ok As Boolean = True
		
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor
		InitCollections()
		
		GGCLientGGCGlobal_definst.GGC.BeginTransaction()
		
		' For a stored model, all saved criteria are removed first and then re-added from the
		' collections, so the saved criteria match the grid and repeated saves add no duplicates.
		If Not Create Then
			Ok = Report.DeleteAllCriteria()
		End If
		
		If Ok Then
			' Grouping codes, detail flags and calendar are set on Report before AddNew or Update
			' writes it.
			Report.CumulType = CShort(lstGrp1.BoundText)
			Report.CumulType2 = CShort(lstGrp2.BoundText)
            Report.CumulType3 = CShort(lstGrp3.BoundText)
			Report.detail.Value = chkDetail.CheckState = System.Windows.Forms.CheckState.Checked
			Report.Check.Value = chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
			Report.CalendarCode.Value = GcmbCalendar.BoundText
			If Create Then
				Ok = Report.AddNew()
			Else 
				Ok = Report.Update()
			End If
			If Ok Then
				' The company criterion is stored only when a company is selected; its value is
				' the lstExp code captured by InitCollections.
				If Companys.Value <> "" Then
					Crit = New GReportClient.GCriteria
					Crit.Egality.Value = True
					Crit.Value.Value = Companys.Value
					Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCompanyCode, Crit)
				End If
			End If
			If Ok Then
				' Each kind is stored the same way: items are read from index 1 to Count, and the
				' loop leaves at the first failed link, which makes every later block skip.
				If Not Orders Is Nothing Then
                    For i = 1 To CShort(Orders.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode, Orders.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Codes Is Nothing Then
                    For i = 1 To CShort(Codes.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerCode, Codes.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Names Is Nothing Then
                    For i = 1 To CShort(Names.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerName, Names.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Surnames Is Nothing Then
                    For i = 1 To CShort(Surnames.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerSurname, Surnames.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Types Is Nothing Then
                    For i = 1 To CShort(Types.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderType, Types.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Status Is Nothing Then
                    For i = 1 To CShort(Status.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus, Status.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
            If Ok Then
                If Not OrderType Is Nothing Then
                    For i = 1 To CShort(OrderType.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCIsOrder, OrderType.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
                End If
			End If
			If Ok Then
				If Not Tickets Is Nothing Then
                    For i = 1 To CShort(Tickets.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCProductCode, Tickets.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Units Is Nothing Then
                    For i = 1 To CShort(Units.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCollection, Units.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not ProductTypes Is Nothing Then
                    For i = 1 To CShort(ProductTypes.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCTypeCode, ProductTypes.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not CustomerTypes Is Nothing Then
                    For i = 1 To CShort(CustomerTypes.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerTypeCode, CustomerTypes.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not Validities Is Nothing Then
                    For i = 1 To CShort(Validities.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCValidity, Validities.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
			If Ok Then
				If Not PGs Is Nothing Then
                    For i = 1 To CShort(PGs.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCGroupCode, PGs.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next
				End If
			End If
			If Ok Then
				If Not CCS Is Nothing Then
                    For i = 1 To CShort(CCS.Count)
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCostCenter, CCS.Item(i))
                        If Not Ok Then
                            Exit For
                        End If
                    Next i
				End If
			End If
		End If
        ' This block sits outside the outer If Ok but tests Ok itself, so it is still skipped once
        ' any earlier step has failed.
        If Ok Then
            If Not PartiallyProduced Is Nothing Then
                For i = 1 To CShort(PartiallyProduced.Count)
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderPartiallyProduced, PartiallyProduced.Item(i))
                    If Not Ok Then
                        Exit For
                    End If
                Next i
            End If
        End If
		
		
		' Ok decides the outcome of the whole transaction.
		GGCLientGGCGlobal_definst.GGC.EndTransaction(Ok)
		
		' Each save also makes the typed dates, when they are dates, the session defaults for the
		' next screen.
		If IsDate(mskDateDeb.Text) Then UI.StartDate.Value = CDate(mskDateDeb.Text)
		If IsDate(mskDateEnd.Text) Then UI.EndDate.Value = CDate(mskDateEnd.Text)

        ' After the first successful save the form edits the stored model, so later saves call
        ' Update, not AddNew.
        If Ok Then Create = False
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' Focuses the start date each time the form becomes active. The Static local is created only
	''' on the first pass where Display is True for this instance, and Display is then cleared, so
	''' the launch of cmdReport.PerformClick is set up once at most.
	''' </summary>
	Private Sub mdiOrderHisto_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		mskDateDeb.Focus()
		If Display Then
			Static ReportLaunch As New GUI.GLaunch(AddressOf cmdReport.PerformClick)
			Display = False
		End If
	End Sub
	
	Private Sub Form_Initialize()
		' Str puts a leading space before a positive number and Trim removes it. A counter of 5
		' gives key "5", and the increment means the next form gets "6".
		MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))
		frmClient.MDIs.Add(Me, MDIKey, Nothing, Nothing)
		
		frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1
	End Sub
	
	''' <summary>
	''' bComponentsLoaded is set first so handlers raised while controls are filled run
	''' UpdateContext. Limits must be filled before InitLimitationsList, and Report must be found
	''' before LoadList reads its criteria.
	''' </summary>
	Private Sub mdiOrderHisto_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		bComponentsLoaded = True
		
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor

        mskDateDeb.Text = UI.StartDate.DateFormatString
        mskDateEnd.Text = UI.EndDate.DateFormatString
		LoadGcmbCalendar()
		LoadMessage()
		
		LoadGRPList()
		
		LoadLimitations()
        GUIGeskiGUIGlobal_definst.GUG.InitLimitationsList(List, CCRIT, CEGAL, Limits)
		If Not Create Then
            ' Fills Report from the code in RCode for the current company, so its settings can be
            ' copied into the controls.
            MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTOrderHisto, RCode, Report)

			GcmbCalendar.BoundText = Report.CalendarCode.Value
            chkDetail.CheckState = If(Report.detail.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            chkDetailGroup.CheckState = If(Report.Check.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)

			' The stored grouping codes replace the order-code defaults that LoadGRPList set.
			lstGrp1.BoundText = CStr(Report.CumulType)
            lstGrp2.BoundText = CStr(Report.CumulType2)
            lstGrp3.BoundText = CStr(Report.CumulType3)
			
			Me.Text = Me.Text & " - " & Report.Code.Value
		Else
            ' A new model starts without detail.
            chkDetail.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		' LoadList fills X and the grid, and UpdateContext then sets the enabled states from the
		' loaded values.
		LoadList()
		
		UpdateContext()
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	''' <summary>
	''' The fifteen criterion kinds the grid offers, the same kinds that have a collection in
	''' InitCollections, LoadReport and SaveChange.
	''' </summary>
	Private Sub LoadLimitations()
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerName)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerSurname)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCOrderType)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCProductCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCollection)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCTypeCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerTypeCode)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCValidity)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCGroupCode)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCCostCenter)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCOrderPartiallyProduced)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCIsOrder)
	End Sub
	
	''' <summary>
	''' Replaces every collection and string, then passes each grid row to FillColCrit once for each
	''' of the fifteen kinds along with that kind's collection and string. CheckColCrit then runs on
	''' each pair.
	''' </summary>
	Private Sub InitCollections()
		
		Companys.Value = ""
		
		Orders = New GReportClient.GCollectionGCriteria
		Codes = New GReportClient.GCollectionGCriteria
		Names = New GReportClient.GCollectionGCriteria
		Surnames = New GReportClient.GCollectionGCriteria
		Types = New GReportClient.GCollectionGCriteria
		Tickets = New GReportClient.GCollectionGCriteria
		Units = New GReportClient.GCollectionGCriteria
		ProductTypes = New GReportClient.GCollectionGCriteria
		CustomerTypes = New GReportClient.GCollectionGCriteria
		Validities = New GReportClient.GCollectionGCriteria
		PGs = New GReportClient.GCollectionGCriteria
		CCS = New GReportClient.GCollectionGCriteria
		Status = New GReportClient.GCollectionGCriteria
        PartiallyProduced = New GReportClient.GCollectionGCriteria
        OrderType = New GReportClient.GCollectionGCriteria
		
		SCompanys = ""
		
		SOrders = ""
		SCodes = ""
		SNames = ""
		SSurnames = ""
		STypes = ""
		STickets = ""
		SUnits = ""
		SProductTypes = ""
		SCustomerTypes = ""
		SValidities = ""
		SPGs = ""
		SCCS = ""
        SStatus = ""
        SPartiallyProduced = String.Empty
        SOrderType = String.Empty

        List.UpdateData()

		Dim i As Short
		
		' Rows whose value trims to empty or to a lone "*" add no criterion; for example, " * "
		' trims to "*" and is skipped.
		For i = 0 To nbList - 1
			If Trim(CStr(X.Value(i, CVALUE))) = "" Or Trim(CStr(X.Value(i, CVALUE))) = "*" Then
				'RAS
			Else 
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode, Orders, SOrders)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCustomerCode, Codes, SCodes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCustomerName, Names, SNames)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCustomerSurname, Surnames, SSurnames)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCOrderType, Types, STypes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCProductCode, Tickets, STickets)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCollection, Units, SUnits)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCTypeCode, ProductTypes, SProductTypes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCustomerTypeCode, CustomerTypes, SCustomerTypes)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCValidity, Validities, SValidities)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCGroupCode, PGs, SPGs)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCCostCenter, CCS, SCCS)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus, Status, SStatus)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCOrderPartiallyProduced, PartiallyProduced, SPartiallyProduced)
                GGlobal.FillColCrit(X.Value(i, CCRIT), X.Value(i, CEGAL), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCIsOrder, OrderType, SOrderType)
            End If
        Next i
		
		' The company text and code are read from lstExp after the grid rows are processed.
		SCompanys = SCompanys & lstExp.defText
		
		Companys.Value = lstExp.BoundText

        GGlobal.CheckColCrit(Orders, SOrders)
        GGlobal.CheckColCrit(Codes, SCodes)
        GGlobal.CheckColCrit(Names, SNames)
        GGlobal.CheckColCrit(Surnames, SSurnames)
        GGlobal.CheckColCrit(Types, STypes)
        GGlobal.CheckColCrit(Tickets, STickets)
        GGlobal.CheckColCrit(Units, SUnits)
        GGlobal.CheckColCrit(ProductTypes, SProductTypes)
        GGlobal.CheckColCrit(CustomerTypes, SCustomerTypes)
        GGlobal.CheckColCrit(Validities, SValidities)
        GGlobal.CheckColCrit(PGs, SPGs)
        GGlobal.CheckColCrit(CCS, SCCS)
        GGlobal.CheckColCrit(Status, SStatus)
        GGlobal.CheckColCrit(PartiallyProduced, SPartiallyProduced)
        GGlobal.CheckColCrit(OrderType, SOrderType)
	End Sub
	
	''' <summary>
	''' Captions come from message group 14 indexed by ELabel, while cmdEdit's caption comes from
	''' the global translator. The CEGAL column gets no caption here.
	''' </summary>
	Private Sub LoadMessage()
		Me.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ETitle)
		cmdClose.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ELClose)
		lblexp.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.Elblexp)
		SSTab1.TabPages(0).Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ETab1)
		SSTab1.TabPages(1).Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ETab2)
		cmdReport.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EcmdReport)
		cmdSave.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EcmdSave)
		cmdCopy.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EcmdCopy)
		fraDate.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EFraDates)
		lblDeb.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EDateDeb)
		lblEnd.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EDateFin)
		se1 = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.E1)
		sErrorMessage = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ErrorMessage)

		List.Columns(CCRIT).Caption = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EColCrit)
		List.Columns(CVALUE).Caption = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EColvalue)
		List.Columns(CNAME).Caption = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EColName)
		
		chkDetail.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EchkDetail)
		
		cmdNew.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EcmdNew)
		cmdDelete.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EcmdSup)
		cmdEdit.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EcmdModify)

		lblCalendar.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.ElblCalendar)
		chkDetailGroup.Text = GGlobal.MMessage.FindMessage(14, mdiOrderHisto.ELabel.EchkDetailGroup)
	End Sub
	
	''' <summary>
	''' The calendar combo lists the current company's calendars of the calendar period type. It
	''' binds to the trimmed code and shows the code followed by the label. VBtoSQLEgal supplies the
	''' comparison after CompanyCode.
	''' </summary>
	Private Sub LoadGcmbCalendar()
        Dim SQL As String
		
		SQL = "SELECT LTRIM(RTRIM(Code)) AS SCode, "
		SQL = SQL & "LTRIM(RTRIM(Code)) + ' ' + LTRIM(RTRIM(Label)) AS SLabel"
		SQL = SQL & " FROM Calendar"
		SQL = SQL & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
		SQL = SQL & " AND Type=" & GBasic.EPeriodType.EPTCalendar
		
		GcmbCalendar.DSN = GDataGDGlobal_definst.GD.DSN
		GcmbCalendar.SQL = SQL
		GcmbCalendar.BoundColumn = "SCode"
		GcmbCalendar.ListField = "SLabel"
	End Sub
	
	''' <summary>
	''' A chosen calendar disables the manual dates and the period button and enables group detail.
	''' With no calendar, group detail is forced to Checked and cannot be changed. Edit needs at
	''' least one row, and Report follows IsPeriodFieldValid.
	''' </summary>
	Private Sub UpdateContext()
		
		If bComponentsLoaded Then
			mskDateDeb.GEnabled = GcmbCalendar.BoundText = ""
			mskDateEnd.GEnabled = GcmbCalendar.BoundText = ""
			cmdPeriod.Enabled = GcmbCalendar.BoundText = ""
			chkDetailGroup.Enabled = GcmbCalendar.BoundText <> ""
			If GcmbCalendar.BoundText = "" Then
                chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
			End If

			cmdEdit.Enabled = (nbList > 0)
            cmdReport.Enabled = GUIGUIGlobal_definst.GU.IsPeriodFieldValid(mskDateDeb.Text, mskDateEnd.Text, lblDeb, lblEnd)
		End If

	End Sub
	
	Private Sub mdiOrderHisto_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

		' The four list connections are closed under Resume Next so that an error in one does not
		' stop the others or the close.
		On Error Resume Next
		
		lstGrp1.GConnectClose()
		lstGrp2.GConnectClose()
		lstGrp3.GConnectClose()
		lstExp.GConnectClose()
		
		' Normal error handling returns before the form leaves frmClient.MDIs, and the calendar
		' combo is closed after that.
		On Error GoTo 0
		
		frmClient.MDIs.Remove(MDIKey)
		
		GcmbCalendar.GConnectClose()
	End Sub
	
	Private Sub GcmbCalendar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcmbCalendar.Change
		UpdateContext()
	End Sub

    ''' <summary>
    ''' Equal-type rows are drawn blue and excluding rows red. An empty X has no row to read, so
    ''' styling is skipped.
    ''' </summary>
    Private Sub List_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles List.FetchRowStyle
        'On distingue les clients exclus
        If X.NumberOfRows = 0 Then Exit Sub
        If X.Value(e.Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.ECEgal Then
            e.CellStyle.ForeColor = System.Drawing.Color.Blue
        Else
            e.CellStyle.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
	
	Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.DoubleClick
		' Double-click edits only when cmdEdit is enabled, which UpdateContext ties to there being
		' at least one row.
		If cmdEdit.Enabled Then cmdEdit_Click(Me, System.EventArgs.Empty)
	End Sub
    Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
        UpdateContext()
    End Sub

    Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
        UpdateContext()
    End Sub

    ''' <summary>
    ''' All three grouping lists read the same domain table in the current language and default to
    ''' order-code grouping; Load replaces these defaults for a stored model.
    ''' </summary>
    Private Sub LoadGRPList()
        lstGrp1.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp1.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp1.Domain = GData.EGTable.EGTGrp4
        lstGrp1.BoundText = GReportClient.GDeclaration.EJounalGrpCriteria.EJGCOrderCode

        lstGrp2.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp2.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp2.Domain = GData.EGTable.EGTGrp4

        lstGrp2.BoundText = GReportClient.GDeclaration.EJounalGrpCriteria.EJGCOrderCode

        lstGrp3.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp3.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp3.Domain = GData.EGTable.EGTGrp4

        lstGrp3.BoundText = GReportClient.GDeclaration.EJounalGrpCriteria.EJGCOrderCode

    End Sub
    ''' <summary>
    ''' Starts from empty collections that LoadReport fills for a stored model, then flattens them
    ''' into X, sets up the company list and binds the grid.
    ''' </summary>
    Private Sub LoadList()
        Dim rsGrp As GBasic.GMDBResultSet = Nothing
        Dim Cr As New GBasic.GBString

        Companys = New GBasic.GBString

        Companys.Value = ""

        Orders = New GReportClient.GCollectionGCriteria
        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        Tickets = New GReportClient.GCollectionGCriteria
        Units = New GReportClient.GCollectionGCriteria
        ProductTypes = New GReportClient.GCollectionGCriteria
        CustomerTypes = New GReportClient.GCollectionGCriteria
        Validities = New GReportClient.GCollectionGCriteria
        PGs = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria
        Status = New GReportClient.GCollectionGCriteria
        PartiallyProduced = New GReportClient.GCollectionGCriteria
        OrderType = New GReportClient.GCollectionGCriteria

        If Not Create Then
            LoadReport()
        End If

        Dim SQL As String

        SQL = " SELECT LTRIM(RTRIM(Code)) AS CCode,Name"
        SQL = SQL & " FROM Company "
        SQL = SQL & " ORDER BY Code,Name"

        lstExp.DSN = GDataGDGlobal_definst.GD.DSN
        lstExp.SQL = SQL

        lstExp.BoundColumn = "CCode"
        lstExp.ListField = "Name"

        Dim i As Integer
        ' The company query runs here only to count rows; with exactly one company the selection
        ' is locked. rsGrp is closed at the end.
        GDataGDGlobal_definst.GD.ExecuteQueryWithResult(SQL, rsGrp, i)
        nbrcomp = CShort(i)

        If nbrcomp = 1 Then
            lstExp.GEnabled = False
        End If

        ' A new model preselects the session company. A stored model uses its saved company
        ' criterion, which stays empty when it has none.
        If Create Then
            lstExp.BoundText = UI.Company.Code.Value
        Else
            lstExp.BoundText = Companys.Value
        End If
        ' The total count sizes X. For example, 2 order codes and 1 status give 3 rows, indexed 0
        ' to 2.
        nbList = CShort(Orders.Count + Codes.Count + Names.Count + Surnames.Count + Types.Count + Tickets.Count + Units.Count + ProductTypes.Count + CustomerTypes.Count + Validities.Count + PGs.Count + CCS.Count + Status.Count + PartiallyProduced.Count + OrderType.Count)

        X.Redim(0, nbList - 1, 0, 3)

        ' nbList is reset to 0 and handed to each LoadCriteria call as the running row position.
        ' This call order decides the order in which the kinds appear in the grid.
        nbList = 0
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode, Orders)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCustomerCode, Codes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCustomerName, Names)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCustomerSurname, Surnames)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCOrderType, Types)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus, Status)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCProductCode, Tickets)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCollection, Units)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCTypeCode, ProductTypes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCustomerTypeCode, CustomerTypes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCValidity, Validities)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCGroupCode, PGs)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCCostCenter, CCS)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCOrderPartiallyProduced, PartiallyProduced)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCIsOrder, OrderType)

        ' Delete is enabled from the count left after all kinds are loaded.
        cmdDelete.Enabled = (nbList > 0)

        ' X is bound to the grid only after it is fully filled.
        X.BindToGrid(List)
        If Not rsGrp Is Nothing Then
            rsGrp.Close()
        End If

    End Sub
	
	''' <summary>
	''' The company criterion is read into a temporary collection and only its first item's value is
	''' kept. Each kind then fills its own collection. The first failed load skips all later kinds
	''' and leaves their collections empty, with no message shown.
	''' </summary>
	Private Sub LoadReport()
		Dim Crit As GReportClient.GCollectionGCriteria
		Dim Ok As Boolean = True
		
		If Ok Then
			Crit = New GReportClient.GCollectionGCriteria
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCompanyCode, Crit)
			If Ok And Crit.Count > 0 Then
				Companys.Value = Crit.Item(1).Value.Value
			End If
		End If
		
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode, Orders)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerCode, Codes)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerName, Names)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerSurname, Surnames)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderType, Types)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCProductCode, Tickets)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCollection, Units)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCTypeCode, ProductTypes)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCustomerTypeCode, CustomerTypes)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCValidity, Validities)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCGroupCode, PGs)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCCostCenter, CCS)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderStatus, Status)
		End If
		If Ok Then
			Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCOrderPartiallyProduced, PartiallyProduced)
		End If
        If Ok Then
            Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCIsOrder, OrderType)
        End If
	End Sub
	
	Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
		Dim Crit As GUIGeski.GCriteria
		Dim i As Short
		
		' The row to edit is the grid's current bookmark.
		i = CShort(List.Bookmark)


            Crit = New GUIGeski.GCriteria
            ' The stored Long kind is passed to the dialog as text, and the equality is turned
            ' back into a Boolean by comparing it with ECEgal.
            Crit.Criteria.Value = CStr(X.Value(i, CCRIT))
            Crit.Value.Value = CStr(X.Value(i, CVALUE))
            Crit.Egality.Value = X.Value(i, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.ECEgal
            Crit.Name.Value = CStr(X.Value(i, CNAME))
            If GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.EGeski), UI.Company, Crit, List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
                ' Rows are changed only when the dialog returns OK and Crit.Label.Value is True.
                If Crit.Label.Value Then
                    X.Value(i, CCRIT) = CLng(Crit.Criteria.Value)
                    X.Value(i, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.ECEgal, GUIGeski.GDeclaration.EEgalCriteria.ECDiff))
                    X.Value(i, CVALUE) = Crit.Value.Value
                    X.Value(i, CNAME) = Crit.Name.Value
                    List.Refresh()
                End If
            End If
        End Sub
End Class
