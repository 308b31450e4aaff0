' Edits a sales-history report model and runs that report from an MDI child form. The grid List is
' bound to the four-column array X, with one row per criterion, and nbList tracks how many rows
' are in use; cmdNew, cmdEdit and cmdDelete change both. On load, a saved model is found by RCode,
' LoadReport reads its criteria into one collection per criterion type, and LoadList flattens
' those collections into X. Before a save or a report, InitCollections rebuilds the collections
' from X. SaveChange then writes them as link criteria inside one transaction, and DisplayReport
' passes them to GReportSaleHisto with the period, calendar and three grouping levels.
Option Strict Off
Option Explicit On
Friend Class mdiSaleHisto
	Inherits System.Windows.Forms.Form
    '-> Windows Form Designer support
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The form makes frmClient.DefInstance its MDI parent and then runs Form_Initialize, so it is
    ''' registered in frmClient.MDIs before its Load event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MDIParent = frmClient.DefInstance
		Form_Initialize()
	End Sub
#End Region 
    '# End of Windows Form Designer support

    Public Create As Boolean
    ''' <summary>
    ''' When this is True at activation, a launch targeting cmdReport.PerformClick is set up. The
    ''' flag is then cleared so later activations do not set it up again.
    ''' </summary>
    Public Display As Boolean
    Public Graphic As Boolean
    ''' <summary>
    ''' Code of the saved model. Load passes it to FindReport when Create is False, and cmdCopy
    ''' offers it to the model dialog as the default code.
    ''' </summary>
    Public RCode As New GBasic.GBString
    Public RLabel As String
    ''' <summary>
    ''' The model being edited. SaveChange adds or updates it depending on Create, and DisplayReport
    ''' builds the report name from its label and code.
    ''' </summary>
    Public Report As New GUIReport
    ''' <summary>
    ''' Key under which this form sits in frmClient.MDIs. Form_Initialize sets it, and the Closed
    ''' handler removes the entry with it.
    ''' </summary>
    Private MDIKey As String
    ''' <summary>
    ''' Holds the criterion rows shown in List, indexed by the CCRIT, CEGAL, CVALUE and CNAME
    ''' columns.
    ''' </summary>
    Private X As New GUI.GXArray

	''' <summary>
	''' The values are message numbers in group 7 that LoadMessage reads, so renumbering a member
	''' changes which text a control receives.
	''' </summary>
	Private Enum ELabel
		ETitle = 0
		ELClose = 1
		EColCrit = 2
		EColvalue = 3
		EcmdNew = 4
		EcmdSup = 5
		Elblexp = 6
		EColName = 7
		''' <summary>
		''' Members after ETab1 count up from 10, so ETab2 is 11 and EcmdCopy ends at 22. Inserting
		''' a member inside this run shifts every later number.
		''' </summary>
		ETab1 = 10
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
    End Enum

    ''' <summary>
    ''' Column indexes into X and into the grid bound to it.
    ''' </summary>
    Private Const CCRIT As Short = 0
    Private Const CEGAL As Short = 1
    Private Const CVALUE As Short = 2
    Private Const CNAME As Short = 3

    ''' <summary>
    ''' Number of criterion rows in X. At zero, X holds no usable rows and both cmdDelete and
    ''' cmdEdit are disabled.
    ''' </summary>
    Private nbList As Short
    Private nbrcomp As Short
    Private nbrUser As Short
    Private nbrPV As Short
    Private nbrCD As Short

    Private se1 As String
    Private sErrorMessage As String
    ''' <summary>
    ''' Company code criterion. LoadList creates it, LoadReport fills it from the saved model, and
    ''' InitCollections overwrites it from lstExp; InitCollections relies on LoadList having created
    ''' it first.
    ''' </summary>
    Private Companys As GBasic.GBString

    ''' <summary>
    ''' One collection per criterion type. LoadList and InitCollections replace each one with a new
    ''' empty collection before filling it, so none of them is Nothing after Load.
    ''' </summary>
    Private Codes As GReportClient.GCollectionGCriteria
    Private Names As GReportClient.GCollectionGCriteria
    Private Surnames As GReportClient.GCollectionGCriteria
    Private Types As GReportClient.GCollectionGCriteria
    Private Badges As GReportClient.GCollectionGCriteria
    Private Cards As GReportClient.GCollectionGCriteria
    Private Tickets As GReportClient.GCollectionGCriteria
    Private Units As GReportClient.GCollectionGCriteria
    Private ProductTypes As GReportClient.GCollectionGCriteria
    Private CustomerTypes As GReportClient.GCollectionGCriteria
    Private Validities As GReportClient.GCollectionGCriteria
    Private PGs As GReportClient.GCollectionGCriteria
    Private CCS As GReportClient.GCollectionGCriteria
    Private Families As GReportClient.GCollectionGCriteria

    ''' <summary>
    ''' Criterion types that may be picked in the grid. LoadLimitations fills it, and Load hands it
    ''' to InitLimitationsList.
    ''' </summary>
    Private Limits As New GBasic.GCollectionInteger

    ''' <summary>
    ''' Display texts that InitCollections resets and then has FillColCrit and CheckColCrit build
    ''' beside each collection. SCompanys also receives the chosen company text and is passed to the
    ''' report header.
    ''' </summary>
    Private SCompanys As String
    Private SCodes As String
    Private SNames As String
    Private SSurnames As String
    Private STypes As String
    Private SStatuss As String
    Private SBadges As String
    Private SCards As String
    Private STickets As String
    Private SProductTypes As String
    Private SUnits As String
    Private SCustomerTypes As String
    Private SValidities As String
    Private SPGs As String
    Private SCCS As String
    Private SFamilies As String

    ''' <summary>
    ''' Set at the start of Load. Change events raised while controls are being created arrive
    ''' before it is set, and the checks on it keep those events from touching lists and controls
    ''' that are not yet prepared.
    ''' </summary>
    Private bComponentsLoaded As Boolean

    ''' <summary>
    ''' The three grouping lists and chkDetail follow this box and are enabled only while it is
    ''' checked. When it is unchecked, chkDetail is also cleared.
    ''' </summary>
    Private Sub chkDetailGroup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDetailGroup.CheckStateChanged
		If bComponentsLoaded Then
			lstGrp1.GEnabled = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
			lstGrp2.GEnabled = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
			lstGrp3.GEnabled = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
			chkDetail.Enabled = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
			If chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				chkDetail.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			' UpdateContext may set this box back to Checked when no calendar is chosen. That
			' raises this event again only if the state actually changes, so the two handlers do
			' not loop.
			UpdateContext()
		End If
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Close()
	End Sub
	
	''' <summary>
	''' Saves the current settings as a new model. Unless fNew.Cancelled is set, Create becomes True so
	''' that SaveChange adds rather than updates.
	''' </summary>
	Private Sub cmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopy.Click
		Dim fNew As New frmNewModel
		fNew.Report = Report
		fNew.RType = GDeclaration.EReportType.ERTSaleHisto
		' The dialog gets the same Report object that SaveChange will then add, along with the
		' current code and label as defaults.
		fNew.RDefaultCode = RCode.Value
		fNew.RDefaultLabel = RLabel
		fNew.ShowDialog()
		If Not fNew.Cancelled Then
			Create = True
			SaveChange()
		End If
	End Sub
	
	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		On Error GoTo CmdDelete_Click_Error
		' The bookmark is read before the confirmation dialog, so the row removed is the one
		' selected when the button was pressed. Any run-time error jumps to the label at the end
		' and leaves the sub without a message.
		Dim ix As Short = List.Bookmark
		If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EDelete) = MsgBoxResult.Yes Then
			nbList = nbList - 1
			' Pending grid edits are committed into X only while rows remain after the decrement.
			' When the last row is being removed, the grid data is not written back.
			If nbList Then
				List.UpdateData()
			End If
			X.Delete(1, ix)
			If nbList > 0 Then
				' The selection moves to the row before the deleted one, or stays at 0 when the
				' first row was removed. Example: deleting index 3 of five rows leaves four rows
				' and selects index 2.
				If ix > 0 Then
					List.Bookmark = ix - 1
				Else
					List.Bookmark = 0
				End If
			End If
			List.Refresh()
			If nbList = 0 Then cmdDelete.Enabled = False
		End If
		' This runs even when the user answers No, so the edit and report buttons are refreshed in
		' either case.
		UpdateContext()
CmdDelete_Click_Error: 
	End Sub
	
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		' A new criterion starts as an equality test on the code-name type with an empty value and
		' name. ShowCriteria lets the user change all four before they are copied into X.
		Dim Crit As New GUIGeski.GCriteria
		Crit.Criteria.Value = GUIGeski.GDeclaration.EReportCriteria.EReportCodeName
		Crit.Egality.Value = True
		Crit.Value.Value = ""
		Crit.Name.Value = ""
		If GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.GeskiBase), GGlobal.UI.Company, Crit, List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
                nbList = nbList + 1
                ' For the first row, X is redimensioned to a single row of four columns (0 to 3),
                ' because LoadList may have left it with no rows. For later rows, pending grid
                ' edits are committed and X.Insert is called with the new last index, nbList - 1,
                ' which the writes below fill. Example: with two rows, adding one makes nbList 3
                ' and fills row 2.
                If nbList <> 1 Then
                    List.UpdateData()
                    X.Insert(1, nbList - 1)
                Else
                    X.Redim(0, nbList - 1, 0, 3)
                End If
                X.Value(nbList - 1, CCRIT) = CLng(Crit.Criteria.Value)
                ' CEGAL holds the EEgal or ENotEgal constant rather than the Boolean.
                ' List_FetchRowStyle colours rows by comparing this column with EEgal.
                X.Value(nbList - 1, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.EEgal, GUIGeski.GDeclaration.EEgalCriteria.ENotEgal))
                X.Value(nbList - 1, CVALUE) = Crit.Value.Value
                X.Value(nbList - 1, CNAME) = Crit.Name.Value
                List.Bookmark = nbList - 1
                List.Refresh()
                cmdDelete.Enabled = True
                UpdateContext()
            End If
    End Sub

    Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
        Dim D1 As New GBasic.GBDate
        Dim D2 As New GBasic.GBDate
        Dim Cancel As New GBasic.GBBoolean
        GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(D1, D2, Cancel)
        ' The date fields are filled only when Cancel.Value comes back False.
        If Not Cancel.Value Then
            mskDateDeb.Text = D1.DateFormatString
            mskDateEnd.Text = D2.DateFormatString
        End If
    End Sub

    Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
        DisplayReport()
    End Sub
	''' <summary>
	''' Builds the report and shows it on screen. The period comes from the two date fields,
	''' grouping from lstGrp1 to lstGrp3, and criteria from the collections that InitCollections
	''' rebuilds from X.
	''' </summary>
	Private Sub DisplayReport()
		Dim R As New GReportClient.GReportSaleHisto
		Dim Criteria1 As GUIGeski.GDeclaration.EReportCriteria
		Dim Criteria2 As GUIGeski.GDeclaration.EReportCriteria
		Dim Criteria3 As GUIGeski.GDeclaration.EReportCriteria
		Dim D1 As New GBasic.GBDate
		Dim D2 As New GBasic.GBDate
		Dim nbGrp As Short
		Dim DetailGroup As Boolean
		Dim Detail As Boolean
		Dim RepName As New GBasic.GBString

        Dim CalendarValue As GBasic.GBString = Nothing
        Me.Refresh()
									
		' Commits any cell still being edited into X before InitCollections reads it. CDate below
		' fails on text that is not a date, and cmdReport is enabled only when IsPeriodFieldValid
		' accepts both fields.
		List.UpdateData()
		D1.Value = CDate(mskDateDeb.Text)
		D2.Value = CDate(mskDateEnd.Text)
		
		' DateDiff returns D1 minus D2 here. A start later than the end shows sErrorMessage and
		' stops before the wait cursor is set.
		If DateDiff(Microsoft.VisualBasic.DateInterval.Second, D2.Value, D1.Value) > 0 Then
			GUI.GErrorMessage.DisplaySingleMessage(sErrorMessage)
			
			Exit Sub
		End If
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' Moves the end to the last second of the entered day by adding one day and removing one
		' second. An end date at midnight becomes 23:59:59 of that same day, so the whole day is
		' included.
		D2.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, D2.Value)
		D2.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, D2.Value)
		
		' This must run before Make, which receives the collections it rebuilds; Companys and
		' SCompanys are also taken from lstExp here.
		InitCollections()
        ' When Init returns False, nothing is reported and only the cursor is restored.
        If GReportClientGRCGlobal_definst.GRC.Init() Then
            Criteria1 = CShort(lstGrp1.BoundText)
            Criteria2 = CShort(lstGrp2.BoundText)
            Criteria3 = CShort(lstGrp3.BoundText)
            ' The three BoundText values are converted to criterion types. GiveGrp receives them
            ' together with nbGrp, which is then passed to both Make and Edit.
            GUIGClient.GGlobal.UI.GiveGrp(Criteria1, Criteria2, Criteria3, nbGrp)
            DetailGroup = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
            Detail = (chkDetail.CheckState = System.Windows.Forms.CheckState.Checked)
            ' An empty calendar selection leaves CalendarValue as Nothing, and that is what Make,
            ' Header and Edit receive in that case.
            If GcmbCalendar.BoundText <> "" Then
                CalendarValue = New GBasic.GBString
                CalendarValue.Value = GcmbCalendar.BoundText
            End If
            ' Make gets the extended end date. After it succeeds, D2 is set back to the text of
            ' mskDateEnd, so the header and the stored global EndDate carry the date as entered.
            If R.Make(GUIGClient.GGlobal.UI.Company.Code, Codes, Names, Surnames, Types, Badges, Cards, Tickets, Units, ProductTypes, CustomerTypes, Validities, PGs, CCS, Families, D1, D2, CalendarValue, Criteria1, Criteria2, Criteria3, nbGrp, Detail, DetailGroup, frmClient.DefInstance.MyStatusBar) = True Then
                'UPGRADE_WARNING: Couldn't resolve default property of object D2.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                D2.Value = mskDateEnd.Text
                R.Header(GUIGClient.GGlobal.UI.Company, SCompanys, Codes, Names, Surnames, Types, Badges, Cards, Tickets, Units, ProductTypes, CustomerTypes, Validities, PGs, CCS, D1, D2, CalendarValue)
                ' The model's label and code name the report only when the model has a label and
                ' ReportNameFromModel is set. For example, label Weekly sales and code WS give
                ' "Weekly sales (WS)"; otherwise RepName keeps its initial value.
                If Report.Label.Value <> "" And GUIGClient.GGlobal.UI.ReportNameFromModel Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object RepName.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    RepName.Value = Report.Label.Value & " (" & Report.Code.Value & ")"
                End If
                R.Edit(GUI.GReportViewer.DestinationEnum.Screen, Criteria1, Criteria2, Criteria3, nbGrp, Detail, DetailGroup, RepName, CalendarValue)
                ' The period is stored only after a successful Make, so the next form opens with
                ' it.
                GUIGClient.GGlobal.UI.StartDate.Value = D1.Value
                GUIGClient.GGlobal.UI.EndDate.Value = D2.Value
            Else
                GUI.GErrorMessage.Display(GReportClientGRCGlobal_definst.GRC.Error, True, "", "", Nothing)
            End If
            ' The status bar is reset to waiting whether Make succeeded or not.
            frmClient.DefInstance.MyStatusBar.State(GPLApplication.EStatus.ESWaiting, "")
        End If
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' For a new model, the model dialog must be confirmed first. Nothing is saved when
        ' fCopy.Cancelled is set.
        Dim fCopy As frmNewModel
        If Create Then
            fCopy = New frmNewModel
            ' Unlike cmdCopy, this dialog is given no default code or label.
            fCopy.Report = Report
            fCopy.RType = GDeclaration.EReportType.ERTSaleHisto
            fCopy.ShowDialog()
            If fCopy.Cancelled Then Exit Sub
        End If
        SaveChange()

    End Sub
    ''' <summary>
    ''' Writes the model and its criteria in one transaction. For an existing model, all stored
    ''' criteria are deleted first and then re-added from the grid, so rows removed from X do not
    ''' remain in the model beside the new ones.
    ''' </summary>
    Private Sub SaveChange()
        Dim Crit As GReportClient.GCriteria
        Dim i As Short
        Dim Ok As Boolean = True
        frmClient.DefInstance.Cursor = Cursors.WaitCursor
        InitCollections()
        GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        ' A new model has nothing to delete, so Ok stays True.
        If Create = False Then Ok = Report.DeleteAllCriteria(False)
        If Ok = True Then
            ' Report.detail stores chkDetail and Report.Check stores chkDetailGroup. Load reads
            ' them back with this same pairing, so changing only one side crosses the two boxes.
            Report.CumulType = CShort(lstGrp1.BoundText)
            Report.CumulType2 = CShort(lstGrp2.BoundText)
            Report.CumulType3 = CShort(lstGrp3.BoundText)
            Report.detail.Value = (chkDetail.CheckState = System.Windows.Forms.CheckState.Checked)
            Report.Check.Value = (chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked)
            'UPGRADE_WARNING: Couldn't resolve default property of object Report.CalendarCode.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Report.CalendarCode.Value = GcmbCalendar.BoundText
            ' Create selects AddNew or Update. A failure here skips the company block and every
            ' criterion block below.
            If Create Then
                Ok = Report.AddNew(False)
            Else
                Ok = Report.Update(False)
            End If

            ' An empty company selection adds no company criterion.
            If Ok = True And Companys.Value <> "" Then
                Crit = New GReportClient.GCriteria
                Crit.Egality.Value = True
                Crit.Value.Value = Companys.Value
                Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCompany, Crit, GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
            End If

            If Ok = True And Not (Codes Is Nothing) Then
                ' Each loop stops at the first failed link, and Ok then skips every remaining
                ' block.
                For i = 1 To Codes.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, Codes.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Names Is Nothing) Then
                For i = 1 To Names.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportFirstName, Names.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Surnames Is Nothing) Then
                For i = 1 To Surnames.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportSurname, Surnames.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Types Is Nothing) Then
                For i = 1 To Types.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportType, Types.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Badges Is Nothing) Then
                For i = 1 To Badges.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportBadge, Badges.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Cards Is Nothing) Then
                For i = 1 To Cards.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCard, Cards.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Tickets Is Nothing) Then
                For i = 1 To Tickets.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportTicket, Tickets.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Units Is Nothing) Then
                For i = 1 To Units.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportGeskiUnit, Units.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (ProductTypes Is Nothing) Then
                For i = 1 To ProductTypes.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportProduct, ProductTypes.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (CustomerTypes Is Nothing) Then
                For i = 1 To CustomerTypes.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCustomerType, CustomerTypes.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Validities Is Nothing) Then
                For i = 1 To Validities.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCardValidity, Validities.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (PGs Is Nothing) Then
                For i = 1 To PGs.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportPG, PGs.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (CCS Is Nothing) Then
                For i = 1 To CCS.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCCS, CCS.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
            If Ok = True And Not (Families Is Nothing) Then
                For i = 1 To Families.Count
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportFamilyCard, Families.Item(i), GUIGeski.GDeclaration.ECriteriaType.ECTPersonal, False)
                    If Ok = False Then Exit For
                Next i
            End If
        End If
        ' EndTransaction receives the final Ok. Any failed step sets Ok to False, and every
        ' later block is skipped, so the whole save is reported to it once.
        GGCLientGGCGlobal_definst.GGC.EndTransaction(Ok)
        ' The dates go to the global start and end dates even when the save failed, but only when
        ' they parse as dates.
        If IsDate(mskDateDeb.Text) Then GGlobal.UI.StartDate.Value = CDate(mskDateDeb.Text)
        If IsDate(mskDateEnd.Text) Then GGlobal.UI.EndDate.Value = CDate(mskDateEnd.Text)
        ' Create stays True after a failed save, so the next save again adds rather than updates.
        If Ok Then Create = False
        frmClient.DefInstance.Cursor = Cursors.Default
    End Sub

    Private Sub mdiSaleHisto_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        mskDateDeb.Focus()
        If Display = True Then
            ' A Static local is created only the first time this line runs for this form, with
            ' cmdReport.PerformClick as its target, so the launch goes through the same path as
            ' clicking the button.
            Static ReportLaunch As New GUI.GLaunch(AddressOf cmdReport.PerformClick)
            Display = False
        End If
    End Sub

    ''' <summary>
    ''' Keys come from a counter on frmClient.DefInstance, which is increased after use so the next
    ''' form gets a different key. Str puts a leading space before a positive number and Trim
    ''' removes it, so a counter of 5 gives the key "5".
    ''' </summary>
    Private Sub Form_Initialize()
        MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))
        frmClient.MDIs.Add(Me, MDIKey, Nothing, Nothing)
        frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1
    End Sub

    ''' <summary>
    ''' The order matters here. The calendar SQL is set before its BoundText is assigned, Limits is
    ''' filled before InitLimitationsList, and Report must be found before LoadList reads its
    ''' criteria through LoadReport.
    ''' </summary>
    Private Sub mdiSaleHisto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' This is set before the control values below, so their change events already run the
        ' handlers that check it.
        bComponentsLoaded = True
        frmClient.DefInstance.Cursor = Cursors.WaitCursor
        'UPGRADE_WARNING: Couldn't resolve default property of object mskDateDeb.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        mskDateDeb.Text = GGlobal.UI.StartDate.DateFormatString
        'UPGRADE_WARNING: Couldn't resolve default property of object mskDateEnd.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        mskDateEnd.Text = GGlobal.UI.EndDate.DateFormatString
        LoadGcmbCalendar()
        LoadMessage()
        LoadGRPList()
        LoadLimitations()
        GUIGeskiGUIGlobal_definst.GUG.InitLimitationsList(List, CCRIT, CEGAL, Limits)

        ' An existing model restores the calendar, both check boxes and the three grouping levels,
        ' and adds its code to the title. A new model keeps the grouping level "0" that
        ' LoadGRPList set.
        If Create = False Then
            GGlobal.MGUIGClient.FindReport(GGlobal.UI.Company.Code, GDeclaration.EReportType.ERTSaleHisto, RCode, Report)
			'UPGRADE_WARNING: Couldn't resolve default property of object Report.CalendarCode.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			GcmbCalendar.BoundText = Report.CalendarCode.Value
			chkDetail.CheckState = If(Report.detail.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
			chkDetailGroup.CheckState = If(Report.Check.Value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
			lstGrp1.BoundText = CStr(Report.CumulType)
			lstGrp2.BoundText = CStr(Report.CumulType2)
			lstGrp3.BoundText = CStr(Report.CumulType3)
			Text = Text & " - " & Report.Code.Value
		Else
			chkDetail.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		' LoadList builds X and the grid. UpdateContext then sets the controls from the final
		' calendar and date values.
		LoadList()
		UpdateContext()
		frmClient.DefInstance.Cursor = Cursors.Default
	End Sub
	
	''' <summary>
	''' Adds fourteen criterion types, the same ones InitCollections routes and SaveChange stores.
	''' The company type is not among them; the company comes from lstExp instead.
	''' </summary>
	Private Sub LoadLimitations()
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, Nothing, Nothing, Nothing)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportFirstName, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportSurname, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportType, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportBadge, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportCard, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportTicket, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportGeskiUnit, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportProduct, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportCustomerType, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportCardValidity, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportPG, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportCCS, Nothing, Nothing, Nothing)
		Limits.Add(GUIGeski.GDeclaration.EReportCriteria.EReportFamilyCard, Nothing, Nothing, Nothing)
	End Sub
	
	''' <summary>
	''' Rebuilds every criterion collection and its display text from the current rows of X and from
	''' lstExp. DisplayReport and SaveChange both call it first, so what is saved and reported is
	''' the grid's content, not what LoadReport read.
	''' </summary>
	Private Sub InitCollections()
		Dim i As Short

        ' Companys must already exist at this point, which LoadList ensures during Load.
        Companys.Value = ""
        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        Badges = New GReportClient.GCollectionGCriteria
        Cards = New GReportClient.GCollectionGCriteria
        Tickets = New GReportClient.GCollectionGCriteria
        Units = New GReportClient.GCollectionGCriteria
        ProductTypes = New GReportClient.GCollectionGCriteria
        CustomerTypes = New GReportClient.GCollectionGCriteria
        Validities = New GReportClient.GCollectionGCriteria
        PGs = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria
        Families = New GReportClient.GCollectionGCriteria

		SCompanys = ""
		SCodes = ""
		SNames = ""
		SSurnames = ""
		STypes = ""
		SBadges = ""
		SCards = ""
		STickets = ""
		SUnits = ""
		SProductTypes = ""
		SCustomerTypes = ""
		SValidities = ""
		SPGs = ""
		SCCS = ""
        SFamilies = ""

		' Commits a pending cell edit into X before the rows are read.
		List.UpdateData()
		For i = 0 To nbList - 1
			' Rows whose trimmed value is blank or a single "*" are skipped, so they are neither
			' saved nor passed to the report.
			If (Trim(CStr(X.Value(i, CVALUE))) = "") Or (Trim(CStr(X.Value(i, CVALUE))) = "*") Then
			Else
				' Each row is offered to all fourteen FillColCrit calls. Every call names one
				' criterion type with its collection and text, and passes the row's own type from
				' CCRIT alongside, so the routing is left to FillColCrit.
				Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, Codes, SCodes)
				Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportFirstName, Names, SNames)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportSurname, Surnames, SSurnames)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportType, Types, STypes)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportBadge, Badges, SBadges)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportCard, Cards, SCards)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportTicket, Tickets, STickets)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportGeskiUnit, Units, SUnits)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportProduct, ProductTypes, SProductTypes)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportCustomerType, CustomerTypes, SCustomerTypes)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportCardValidity, Validities, SValidities)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportPG, PGs, SPGs)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportCCS, CCS, SCCS)
                Call GGlobal.FillColCrit(CInt(X.Value(i, CCRIT)), CInt(X.Value(i, CEGAL)), CStr(X.Value(i, CVALUE)), CStr(X.Value(i, CNAME)), GUIGeski.GDeclaration.EReportCriteria.EReportFamilyCard, Families, SFamilies)
            End If
        Next
        ' The company text is appended after the row loop. Companys takes lstExp's bound code,
        ' which may be empty.
        SCompanys = SCompanys & lstExp.defText
        Companys.Value = lstExp.BoundText

		' CheckColCrit runs on each collection and its text only after all rows have been added.
		Call GGlobal.CheckColCrit(Codes, SCodes)
		Call GGlobal.CheckColCrit(Names, SNames)
		Call GGlobal.CheckColCrit(Surnames, SSurnames)
		Call GGlobal.CheckColCrit(Types, STypes)
		Call GGlobal.CheckColCrit(Badges, SBadges)
		Call GGlobal.CheckColCrit(Cards, SCards)
		Call GGlobal.CheckColCrit(Tickets, STickets)
		Call GGlobal.CheckColCrit(Units, SUnits)
		Call GGlobal.CheckColCrit(ProductTypes, SProductTypes)
		Call GGlobal.CheckColCrit(CustomerTypes, SCustomerTypes)
		Call GGlobal.CheckColCrit(Validities, SValidities)
		Call GGlobal.CheckColCrit(PGs, SPGs)
		Call GGlobal.CheckColCrit(CCS, SCCS)
		Call GGlobal.CheckColCrit(Families, SFamilies)

	End Sub
	
	''' <summary>
	''' Control captions come from message group 7, keyed by ELabel. The cmdEdit caption is the only
	''' one taken from the global translator.
	''' </summary>
	Private Sub LoadMessage()
		
		Text = GGlobal.MMessage.FindMessage(7, ELabel.ETitle)
		cmdClose.Text = GGlobal.MMessage.FindMessage(7, ELabel.ELClose)
		lblexp.Text = GGlobal.MMessage.FindMessage(7, ELabel.Elblexp)
		SSTab1.TabPages(0).Text = GGlobal.MMessage.FindMessage(7, ELabel.ETab1)
		SSTab1.TabPages(1).Text = GGlobal.MMessage.FindMessage(7, ELabel.ETab2)
		cmdReport.Text = GGlobal.MMessage.FindMessage(7, ELabel.EcmdReport)
        cmdSave.Text = GGlobal.MMessage.FindMessage(7, ELabel.EcmdSave)
        cmdCopy.Text = GGlobal.MMessage.FindMessage(7, ELabel.EcmdCopy)
        fraDate.Text = GGlobal.MMessage.FindMessage(7, ELabel.EFraDates)
        lblDeb.Text = GGlobal.MMessage.FindMessage(7, ELabel.EDateDeb)
        lblEnd.Text = GGlobal.MMessage.FindMessage(7, ELabel.EDateFin)
        se1 = GGlobal.MMessage.FindMessage(7, ELabel.E1)
        sErrorMessage = GGlobal.MMessage.FindMessage(7, ELabel.ErrorMessage)
        List.Columns(CCRIT).Caption = GGlobal.MMessage.FindMessage(7, ELabel.EColCrit)
        List.Columns(CVALUE).Caption = GGlobal.MMessage.FindMessage(7, ELabel.EColvalue)
		List.Columns(CNAME).Caption = GGlobal.MMessage.FindMessage(7, ELabel.EColName)
		chkDetail.Text = GGlobal.MMessage.FindMessage(7, ELabel.EchkDetail)
		cmdNew.Text = GGlobal.MMessage.FindMessage(7, ELabel.EcmdNew)
		cmdDelete.Text = GGlobal.MMessage.FindMessage(7, ELabel.EcmdSup)
        cmdEdit.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.Modify)
        lblCalendar.Text = GGlobal.MMessage.FindMessage(7, ELabel.ElblCalendar)
		chkDetailGroup.Text = GGlobal.MMessage.FindMessage(7, ELabel.EchkDetailGroup)

	End Sub
	
    ''' <summary>
    ''' Fills the calendar combo from the Calendar table with the current company's weekly calendars
    ''' only. The trimmed code is the bound value, and "code label" is the displayed text.
    ''' </summary>
    Private Sub LoadGcmbCalendar()
        Dim SQL As String

        SQL = "SELECT LTRIM(RTRIM(Code)) AS SCode, "
        SQL = SQL & "LTRIM(RTRIM(Code)) + ' ' + LTRIM(RTRIM(Label)) as SLabel"
        SQL = SQL & " FROM Calendar"
        ' The text from VBtoSQLEgal follows the column name directly, so it must supply the
        ' operator as well as the value.
        SQL = SQL & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
        SQL = SQL & " AND Type=" & CStr(GDeclaration.ECalendarType.EWeekly)

        GcmbCalendar.DSN = GDataGDGlobal_definst.GD.DSN
        GcmbCalendar.SQL = SQL

        GcmbCalendar.BoundColumn = "SCode"
        GcmbCalendar.ListField = "SLabel"
    End Sub

    ''' <summary>
    ''' Recomputes the enabled states after any change of calendar, dates, rows or grouping. Without
    ''' a calendar, the period is typed or picked and group detail is forced on. With a calendar,
    ''' the period controls are disabled and group detail becomes optional.
    ''' </summary>
    Private Sub UpdateContext()
        If bComponentsLoaded Then
            mskDateDeb.GEnabled = (GcmbCalendar.BoundText = "")
            mskDateEnd.GEnabled = (GcmbCalendar.BoundText = "")
            cmdPeriod.Enabled = (GcmbCalendar.BoundText = "")
            chkDetailGroup.Enabled = (GcmbCalendar.BoundText <> "")
            If GcmbCalendar.BoundText = "" Then chkDetailGroup.CheckState = System.Windows.Forms.CheckState.Checked
            cmdEdit.Enabled = nbList > 0
            ' cmdReport stays disabled until IsPeriodFieldValid accepts both date texts, which
            ' keeps CDate in DisplayReport from receiving invalid text.
            cmdReport.Enabled = GUIGUIGlobal_definst.GU.IsPeriodFieldValid(mskDateDeb.Text, mskDateEnd.Text, lblDeb, lblEnd)
        End If
    End Sub

    ''' <summary>
    ''' Errors from closing the four list connections are ignored so that each close is attempted.
    ''' Error handling is then reset, so removing the MDIs entry and closing the calendar connection
    ''' are not covered.
    ''' </summary>
    Private Sub mdiSaleHisto_Closed(ByVal eventSender As Object, _
            ByVal eventArgs As EventArgs) Handles MyBase.Closed
		
		On Error Resume Next
		lstGrp1.GConnectClose()
		lstGrp2.GConnectClose()
		lstGrp3.GConnectClose()
		lstExp.GConnectClose()
		On Error GoTo 0
        frmClient.MDIs.Remove(MDIKey)
        GcmbCalendar.GConnectClose()
    End Sub

    Private Sub GcmbCalendar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcmbCalendar.Change
		UpdateContext()
	End Sub

    ''' <summary>
    ''' Equality rows are drawn in blue and negated rows in red. The NumberOfRows test, where any
    ''' nonzero count counts as true, skips reading X when it has no rows.
    ''' </summary>
    Private Sub List_FetchRowStyle(ByVal sender As Object, _
            ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles List.FetchRowStyle
        If X.NumberOfRows Then
            If X.Value(e.Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.EEgal Then
                e.CellStyle.ForeColor = Color.Blue
            Else
                e.CellStyle.ForeColor = Color.Red
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing while cmdEdit is disabled, which is the case when there are no rows.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal sender As Object, _
            ByVal e As EventArgs) Handles List.DoubleClick

        If cmdEdit.Enabled Then cmdEdit_Click(Me, EventArgs.Empty)
    End Sub

    Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
        UpdateContext()
    End Sub
    Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
        UpdateContext()
    End Sub
    ''' <summary>
    ''' All three grouping lists use the same database, language and group domain and start at "0".
    ''' Load overwrites these values for an existing model.
    ''' </summary>
    Private Sub LoadGRPList()
        lstGrp1.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp1.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp1.Domain = GData.EDomain.EDGeskiReportGroup
        lstGrp1.BoundText = "0"
        lstGrp2.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp2.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp2.Domain = GData.EDomain.EDGeskiReportGroup
        lstGrp2.BoundText = "0"
        lstGrp3.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        lstGrp3.Language = GBasicGBGlobal_definst.GB.Language
        lstGrp3.Domain = GData.EDomain.EDGeskiReportGroup
        lstGrp3.BoundText = "0"

    End Sub
    ''' <summary>
    ''' Recreates Companys and every criterion collection and fills them from the model when one
    ''' exists. It then sets up the company combo, sizes X to the total number of criteria and binds
    ''' it to List.
    ''' </summary>
    Private Sub LoadList()
        Dim RsTmp As GBasic.GMDBResultSet = Nothing
        Dim LimitationCode As New GBasic.GBString
        Dim Str As String
        Dim nb As Integer

        Companys = New GBasic.GBString
        Companys.Value = ""

        Codes = New GReportClient.GCollectionGCriteria
        Names = New GReportClient.GCollectionGCriteria
        Surnames = New GReportClient.GCollectionGCriteria
        Types = New GReportClient.GCollectionGCriteria
        Badges = New GReportClient.GCollectionGCriteria
        Cards = New GReportClient.GCollectionGCriteria
        Tickets = New GReportClient.GCollectionGCriteria
        Units = New GReportClient.GCollectionGCriteria
        ProductTypes = New GReportClient.GCollectionGCriteria
        CustomerTypes = New GReportClient.GCollectionGCriteria
        Validities = New GReportClient.GCollectionGCriteria
        PGs = New GReportClient.GCollectionGCriteria
        CCS = New GReportClient.GCollectionGCriteria
        Families = New GReportClient.GCollectionGCriteria
        If Create = False Then LoadReport()
        Str = " SELECT LTRIM(RTRIM(Code)) AS CCode,Name"
        Str = Str & " FROM Company "
        Str = Str & " ORDER BY Code,Name"
        lstExp.DSN = GDataGDGlobal_definst.GD.DSN
        lstExp.SQL = Str
        lstExp.BoundColumn = "CCode"
        lstExp.ListField = "Name"
        ' The company query is run again only to count its rows; with exactly one company, the
        ' combo is disabled.
        GDataGDGlobal_definst.GD.ExecuteQueryWithResult(Str, RsTmp, nb)
        nbrcomp = nb
        If nbrcomp = 1 Then lstExp.GEnabled = False
        ' A new model defaults to the current company. An existing one shows the company stored in
        ' its criteria, which is empty when none was saved.
        If Create Then
            lstExp.BoundText = GGlobal.UI.Company.Code.Value
        Else
            lstExp.BoundText = Companys.Value
        End If

        nbList = 0
        ' Example: three code-name criteria and two ticket criteria give 5, so X gets rows 0 to 4
        ' and columns 0 to 3. With no criteria, the upper row bound passed is -1.
        nbList = Codes.Count + Names.Count + Surnames.Count + Types.Count + Badges.Count + Cards.Count + Tickets.Count + Units.Count + ProductTypes.Count + CustomerTypes.Count + Validities.Count + PGs.Count + CCS.Count + Families.Count
        X.Redim(0, nbList - 1, 0, 3)
        ' nbList is reset to 0 before the LoadCriteria calls, each of which receives X and nbList.
        ' Rows appear in the grid grouped in the order of these calls, and cmdDelete is then
        ' enabled from the resulting nbList.
        nbList = 0
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, Codes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportFirstName, Names)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportSurname, Surnames)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportType, Types)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportBadge, Badges)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportCard, Cards)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportTicket, Tickets)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportGeskiUnit, Units)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportProduct, ProductTypes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportCustomerType, CustomerTypes)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportCardValidity, Validities)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportPG, PGs)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportCCS, CCS)
        GGlobal.LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.EReportFamilyCard, Families)

        cmdDelete.Enabled = nbList > 0
        X.BindToGrid(List)
        If Not RsTmp Is Nothing Then RsTmp.Close()
    End Sub
    ''' <summary>
    ''' Reads the company criterion and then the fourteen criterion types from Report into the
    ''' collections LoadList has just emptied. After the first failed load, every later one is
    ''' skipped, so those collections stay empty.
    ''' </summary>
    Private Sub LoadReport()
        Dim Ok As Boolean = True

        If Ok Then
            Dim Crit As New GReportClient.GCollectionGCriteria
            Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCompany, Crit)
            ' Only the first stored company criterion is used.
            If Ok And Crit.Count > 0 Then Companys.Value = Crit.Item(1).Value.Value
        End If
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, Codes)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportFirstName, Names)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportSurname, Surnames)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportType, Types)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportTicket, Tickets)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportGeskiUnit, Units)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportProduct, ProductTypes)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCustomerType, CustomerTypes)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCardValidity, Validities)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportPG, PGs)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCCS, CCS)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportBadge, Badges)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCard, Cards)
        If Ok Then Ok = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportFamilyCard, Families)

    End Sub
	''' <summary>
	''' Shows the selected row in the criterion dialog. The four values are written back only when
	''' the dialog returns OK and Crit.Label.Value is true; otherwise X is unchanged.
	''' </summary>
	Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim ix As Short = List.Bookmark
        Dim Crit As New GUIGeski.GCriteria
        Crit.Criteria.Value = X.Value(ix, CCRIT)
        Crit.Value.Value = X.Value(ix, CVALUE)
        ' CEGAL is turned back into a Boolean by comparing it with EEgal.
        Crit.Egality.Value = (X.Value(ix, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.EEgal)
        Crit.Name.Value = X.Value(ix, CNAME)
        If GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.GeskiBase), GGlobal.UI.Company, Crit, List.Columns(CCRIT).ValueItems) = System.Windows.Forms.DialogResult.OK Then
            If Crit.Label.Value Then
                X.Value(ix, CCRIT) = CLng(Crit.Criteria.Value)
                X.Value(ix, CEGAL) = CLng(IIf(Crit.Egality.Value, GUIGeski.GDeclaration.EEgalCriteria.EEgal, GUIGeski.GDeclaration.EEgalCriteria.ENotEgal))
                X.Value(ix, CVALUE) = Crit.Value.Value
                X.Value(ix, CNAME) = Crit.Name.Value
                List.Refresh()
            End If
        End If
    End Sub
End Class
