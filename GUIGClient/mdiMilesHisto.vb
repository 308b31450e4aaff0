' This form lets the user define, save and run a report model of type ERTMilesHisto: a date range
' or a period calendar, up to three grouping levels, detail options, a company, and a grid of
' criteria that each include or exclude one value. On Load it fills its lists, and when Create is
' False it reads the stored model through FindReport and LoadReport into nine typed criteria
' collections, which LoadList then turns into the rows shown in List. The user edits only those
' grid rows. InitCollections rebuilds the typed collections and their summary strings from the
' rows before DisplayReport (Make, Header and Edit on a GReportMileHisto) or SaveChange (one
' transaction on Report) reads them. UpdateContext works out which controls are enabled after each
' change, and it does nothing until Load has set bComponentsLoaded.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.CheckState
Imports System.Windows.Forms.DialogResult
Imports System.Windows.Forms.FormStartPosition
Imports C1.Win.C1TrueDBGrid
Imports Microsoft.VisualBasic.Compatibility
Imports GUI.GReportViewer.DestinationEnum
Imports System.Drawing
Imports GUI.GDeclaration

Friend Class mdiMilesHisto
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' True while the model is not yet stored. It picks the Load path (defaults or FindReport),
	''' whether CmdSave asks for a code, and whether SaveChange calls AddNew or deletes old criteria
	''' and calls Update.
	''' </summary>
	Public Create As Boolean
	''' <summary>
	''' When True, the first Activated event runs the report once and then clears the flag.
	''' </summary>
	Public Display As Boolean
	''' <summary>
	''' Model code that FindReport looks up when an existing model is opened. cmdCopy also offers it
	''' as the default code.
	''' </summary>
	Public RCode As New GBasic.GBString
	Public RLabel As String
	Public Report As New GUIReport
	
	''' <summary>
	''' Key under which this form is registered in frmClient.MDIs. Closed removes the form under the
	''' same key.
	''' </summary>
	Private MDIKey As String
	
	
	Private X As New GUI.GXArray
	
	''' <summary>
	''' Column indexes of the criteria grid: criterion kind, equal-or-different flag, value, display
	''' name. cmdNew redimensions the rows from CCRIT to CNAME, so these four constants must stay
	''' contiguous.
	''' </summary>
	Private Const CCRIT As Short = 0
	Private Const CEGAL As Short = 1
	Private Const CVALUE As Short = 2
	Private Const CNAME As Short = 3
	
	''' <summary>
	''' Number of criteria rows. cmdNew and cmdDelete change it by one, LoadList recounts it, and
	''' InitCollections walks rows 0 to nbList-1, so it must match the grid at all times.
	''' </summary>
	Private nbList As Short
	
	''' <summary>
	''' Text shown when the start date is after the end date. LoadMessage loads it.
	''' </summary>
	Private sErrorMessage As String
	
	''' <summary>
	''' Single company criterion: lstExp's bound code is copied into it by InitCollections, and
	''' LoadReport sets it from the stored model.
	''' </summary>
	Private Companys As GBasic.GBString
	''' <summary>
	''' Typed criteria collections, one per criterion kind. InitCollections rebuilds them from the
	''' grid, and Make, Header and SaveChange read them.
	''' </summary>
	Private Codes As GReportClient.GCollectionGCriteria
	Private Names As GReportClient.GCollectionGCriteria
	Private Surnames As GReportClient.GCollectionGCriteria
	Private Types As GReportClient.GCollectionGCriteria
	Private MilesCards As GReportClient.GCollectionGCriteria
	Private Tickets As GReportClient.GCollectionGCriteria
	Private PGs As GReportClient.GCollectionGCriteria
	Private CCS As GReportClient.GCollectionGCriteria
	Private TypeOpe As GReportClient.GCollectionGCriteria
	''' <summary>
	''' Criterion kinds offered in the grid's criterion column, filled by LoadLimitations before
	''' InitLimitationsList runs.
	''' </summary>
	Private Limits As New GBasic.GCollectionInteger
	
	''' <summary>
	''' Summary strings that FillColCrit and CheckColCrit fill next to each collection. Of these,
	''' only SCompanys goes on to Header.
	''' </summary>
	Private SCompanys As String
	Private SCodes As String
	Private SNames As String
	Private SSurnames As String
	Private STypes As String
	Private SStatuss As String
	Private SMilesCards As String
	Private STickets As String
	Private SPGs As String
	Private SCCS As String
	Private STypeOpe As String
	''' <summary>
	''' Set at the start of Load. Until then, chkDetailGroup_CheckStateChanged and UpdateContext
	''' return at once, so control changes made by the designer do not touch half-built state.
	''' </summary>
	Private bComponentsLoaded As Boolean
	
	''' <summary>
	''' Message indexes passed to FindMessage. The values run 0 to 12 in declaration order, so
	''' inserting a member shifts every later caption.
	''' </summary>
	Private Enum ELabel
		ETitle = 0
		EColCrit
		EColvalue
		Elblexp
		EColName
		ETab1
		ETab2
		EFraDates
		ErrorMessage
		EchkDetail
		ElblCalendar
		EchkDetailGroup
		EcmdCopy
	End Enum
	
	''' <summary>
	''' The group lists and chkDetail follow chkDetailGroup. Unchecking it also clears chkDetail, so
	''' detail can never stay on without group detail. UpdateContext can check this box itself,
	''' which runs this handler again.
	''' </summary>
	Private Sub chkDetailGroup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDetailGroup.CheckStateChanged
		If bComponentsLoaded Then
			lstGrp1.GEnabled = (chkDetailGroup.CheckState = Checked)
			lstGrp2.GEnabled = (chkDetailGroup.CheckState = Checked)
			lstGrp3.GEnabled = (chkDetailGroup.CheckState = Checked)
			chkDetail.Enabled = (Me.chkDetailGroup.CheckState = Checked)
			If Not (Me.chkDetailGroup.Checked) Then Me.chkDetail.CheckState = Unchecked
			UpdateContext()
		End If
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

    ''' <summary>
    ''' Offers the current code and label as defaults for a copy. On a confirmed dialog it sets
    ''' Create, so SaveChange takes the AddNew path and skips DeleteAllCriteria, storing the current
    ''' grid through the Report object that was handed to the dialog.
    ''' </summary>
    Private Sub cmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopy.Click
        Using MyCopy As New frmNewModel
            With MyCopy
                .Report = Report
                .RType = GDeclaration.EReportType.ERTMilesHisto
                .RDefaultCode = Trim(Me.RCode.Value)
                .RDefaultLabel = Trim(Me.RLabel)
                .ShowDialog()
                ' When .Cancelled is set, nothing is saved and Create keeps its value.
                If .Cancelled Then
                    .Dispose()
                    Exit Sub
                Else
                    .Dispose()
                End If
            End With
        End Using
        ' Create stays True after a cancel only if it was already True. The cancel branch leaves
        ' before this line.
        Create = True
        Call SaveChange()
    End Sub

    ''' <summary>
    ''' Removes the selected row after a Yes answer. Any runtime error jumps to the handler label,
    ''' which ends the Sub without calling UpdateContext.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim retour As Short
        Dim i As Short

        On Error GoTo CmdDelete_Click_Error

        retour = GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.EYesNoMsg)
        If retour = vbYes Then
            ' nbList is reduced before the delete, so UpdateData, which commits the grid's pending
            ' edit, runs only when rows will remain.
            nbList = nbList - 1
            If nbList Then
                List.UpdateData()
            End If
            i = CShort(List.Bookmark)
            X.Delete(1, i)
            ' The selection moves up one row, or stays on row 0. For example, with 3 rows,
            ' deleting index 2 leaves 2 rows and bookmark 1, while deleting index 0 leaves
            ' bookmark 0.
            If nbList > 0 Then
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
        Call UpdateContext()

CmdDelete_Click_Exit:
        Exit Sub

CmdDelete_Click_Error:
    End Sub
	
	''' <summary>
	''' Opens the criterion dialog with a blank equal criterion of kind ERCodes. On OK it appends
	''' the result as the last grid row.
	''' </summary>
	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNew.Click
		Dim rep As System.Windows.Forms.DialogResult
		Dim Criteria As New GUIGeski.GCriteria
		
		With Criteria
			.Criteria.Value = GUIGeski.GDeclaration.EReportCriteria.ERCodes
			.Egality.Value = True 
			.Value.Value = ""
			.Name.Value = ""
        End With

        rep = GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.e_Report), GGlobal.UI.Company, Criteria, List.Columns(CCRIT).ValueItems)
		If rep = vbOK Then
			nbList = nbList + 1
			' The first row sizes the grid to one row with columns CCRIT to CNAME. Later rows
			' first commit the pending edit and then insert at index nbList-1, the new last
			' position.
			If nbList <> 1 Then 
				List.UpdateData()
				X.Insert(1, nbList - 1)
			Else
				X.Redim(0, nbList - 1, CCRIT, CNAME)
			End If
			X.Value(nbList - 1, CCRIT) = CLng(Criteria.Criteria.Value)
			' The dialog's True or False equality is stored as ECEgal or ECDiff. FetchRowStyle
			' colours rows by this value, and cmdEdit turns it back into a Boolean.
			X.Value(nbList - 1, CEGAL) = CLng(IIf(Criteria.Egality.Value = True, GUIGeski.GDeclaration.EEgalCriteria.ECEgal, GUIGeski.GDeclaration.EEgalCriteria.ECDiff))
			X.Value(nbList - 1, CVALUE) = Criteria.Value.Value
			X.Value(nbList - 1, CNAME) = Criteria.Name.Value
			List.Bookmark = nbList - 1
			List.Refresh()
			cmdDelete.Enabled = True
			Call UpdateContext()
		End If
	End Sub
	
	''' <summary>
	''' ShowPeriod fills both dates and a cancel flag. The date fields change only when the user did
	''' not cancel.
	''' </summary>
	Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
		Dim Dated As New GBasic.GBDate
		Dim Datef As New GBasic.GBDate
		Dim cancel As New GBasic.GBBoolean
		
        GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(Dated, Datef, cancel)
        If Not cancel.Value Then
            mskDateDeb.Text = Dated.DateFormatString
            mskDateEnd.Text = Datef.DateFormatString
        End If
    End Sub

    Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
        Call DisplayReport()
    End Sub
	
    ''' <summary>
    ''' Builds and shows the report for the current screen. The steps are: commit grid edits, parse
    ''' and check the dates, rebuild the collections, build with Make, set the titles with Header,
    ''' show with Edit, then remember the dates in UI.
    ''' </summary>
    Private Sub DisplayReport()
        Dim D1 As GBasic.GBDate
        Dim D2 As GBasic.GBDate

        Dim SGrp1 As GUIGeski.GDeclaration.EReportCriteria
        Dim SGrp2 As GUIGeski.GDeclaration.EReportCriteria
        Dim SGrp3 As GUIGeski.GDeclaration.EReportCriteria
        Dim nbGrp As Short

        Dim BDetailGroup As Boolean
        Dim BDetail As Boolean

        Dim gm As GReportClient.GReportMileHisto
        Dim CalendarCode As GBasic.GBString


        Me.Refresh()
        ' Commits a cell still being edited so that InitCollections reads its value.
        List.UpdateData()

        ' CDate raises an error on text that is not a date.
        D1 = New GBasic.GBDate(CDate(mskDateDeb.Text))
        D2 = New GBasic.GBDate(CDate(mskDateEnd.Text))

        ' DateDiff(Second, D2, D1) is D1 minus D2 in seconds. A start date one day after the end
        ' date gives 86400, which is above 0, so the message is shown and nothing is built.
        If DateAndTime.DateDiff(DateInterval.Second, D2.Value, D1.Value) > 0 Then
            GErrorMessage.DisplaySingleMessage(sErrorMessage)
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Moves the end to the last second of the end day: a day is added, then a second is taken
        ' off. An end of 00:00:00 becomes 23:59:59 on the same day, so every time on that day is
        ' inside the range.
        D2.Value = DateAndTime.DateAdd(DateInterval.Day, 1, D2.Value)
        D2.Value = DateAndTime.DateAdd(DateInterval.Second, -1, D2.Value)

        Call InitCollections()

        ' When Init returns False, no report is built and no message is shown. Only the cursor is
        ' reset.
        If GReportClientGRCGlobal_definst.GRC.Init() Then

            ' The group lists hold numeric codes as text. CShort raises an error if one has no
            ' bound value.
            SGrp1 = CShort(Me.lstGrp1.BoundText)
            SGrp2 = CShort(Me.lstGrp2.BoundText)
            SGrp3 = CShort(Me.lstGrp3.BoundText)

            UI.GiveGrp(SGrp1, SGrp2, SGrp3, nbGrp)

            BDetailGroup = (Me.chkDetailGroup.CheckState = Checked)
            BDetail = (Me.chkDetail.CheckState = Checked)

            gm = New GReportClient.GReportMileHisto

            CalendarCode = Nothing
            ' CalendarCode stays Nothing when no calendar is chosen, and is passed that way to Make,
            ' Header and Edit.
            If Me.GcmbCalendar.BoundText <> "" Then
                CalendarCode = New GBasic.GBString
                CalendarCode.Value = Me.GcmbCalendar.BoundText
            End If

            ' Make gets the end date at 23:59:59, but the end date is set back to the typed day
            ' before Header, so the printed heading shows the date as entered.
            If gm.Make(UI.Company.Code, Codes, Names, Surnames, Types, MilesCards, Tickets, PGs, CCS, _
                        TypeOpe, D1, D2, CalendarCode, SGrp1, SGrp2, SGrp3, _
                        nbGrp, BDetail, BDetailGroup, frmClient.DefInstance.MyStatusBar) Then
                D2.Value = CDate(mskDateEnd.Text)
                gm.Header(UI.Company, SCompanys, Codes, Names, Surnames, Types, MilesCards, Tickets, PGs, CCS, TypeOpe, D1, D2, CalendarCode)

                Dim ReportName As GBasic.GBString = New GBasic.GBString()
                ' The viewer title is "Label (Code)" only when the model has a label and
                ' ReportNameFromModel is on. Otherwise an empty GBString is passed. Both sides of
                ' And are always evaluated.
                If Report.Label.Value <> "" And GGlobal.UI.ReportNameFromModel Then
                    ReportName.Value = Report.Label.Value & " (" & Report.Code.Value & ")"
                End If

                gm.Edit(EDest.EDViewer, CType(SGrp1, GReportClient.GDeclaration.EJounalGrpCriteria), CType(SGrp2, GReportClient.GDeclaration.EJounalGrpCriteria), CType(SGrp3, GReportClient.GDeclaration.EJounalGrpCriteria), nbGrp, BDetail, BDetailGroup, ReportName, CalendarCode)
                ' The stored UI dates become the range of this run. The next form that opens
                ' starts from them.
                UI.StartDate.Value = D1.Value
                UI.EndDate.Value = D2.Value
            Else
                GErrorMessage.Display(GReportClientGRCGlobal_definst.GRC.Error)
            End If
            ' The status pane is cleared whether Make succeeded or not.
            frmClient.DefInstance.MyStatusBar.State(GStatusBar.PaneEnum.EPState, "")
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
	
	''' <summary>
	''' A new model first needs a code and label from frmNewModel. Cancelling leaves without saving,
	''' and Create stays True.
	''' </summary>
	Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		
		If Create Then
            Using MySaveAs As New frmNewModel
                MySaveAs.Report = Report
                MySaveAs.RType = GDeclaration.EReportType.ERTMilesHisto
                With MySaveAs
                    .ShowDialog()
                    If .Cancelled Then
                        Exit Sub
                    Else
                        MySaveAs.Dispose()
                    End If
                End With
            End Using
		End If
		Call SaveChange()
	End Sub
	
    ''' <summary>
    ''' Writes the model and all of its criteria from the current screen. Every write checks Ok, so
    ''' one failure skips all later writes.
    ''' </summary>
    Private Sub SaveChange()
        Dim Ok As Boolean
        Dim OC As GReportClient.GCriteria

        Ok = True

        frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Call InitCollections()

        ' Every write between here and EndTransaction shares one transaction. The final Ok
        ' decides its outcome.
        GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        ' For an existing model, all of its stored criteria are deleted first and then rewritten
        ' from the grid, so rows removed on screen also disappear from storage.
        If Not Create Then
            Ok = Report.DeleteAllCriteria()
        End If
        If Ok Then
            ' Grouping, detail flags and calendar are copied onto Report before AddNew or Update,
            ' so that call stores them.
            Report.CumulType = CShort(lstGrp1.BoundText)
            Report.CumulType2 = CShort(lstGrp2.BoundText)
            Report.CumulType3 = CShort(lstGrp3.BoundText)
            Report.detail.Value = Me.chkDetail.CheckState = Checked 
            Report.Check.Value = Me.chkDetailGroup.CheckState = Checked
            Report.CalendarCode.Value = Me.GcmbCalendar.BoundText

            If Create Then
                Ok = Report.AddNew
            Else
                Ok = Report.Update()
            End If

            If Ok Then
                ' The company is stored as one equal criterion, and only when lstExp has a bound
                ' code.
                If Not (Companys.Value = "") Then
                    OC = New GReportClient.GCriteria
                    OC.Egality.Value = True
                    OC.Value.Value = Companys.Value
                    Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCompanys, OC, GUIGeski.GDeclaration.ECriteriaType.eGroup)
                End If
            End If

            If Ok Then
                ' Each criteria block stops at its first failed insert. Once Ok is False,
                ' every later block is skipped.
                If Not Codes Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = Codes.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCodes, Codes.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not Names Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = Names.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERNames, Names.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not Surnames Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = Surnames.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERSurnames, Surnames.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not Types Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = Types.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCustomerTypes, Types.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not MilesCards Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = MilesCards.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERMilesCards, MilesCards.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not Tickets Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = Tickets.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERTickets, Tickets.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not PGs Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = PGs.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERPGs, PGs.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not CCS Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = CCS.Count
                    For J = 1 To NumItems
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCC, CCS.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
            If Ok Then
                If Not TypeOpe Is Nothing Then
                    Dim J As Short
                    Dim NumItems As Short
                    NumItems = TypeOpe.Count
                    For J = 1 To NumItems
                        '---------------------------
                        'Ajout du type d'opération
                        '---------------------------
                        Ok = Report.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.ERTypeOpe, TypeOpe.Item(J), GUIGeski.GDeclaration.ECriteriaType.eGroup)
                        If Not Ok Then Exit For
                    Next J
                End If
            End If
        End If
        ' Commits or rolls back every write since BeginTransaction, depending on the final Ok.
        GGCLientGGCGlobal_definst.GGC.EndTransaction(Ok)
        '----------------------------------------
        'Remise à jour des dates de l'application
        '----------------------------------------
        If IsDate(mskDateDeb.Text) Then UI.StartDate.Value = CDate(mskDateDeb.Text)
        If IsDate(mskDateEnd.Text) Then UI.EndDate.Value = CDate(mskDateEnd.Text)

        ' Create is cleared once the model is stored, so the next Save goes through Update on the
        ' same Report.
        If Ok Then Create = False
        frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
	
	''' <summary>
	''' Each activation puts focus on the start date. The Display request is handled only once.
	''' </summary>
	Private Sub mdiMilesHisto_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        With mskDateDeb
            .Focus()
        End With
        If Display Then
            ' Static, so the GLaunch with cmdReport.PerformClick as its target is built once for
            ' this form instance. Display is cleared at once so later activations do not repeat
            ' it.
            Static ReportLaunch As New GLaunch(AddressOf Me.cmdReport.PerformClick)
            Display = False
        End If
    End Sub
	
	''' <summary>
	''' Registers the form in frmClient.MDIs under the current counter value, then increments the
	''' counter so the next form gets a different key.
	''' </summary>
	Private Sub Form_Initialize()
		MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))
		frmClient.MDIs.Add(Me, MDIKey)
		frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1
	End Sub
	
	Private Sub mdiMilesHisto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Set first, because the control assignments below raise change events whose handlers must
		' already run UpdateContext.
		Me.bComponentsLoaded = True
		
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		Me.mskDateDeb.Text = UI.StartDate.DateFormatString
		Me.mskDateEnd.Text = UI.EndDate.DateFormatString
		
		' The order matters. LoadGRPList sets the EAll defaults that an existing model then
		' overrides, and LoadLimitations must fill Limits before InitLimitationsList reads it.
		Call LoadGcmbCalendar()
		
		Call LoadMessage()
		
		Call LoadGRPList()
		Call LoadLimitations()
		Call GUIGeskiGUIGlobal_definst.GUG.InitLimitationsList(List, CCRIT, CEGAL, Limits)
		
		If Not Create Then
			' FindReport fills Report for RCode. The calendar, detail flags, groups and title are
			' then taken from it.
			Call GGlobal.MGUIGClient.FindReport(UI.Company.Code, GDeclaration.EReportType.ERTMilesHisto, Me.RCode, Report)
			GcmbCalendar.BoundText = Me.Report.CalendarCode.Value
			'UPGRADE_WARNING: Impossible de déterminer une valeur de propriété par défaut de l'objet Check. Cliquez pour obtenir plus d'informations.
			'UPGRADE_WARNING: Impossible de déterminer une valeur de propriété par défaut de l'objet Value. Cliquez pour obtenir plus d'informations.
			Me.chkDetail.CheckState = IIf(Report.detail.Value = True, Checked, Unchecked)
			Me.chkDetailGroup.CheckState = IIf(Report.Check.Value = True, Checked, Unchecked)
			Me.lstGrp1.BoundText = CStr(Report.CumulType)
			Me.lstGrp2.BoundText = CStr(Report.CumulType2)
			Me.lstGrp3.BoundText = CStr(Report.CumulType3)
			Me.Text = Me.Text & " - " & Report.Code.Value
		Else
			Me.chkDetail.CheckState = Unchecked
		End If
		
		' LoadList comes after FindReport because LoadReport reads criteria through the Report it
		' filled.
		Call LoadList()
		Call UpdateContext()
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub

    ''' <summary>
    ''' The nine criterion kinds a user may pick. They are the same kinds that InitCollections sorts
    ''' into collections and that SaveChange writes.
    ''' </summary>
    Private Sub LoadLimitations()
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCodes)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERNames)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERSurnames)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCustomerTypes)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERMilesCards)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERTickets)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERPGs)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERCC)
        Limits.Add(GUIGeski.GDeclaration.EReportCriteria.ERTypeOpe)
    End Sub
	
	''' <summary>
	''' Turns the grid rows into the typed collections and summary strings that DisplayReport and
	''' SaveChange read.
	''' </summary>
	Private Sub InitCollections()
        '---------------------------------
		'Cette procedure sub initialise les collections
        '---------------------------------
		
		Companys.Value = ""
		Codes = New GReportClient.GCollectionGCriteria
		Names = New GReportClient.GCollectionGCriteria
		Surnames = New GReportClient.GCollectionGCriteria
		Types = New GReportClient.GCollectionGCriteria
		MilesCards = New GReportClient.GCollectionGCriteria
		Tickets = New GReportClient.GCollectionGCriteria
		PGs = New GReportClient.GCollectionGCriteria
		CCS = New GReportClient.GCollectionGCriteria
		TypeOpe = New GReportClient.GCollectionGCriteria
		'----------------------------------------------------
		'Declaration d'un string de stockage
		'----------------------------------------------------
		SCompanys = ""
		SCodes = ""
		SNames = ""
		SSurnames = ""
		STypes = ""
		SMilesCards = ""
		STickets = ""
		SPGs = ""
		SCCS = ""
		STypeOpe = String.Empty
		
		' Commits any cell still in edit so that its value is read below.
		List.UpdateData()
		
		Dim J As Short
		' A row whose value is blank or "*" is skipped, so it reaches neither Make nor storage.
		' Every other row is passed to FillColCrit nine times with the same data, and each call
		' names a different target kind with its own collection and summary string.
		For J = 0 To CShort(nbList - 1)
			If Trim(CStr(X.Value(J, CVALUE))) = "" Or Trim(CStr(X.Value(J, CVALUE))) = "*" Then
			Else
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCodes, Codes, SCodes)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERNames, Names, SNames)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERSurnames, Surnames, SSurnames)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCustomerTypes, Types, STypes)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERMilesCards, MilesCards, SMilesCards)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERTickets, Tickets, STickets)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERPGs, PGs, SPGs)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERCC, CCS, SCCS)
				GGlobal.FillColCrit(CType(X.Value(J, CCRIT), GUIGeski.GDeclaration.EReportCriteria), CType(X.Value(J, CEGAL), GUIGeski.GDeclaration.EEgalCriteria), CStr(X.Value(J, CVALUE)), CStr(X.Value(J, CNAME)), GUIGeski.GDeclaration.EReportCriteria.ERTypeOpe, TypeOpe, STypeOpe)
				
			End If
		Next J
		' The company comes from lstExp, not from the grid.
		SCompanys = SCompanys & Me.lstExp.defText
		Companys.Value = Me.lstExp.BoundText
		' CheckColCrit runs once per collection and summary pair, after every row has been
		' handled.
		Call GGlobal.CheckColCrit(Codes, SCodes)
		Call GGlobal.CheckColCrit(Names, SNames)
		Call GGlobal.CheckColCrit(Surnames, SSurnames)
		Call GGlobal.CheckColCrit(Types, STypes)
		Call GGlobal.CheckColCrit(MilesCards, SMilesCards)
		Call GGlobal.CheckColCrit(Tickets, STickets)
		Call GGlobal.CheckColCrit(PGs, SPGs)
		Call GGlobal.CheckColCrit(CCS, SCCS)
		Call GGlobal.CheckColCrit(TypeOpe, STypeOpe)
		'---------------------
		'Fin de la procedure
		'---------------------
		
	End Sub
	
	''' <summary>
	''' Screen captions come from FindMessage keyed by ELabel. Common button and label texts come
	''' from the global translator. The date error text is kept in sErrorMessage for DisplayReport.
	''' </summary>
	Private Sub LoadMessage()
		'------------------------------------
		'Chargement des informations
		'------------------------------------
        Me.Text = GGlobal.MMessage.FindMessage(22, ELabel.ETitle)
        Me.fraDate.Text = GGlobal.MMessage.FindMessage(22, ELabel.EFraDates)
		Me.lblCalendar.Text = GGlobal.MMessage.FindMessage(22, ELabel.ElblCalendar)
		Me.SSTab1.TabPages(0).Text = GGlobal.MMessage.FindMessage(22, ELabel.ETab1)
		Me.SSTab1.TabPages(1).Text = GGlobal.MMessage.FindMessage(22, ELabel.ETab2)
		Me.chkDetailGroup.Text = GGlobal.MMessage.FindMessage(22, ELabel.EchkDetailGroup)
		Me.chkDetail.Text = GGlobal.MMessage.FindMessage(22, ELabel.EchkDetail)
        Me.lblexp.Text = GGlobal.MMessage.FindMessage(22, ELabel.Elblexp)
		Me.List.Columns(CCRIT).Caption = GGlobal.MMessage.FindMessage(22, ELabel.EColCrit)
		Me.List.Columns(CVALUE).Caption = GGlobal.MMessage.FindMessage(22, ELabel.EColvalue)
		Me.List.Columns(CNAME).Caption = GGlobal.MMessage.FindMessage(22, ELabel.EColName)
		sErrorMessage = GGlobal.MMessage.FindMessage(22, ELabel.ErrorMessage)
		Me.cmdCopy.Text = GGlobal.MMessage.FindMessage(22, ELabel.EcmdCopy)
		
		lblDeb.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGmDeb)
		lblEnd.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGmEnd)
		cmdReport.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ERepmCopy)
		cmdSave.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.ESave)
		cmdClose.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EClose)
		
		cmdEdit.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EEdit)
		cmdNew.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.E_New)
		cmdDelete.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.E_delete)
		
	End Sub
    ''' <summary>
    ''' The calendar list shows the period calendars of the current company. Its bound value is the
    ''' trimmed code, and it displays the code followed by the label.
    ''' </summary>
    Private Sub LoadGcmbCalendar()

        Dim SQLQuery As String

        SQLQuery = "SELECT LTRIM(RTRIM(Code)) AS SCode, "
        SQLQuery = SQLQuery & "LTRIM(RTRIM(Code)) + ' ' + LTRIM(RTRIM(Label)) as SLabel"
        SQLQuery = SQLQuery & " FROM Calendar"
        SQLQuery = SQLQuery & " WHERE CompanyCode" & UI.Company.Code.VBtoSQLEgal
        SQLQuery = SQLQuery & " AND Type=" & CStr(GCalendarType.EPeriod)

        Me.GcmbCalendar.DSN = GDataGDGlobal_definst.GD.DSN
        Me.GcmbCalendar.SQL = SQLQuery
        Me.GcmbCalendar.BoundColumn = "SCode"
        Me.GcmbCalendar.ListField = "SLabel"
    End Sub
    ''' <summary>
    ''' A chosen calendar replaces the manual dates: the date fields and cmdPeriod are disabled and
    ''' chkDetailGroup becomes editable. With no calendar, chkDetailGroup is forced on and disabled.
    ''' Clearing the calendar therefore checks it, and its handler then enables the group lists and
    ''' chkDetail.
    ''' </summary>
    Private Sub UpdateContext()
        '-------------------------------------
        If Me.bComponentsLoaded Then
            Me.mskDateDeb.GEnabled = (Me.GcmbCalendar.BoundText = "")
            Me.mskDateEnd.GEnabled = (Me.GcmbCalendar.BoundText = "")
            Me.cmdPeriod.Enabled = (Me.GcmbCalendar.BoundText = "")
            chkDetailGroup.Enabled = (Me.GcmbCalendar.BoundText <> "")
            If Me.GcmbCalendar.BoundText = "" Then Me.chkDetailGroup.CheckState = Checked
            Me.cmdEdit.Enabled = (Me.nbList > 0)
            ' The report can run only when IsPeriodFieldValid accepts both date texts. The two
            ' labels are passed to it as well.
            Me.cmdReport.Enabled = GUIGUIGlobal_definst.GU.IsPeriodFieldValid(Me.mskDateDeb.Text, Me.mskDateEnd.Text, Me.lblDeb, Me.lblEnd)
        End If
        '-------------------------------------
    End Sub
	
    ''' <summary>
    ''' Releases the list controls' connections and unregisters the form. Errors from the first four
    ''' disconnects are ignored.
    ''' </summary>
    Private Sub mdiMilesHisto_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        '-----------------------------------------------
        'Liberation de la memoire du form
        '-----------------------------------------------
        On Error Resume Next

        lstGrp1.GConnectClose()
        lstGrp2.GConnectClose()
        lstGrp3.GConnectClose()
        lstExp.GConnectClose()

        On Error GoTo 0

        '-----------------------------------------------
        'Suppression du Form dans la collection MDIs
        'La valeur du key dans la collection
        'n'est pas systematiquement le numero de MDI
        '-----------------------------------------------
        'UPGRADE_WARNING: Couldn't resolve default property of object frmClient.MDIs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

        Call frmClient.MDIs.Remove(MDIKey)

        ' This disconnect runs after error handling is reset, so an error here is not ignored.
        GcmbCalendar.GConnectClose()
        '-----------------------------------------------
    End Sub

    Private Sub GcmbCalendar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GcmbCalendar.Change
        Call UpdateContext()
    End Sub

    ''' <summary>
    ''' Rows with an equal criterion are drawn blue, and all others red. Nothing is styled while
    ''' there are no rows.
    ''' </summary>
    Private Sub List_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles List.FetchRowStyle
        If X.NumberOfRows <> 0 Then
            'UPGRADE_WARNING: Couldn't resolve default property of object X.Value(e.Row, CEGAL). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If X.Value(e.Row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.ECEgal Then
                e.CellStyle.ForeColor = Color.Blue
            Else
                e.CellStyle.ForeColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking reuses the edit path only when cmdEdit is enabled, that is, when at least
    ''' one row exists.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.DoubleClick
        'Edit Line
        If cmdEdit.Enabled Then cmdEdit_Click(Me, EventArgs.Empty)
    End Sub

    Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
        Call UpdateContext()
    End Sub

    Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
        Call UpdateContext()
    End Sub

    ''' <summary>
    ''' All three grouping lists draw from the same list-of-values domain and start at EAll. Load
    ''' replaces these values for a stored model.
    ''' </summary>
    Private Sub LoadGRPList()

        '----------------------
        ''Code des standards
        '----------------------
        Me.lstGrp1.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        Me.lstGrp1.Language = GBasicGBGlobal_definst.GB.Language
        Me.lstGrp1.Domain = CStr(GGCardSystem.GDeclaration.EListOfValues.ELVCriteriaGrp)
        Me.lstGrp1.BoundText = CStr(GReportClient.GDeclaration.EJounalMilesGrpCriteria.EAll)

        Me.lstGrp2.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        Me.lstGrp2.Language = GBasicGBGlobal_definst.GB.Language
        Me.lstGrp2.Domain = CStr(GGCardSystem.GDeclaration.EListOfValues.ELVCriteriaGrp)
        Me.lstGrp2.BoundText = CStr(GReportClient.GDeclaration.EJounalMilesGrpCriteria.EAll)

        Me.lstGrp3.DatabaseName = GGCLientGGCGlobal_definst.GGC.MDataBaseName
        Me.lstGrp3.Language = GBasicGBGlobal_definst.GB.Language
        Me.lstGrp3.Domain = CStr(GGCardSystem.GDeclaration.EListOfValues.ELVCriteriaGrp)
        Me.lstGrp3.BoundText = CStr(GReportClient.GDeclaration.EJounalMilesGrpCriteria.EAll)
    End Sub
	
	''' <summary>
	''' Rebuilds the grid from stored criteria (none for a new model) and sets up the company list.
	''' </summary>
	Private Sub LoadList()
		'-----------------------------
		'Chargement de la liste
		'-----------------------------
		Dim SQLQuery As String
		Dim ResSet As GBasic.GMDBResultSet
		Dim nbrcomp As Integer


        'Instanciation de la collection de résultat
        Companys = New GBasic.GBString
		Companys.Value = ""
		
		Codes = New GReportClient.GCollectionGCriteria
		Names = New GReportClient.GCollectionGCriteria
		Surnames = New GReportClient.GCollectionGCriteria
		Types = New GReportClient.GCollectionGCriteria
		MilesCards = New GReportClient.GCollectionGCriteria
		Tickets = New GReportClient.GCollectionGCriteria
		PGs = New GReportClient.GCollectionGCriteria
		CCS = New GReportClient.GCollectionGCriteria
		TypeOpe = New GReportClient.GCollectionGCriteria
		If Not Create Then
			'---------------------------------------------
			'Chargement de la liste des critères
			'---------------------------------------------
			Call LoadReport()
        End If
        'Instanciation de la requete sql
        SQLQuery = " SELECT LTRIM(RTRIM(Code)) AS CCode,Name"
        SQLQuery = SQLQuery & " FROM Company "
        SQLQuery = SQLQuery & " ORDER BY Code,Name"
        '----------------------------------------------
        Me.lstExp.DSN = GDataGDGlobal_definst.GD.DSN
        Me.lstExp.SQL = SQLQuery
        Me.lstExp.BoundColumn = "CCode"
        Me.lstExp.ListField = "Name"
        '
        Call GDataGDGlobal_definst.GD.ExecuteQueryWithResult(SQLQuery, ResSet, nbrcomp)
        If nbrcomp = 1 Then lstExp.GEnabled = False
        ' A new model defaults to the current company, and a stored one shows its saved company.
        If Create Then
            lstExp.BoundText = UI.Company.Code.Value
        Else
            lstExp.BoundText = Companys.Value
        End If
        '-------------------------------------------
        'Nombre total de ligne dans le tableau
        '-------------------------------------------
        nbList = 0
        nbList = Codes.Count + Names.Count + Surnames.Count + _
                Types.Count + MilesCards.Count + _
                Tickets.Count + PGs.Count + CCS.Count + TypeOpe.Count
        '-------------------------------------------
        'Dimmensionmenet du tableau
        '-------------------------------------------
        X.Redim(0, nbList - 1, CCRIT, CNAME)
        '-------------------------------------
        'Chargement du tableau
        nbList = 0
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCodes, Codes)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERNames, Names)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERSurnames, Surnames)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCustomerTypes, Types)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERMilesCards, MilesCards)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERTickets, Tickets)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERPGs, PGs)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERCC, CCS)
        LoadCriteria(X, nbList, GUIGeski.GDeclaration.EReportCriteria.ERTypeOpe, TypeOpe)
        '----------------------------------------------
        'UPGRADE_WARNING: Impossible de déterminer une valeur de propriété par défaut de l'objet Enabled. Cliquez pour obtenir plus d'informations.
        cmdDelete.Enabled = (nbList > 0)
        '----------------------------------------------
        X.BindToGrid(Me.List)
        '------------------------
        'Fermerture du recordset
        '------------------------
        If Not ResSet Is Nothing Then ResSet.Close()
    End Sub
	
	''' <summary>
	''' Reads the stored company and the nine criteria kinds from Report. The first failed load
	''' stops the rest, leaving the later collections empty.
	''' </summary>
	Private Sub LoadReport()
		'------------------------------------------------
		'Chargement des criteres du compte de resultat
		'------------------------------------------------
		
		Dim OK As Boolean
		
		OK = True
		If OK Then
			Dim CC As New GReportClient.GCollectionGCriteria
			OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCompanys, CC)
			' Only the first company criterion's value is used.
			If OK And CC.Count > 0 Then
				Companys.Value = CC.Item(1).Value.Value
			End If
		End If
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCodes, Codes)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERNames, Names)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERSurnames, Surnames)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCustomerTypes, Types)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERTickets, Tickets)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERPGs, PGs)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERCC, CCS)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERMilesCards, MilesCards)
		If OK Then OK = Report.LoadCriteria(GUIGeski.GDeclaration.EReportCriteria.ERTypeOpe, TypeOpe)
	End Sub
	
	''' <summary>
	''' Loads the selected row into a GCriteria, shows the criterion dialog, and on OK writes the
	''' changes back to the same row. nbList and cmdDelete are not changed.
	''' </summary>
	Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
		Dim row As Short
		Dim Cr As GUIGeski.GCriteria
		Dim rep As System.Windows.Forms.DialogResult
		
		row = CShort(List.Bookmark)
		Cr = New GUIGeski.GCriteria
		'UPGRADE_WARNING: Couldn't resolve default property of object X.Value(row, CCRIT). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Cr.Criteria.Value = CStr(X.Value(row, CCRIT))
		'UPGRADE_WARNING: Couldn't resolve default property of object X.Value(row, CVALUE). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Cr.Value.Value = CStr(X.Value(row, CVALUE))
		'UPGRADE_WARNING: Couldn't resolve default property of object X.Value(row, CEGAL). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Cr.Egality.Value = (X.Value(row, CEGAL) = GUIGeski.GDeclaration.EEgalCriteria.ECEgal)
		'UPGRADE_WARNING: Couldn't resolve default property of object X.Value(row, CNAME). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Cr.Name.Value = CStr(X.Value(row, CNAME))
        rep = GUIGeskiGUIGlobal_definst.GUG.ShowCriteria(GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.e_Report), GGlobal.UI.Company, Cr, List.Columns(CCRIT).ValueItems)
		
		'--------------------------
		'Modification de la ligne
		'--------------------------
		If rep = vbOK Then
			'UPGRADE_WARNING: Couldn't resolve default property of object Cr.Label.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If Cr.Label.Value Then
				X.Value(row, CCRIT) = CLng(Cr.Criteria.Value)
				X.Value(row, CEGAL) = CLng(IIf(Cr.Egality.Value = True, GUIGeski.GDeclaration.EEgalCriteria.ECEgal, GUIGeski.GDeclaration.EEgalCriteria.ECDiff))
				X.Value(row, CVALUE) = Cr.Value.Value
				X.Value(row, CNAME) = Cr.Name.Value
				List.Refresh()
			End If
		End If
	End Sub
End Class
