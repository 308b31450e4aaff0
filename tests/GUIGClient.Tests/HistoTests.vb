Option Strict Off
Option Explicit On
Imports Xunit
Imports C1.Win.C1TrueDBGrid
Imports GUIGClient

''' <summary>Reports > the five journals: criteria through the criterion dialog, saved as a model
''' (code and label asked), reopened from the model list with the same rows, deleted from the list;
''' then the rules the windows rest on. Test models are coded HT...</summary>
Public Class HistoTests

    ''' <summary>Raises Activated, which a window only gets from a window manager.</summary>
    Private Shared Sub Activate(ByVal frm As Form)
        frm.GetType().GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {EventArgs.Empty})
        Pump(100)
    End Sub

    Private Shared Function Grid(ByVal frm As Form, ByVal name As String) As C1TrueDBGrid
        Return CType(frm.Controls.Find(name, True)(0), C1TrueDBGrid)
    End Function

    ''' <summary>The grid's rows as shown, columns joined by "|".</summary>
    Private Shared Function Rows(ByVal g As C1TrueDBGrid, ByVal cols As Integer) As String()
        Return Enumerable.Range(0, g.VisibleRows).Select(Function(r) String.Join("|", Enumerable.Range(0, cols).Select(Function(c) g.Columns(c).CellText(r)))).ToArray()
    End Function

    ''' <summary>Answers the criterion dialog: criterion, equal or not, value, name.</summary>
    Private Shared Function Criterion(ByVal crit As Integer, ByVal equal As Boolean, ByVal value As String, ByVal name As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim cbo = CType(f.Controls("cboCriteria"), ComboBox)
                   cbo.SelectedIndex = cbo.Items.Cast(Of GBasic.GItem)().ToList().FindIndex(Function(i) i.Code = CStr(crit))
                   CType(f.Controls("cboEgality"), ComboBox).SelectedIndex = If(equal, 0, 1)
                   f.Controls("txtValue").Text = value
                   f.Controls("txtName").Text = name
                   Return False
               End Function
    End Function

    ''' <summary>Answers frmNewModel with a code and a label and presses its OK.</summary>
    Private Shared Function NewModel(ByVal code As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If Not TypeOf f Is frmNewModel Then Return False
                   Dim m = CType(f, frmNewModel)
                   m.mskCode.Text = code
                   m.mskLabel.Text = "Model " & code
                   m.cmdOK.PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Count(ByVal rtype As Integer, ByVal code As String) As Long
        Return Scalar("SELECT (SELECT COUNT(*) FROM Report WHERE RType=@p0 AND Code=@p1) * 100 + (SELECT COUNT(*) FROM ReportCriteria WHERE Report_Type=@p0 AND Report_Code=@p1) AS v", rtype, code)
    End Function

    ''' <summary>The model list with the row of that code current (the list loads on activation).</summary>
    Private Shared Function ListAt(ByVal newList As Func(Of Form), ByVal code As String) As Object
        Dim lst = newList()
        lst.Show()
        Activate(lst)
        Dim tl = Grid(lst, "TDBGrid1")
        tl.Bookmark = Array.IndexOf(Rows(tl, 1), code)
        Return lst
    End Function

    ''' <summary>One journal: two criteria (equal, not equal) added through the dialog, a calendar
    ''' and a grouping; Save asks for the model's code; the model list opens it again with the same
    ''' rows, calendar and grouping (then more runs on that window); once it is closed, Delete in
    ''' the list removes the model with its criteria.</summary>
    Private Shared Sub RoundTrip(ByVal rtype As Integer, ByVal newWindow As Func(Of Form), ByVal newList As Func(Of Form), ByVal crit1 As Integer, ByVal crit2 As Integer, ByVal grp As String, Optional ByVal company As String = "1", Optional ByVal more As Action(Of Object) = Nothing)
        SignIn()
        MainWindow()
        Dim code = "HT" & rtype
        Exec("DELETE FROM ReportCriteria WHERE Report_Code LIKE @p0", code & "%")
        Exec("DELETE FROM Report WHERE Code LIKE @p0", code & "%")
        Dim w As Object = newWindow()
        w.Create = True
        w.Show()
        Pump()
        w.SSTab1.SelectedIndex = 1
        ' A double-click on the empty grid does nothing, as the disabled Edit.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid(w, "List"), {EventArgs.Empty})
        Answering(DialogResult.OK, Sub() w.cmdNew.PerformClick(), Criterion(crit1, True, "A1,A2", "First"))
        Answering(DialogResult.OK, Sub() w.cmdNew.PerformClick(), Criterion(crit2, False, "B1", ""))
        w.GcmbCalendar.BoundText = "STD"
        w.lstGrp1.BoundText = grp
        w.lstExp.BoundText = company
        Dim shown = Rows(Grid(w, "List"), 4)
        Assert.Equal(2, shown.Length)
        Answering(DialogResult.OK, Sub() w.cmdSave.PerformClick(), NewModel(code))
        Assert.Equal(If(company = "", 102L, 103L), Count(rtype, code))
        w.Close()

        Dim lst = ListAt(newList, code)
        Assert.Empty(Answering(DialogResult.OK, Sub() lst.cmdOpen.PerformClick()))
        Pump()
        w = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.GetType() Is w.GetType())
        w.SSTab1.SelectedIndex = 1
        Assert.Equal(shown, Rows(Grid(w, "List"), 4))
        Assert.Equal("STD", w.GcmbCalendar.BoundText)
        Assert.Equal(grp, w.lstGrp1.BoundText)
        Assert.Equal(company, w.lstExp.BoundText)
        Assert.EndsWith(code, w.Text)
        If more IsNot Nothing Then more(w)
        w.Close()

        lst = ListAt(newList, code)
        Answering(DialogResult.Yes, Sub() lst.cmdDelete.PerformClick())
        Assert.Equal(0L, Count(rtype, code))
        lst.Close()
    End Sub

    ''' <summary>Sales: as RoundTrip, and the rows show the criterion names and equal / not equal.
    ''' A reopened model is updated in place (Save after Delete and Edit of rows) and copied under a new
    ''' code (Save as).</summary>
    <Fact>
    Public Sub SalesJournalModels()
        RoundTrip(0, Function() New mdiSaleHisto, Function() New frmSaleHistoList, 38, 41, "41", ,
                  Sub(w As mdiSaleHisto)
                      Assert.Equal({"Client code|Equal|A1,A2|First", "Type|Not equal|B1|"}, Rows(w.List, 4))
                      w.List.Bookmark = 0
                      Answering(DialogResult.Yes, Sub() w.cmdDelete.PerformClick())
                      Answering(DialogResult.OK, Sub() w.cmdEdit.PerformClick(), Criterion(39, True, "B2", "Edited"))
                      Assert.Equal({"Name|Equal|B2|Edited"}, Rows(w.List, 4))
                      w.cmdSave.PerformClick()
                      Assert.Equal(102L, Count(0, "HT0"))
                      Answering(DialogResult.OK, Sub() w.cmdCopy.PerformClick(), NewModel("HT0COPY"))
                      Assert.Equal(102L, Count(0, "HT0COPY"))
                  End Sub)
    End Sub

    ''' <summary>Payments: as RoundTrip, the rows (equality held as an enum member) show equal /
    ''' not equal; the period dialog fills the dates, and Cancel leaves them.</summary>
    <Fact>
    Public Sub PaymentJournalModels()
        RoundTrip(1, Function() New mdiPaymentHisto, Function() New frmPaymentHistoList, 2, 5, "1", ,
                  Sub(w As mdiPaymentHisto)
                      Assert.Equal({"Client code|Equal|A1,A2|First", "Card type|Not equal|B1|"}, Rows(w.List, 4))
                      w.GcmbCalendar.BoundText = ""
                      Dim setDates = Function(f As Form)
                                         CType(f.Controls("dtpStart"), DateTimePicker).Value = #3/1/2030#
                                         CType(f.Controls("dtpEnd"), DateTimePicker).Value = #3/31/2030#
                                         Return False
                                     End Function
                      Answering(DialogResult.Cancel, Sub() w.cmdPeriod.PerformClick(), setDates)
                      Assert.NotEqual(New GBasic.GBDate(#3/1/2030#).DateFormatString, w.mskDateDeb.Text)
                      Answering(DialogResult.OK, Sub() w.cmdPeriod.PerformClick(), setDates)
                      Assert.Equal(New GBasic.GBDate(#3/1/2030#).DateFormatString, w.mskDateDeb.Text)
                      Assert.Equal(New GBasic.GBDate(#3/31/2030#).DateFormatString, w.mskDateEnd.Text)
                  End Sub)
    End Sub

    ''' <summary>Orders: a model saved for no company (empty choice) opens again. A save that fails
    ''' (a value too long for its column), with a start date half typed, stores nothing and
    ''' leaves the window on a new model.</summary>
    <Fact>
    Public Sub OrderJournalModels()
        RoundTrip(2, Function() New mdiOrderHisto, Function() New frmOrderHistoList, 61, 66, "65", "")
        Dim w As New mdiOrderHisto With {.Create = True}
        w.Show()
        Pump()
        w.SSTab1.SelectedIndex = 1
        Answering(DialogResult.OK, Sub() w.cmdNew.PerformClick(), Criterion(61, True, New String("z"c, 130), ""))
        w.mskDateDeb.Text = "12/"
        Answering(DialogResult.OK, Sub() w.cmdSave.PerformClick(), NewModel("HT2BAD"))
        Assert.Equal(0L, Count(2, "HT2BAD"))
        Assert.True(w.Create)
        w.Close()
    End Sub

    <Fact>
    Public Sub PaymentOrderJournalModels()
        RoundTrip(3, Function() New mdiPaymentOrderHisto, Function() New frmPaymentOrderHistoList, 81, 86, "2")
    End Sub

    ''' <summary>Miles: the operation-type criterion (loaded last) comes back too.</summary>
    <Fact>
    Public Sub MilesJournalModels()
        RoundTrip(5, Function() New mdiMilesHisto, Function() New frmMilesHistoList, 91, 99, "94")
    End Sub

    ''' <summary>frmNewModel refuses a code that exists (message, dialog stays open, the caller's model
    ''' left as it was) and takes a free one.</summary>
    <Fact>
    Public Sub NewModelRefusesAnExistingCode()
        SignIn()
        Exec("INSERT INTO Report (CompanyCode, RType, Code, Label, Detail, ""Check"", CumulType, CumulType2, CumulType3, CalendarCode) VALUES ('1', 0, 'HTDUP', 'Taken', false, false, 0, 0, 0, '') ON CONFLICT DO NOTHING")
        Dim report As New GUIReport
        report.Code.Value = "HTMINE"
        Dim f As New frmNewModel With {.Report = report, .RType = GDeclaration.EReportType.ERTSaleHisto}
        f.Show()
        Pump()
        f.mskCode.Text = "HTDUP"
        f.mskLabel.Text = "Other"
        Assert.Single(Answering(DialogResult.OK, Sub() f.cmdOK.PerformClick()))
        Assert.False(f.IsDisposed)
        Assert.Equal("HTMINE", report.Code.Value)
        Assert.Equal("", report.Label.Value)
        f.mskCode.Text = "HTFREE"
        f.cmdOK.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.False(f.Cancelled)
        Assert.Equal("HTFREE", report.Code.Value)
    End Sub

    ''' <summary>AddLinkCriteria packs a comma list into pieces of at most 64 characters, one row
    ''' each; a value longer than that is saved alone, and the list goes on after it.</summary>
    <Fact>
    Public Sub AddLinkCriteriaPacksPiecesOf64()
        SignIn()
        Exec("DELETE FROM ReportCriteria WHERE Report_Code='HTPACK'")
        Exec("DELETE FROM Report WHERE Code='HTPACK'")
        Dim r As New GUIReport With {.RType = GDeclaration.EReportType.ERTSaleHisto}
        r.CompanyCode.Value = "1"
        r.Code.Value = "HTPACK"
        r.Label.Value = "Pack"
        Assert.True(r.AddNew(True))
        Dim a = New String("a"c, 30), b = New String("b"c, 30), c = New String("c"c, 30)
        Dim crit As New GReportClient.GCriteria
        crit.Value.Value = a & "," & b & "," & c
        Assert.True(r.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, crit, , True))
        Dim x = New String("x"c, 70)
        crit.Value.Value = x & ",y"
        Assert.True(r.AddLinkCriteria(GUIGeski.GDeclaration.EReportCriteria.EReportCodeName, crit, , True))
        Assert.Equal(a & "," & b & "|" & c & "|" & x & "|y", Scalar("SELECT string_agg(CValue, '|' ORDER BY InternalRef) AS v FROM ReportCriteria WHERE Report_Code='HTPACK'"))
        Assert.True(r.Delete(True))
    End Sub

    <Fact>
    Public Sub PrepareSColCritMarksEveryExcludedValue()
        Assert.Equal("(-)A,(-)B", GGlobal.PrepareSColCrit(" A, B ", False))
        Assert.Equal("A,B", GGlobal.PrepareSColCrit("A,B", True))
    End Sub

    ''' <summary>CheckColCrit: an empty list becomes Nothing and "*"; otherwise the equal items
    ''' after the first are moved to the front (last first) and the summary is cut to 200.</summary>
    <Fact>
    Public Sub CheckColCritSortsEqualItemsFirst()
        Dim limits As New GReportClient.GCollectionGCriteria
        Dim s = ""
        GGlobal.CheckColCrit(limits, s)
        Assert.Null(limits)
        Assert.Equal("*", s)
        limits = New GReportClient.GCollectionGCriteria
        For Each v In {"a-", "b+", "c-", "d+"}
            GGlobal.FillColCrit(1, If(v(1) = "+"c, 0, 1), v(0), "", 1, limits, s)
        Next
        s = New String("x"c, 300)
        GGlobal.CheckColCrit(limits, s)
        Assert.Equal("dbac", String.Concat(limits.Select(Function(i) i.Value.Value)))
        Assert.Equal(200, s.Length)
    End Sub

    ''' <summary>GiveGrp counts the distinct grouping levels; with two, grp2 becomes the second one.</summary>
    <Fact>
    Public Sub GiveGrpCountsDistinctLevels()
        SignIn()
        For Each t In {({5, 5, 5, 1, 5}), ({5, 5, 7, 2, 7}), ({5, 7, 5, 2, 7}), ({5, 6, 7, 3, 6})}
            Dim g1 = t(0), g2 = t(1), g3 = t(2)
            Dim nb As Short
            GGlobal.UI.GiveGrp(g1, g2, g3, nb)
            Assert.Equal({t(3), t(4)}, {CInt(nb), CInt(g2)})
        Next
    End Sub
End Class
