Option Strict Off
Option Explicit On
Imports Xunit
Imports GReportClient.GDeclaration.EPaymentHistoGrpCriteria

''' <summary>Reports > the journals and the cloned badges: Make selects and totals the history
''' rows, Header and Edit show them in the report viewer. Each test writes its rows (codes RT...)
''' in a year of its own.</summary>
Public Class ReportTests

    ''' <summary>Runs the action (answering any message box) and returns the report viewer it opened.</summary>
    Private Shared Function Viewer(ByVal action As Action) As Form
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Controls.ContainsKey("grdRows")).ToList()
            f.Close()
        Next
        Assert.Empty(Answering(DialogResult.OK, action))
        Pump(100)
        Return Application.OpenForms.Cast(Of Form)().Single(Function(x) x.Controls.ContainsKey("grdRows"))
    End Function

    ''' <summary>The viewer's rows, each as the chosen columns joined by "|"; a date as yyyy-MM-dd HH:mm.</summary>
    Private Shared Function Lines(ByVal frm As Form, ByVal ParamArray cols() As String) As String()
        Dim rows As DataTable = CType(frm.Controls("grdRows"), DataGridView).DataSource
        Return rows.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", cols.Select(Function(c) If(TypeOf r(c) Is String AndAlso IsDate(r(c)), CDate(r(c)).ToString("yyyy-MM-dd HH:mm"), r(c).ToString())))).ToArray()
    End Function

    Private Shared Function Crit(ByVal egal As Boolean, ByVal value As String) As GReportClient.GCollectionGCriteria
        Dim c As New GReportClient.GCriteria
        c.Egality.Value = egal
        c.Value.Value = value
        Dim coll As New GReportClient.GCollectionGCriteria
        coll.Add(c)
        Return coll
    End Function

    Private Shared Function D(ByVal text As String) As GBasic.GBDate
        Return New GBasic.GBDate(CDate(text))
    End Function

    ''' <summary>The sales window's Display: the rows of the whole end day and no later, of
    ''' company 1 only, under two grouping levels (the third repeats one) with a total per group.</summary>
    <Fact>
    Public Sub SalesJournalGroupsAndTotalsTheRowsOfThePeriod()
        SignIn()
        Exec("DELETE FROM SaleHisto WHERE Code LIKE 'RTS%'")
        For Each r In {({"1", "RTS0", "2091-04-30 23:59", "A", "STD", "1000"}), ({"1", "RTS1", "2091-05-01 08:00", "A", "STD", "10"}), ({"1", "RTS2", "2091-05-02 23:30", "A", "VIP", "20"}),
                       ({"1", "RTS3", "2091-05-02 12:00", "B", "STD", "5"}), ({"1", "RTS4", "2091-05-03 00:00", "A", "STD", "100"}), ({"2", "RTS5", "2091-05-01 10:00", "A", "STD", "1000"})}
            Exec("INSERT INTO SaleHisto (CompanyCode, Code, SaleDate, ClientCode, CustomerType, Amount) VALUES (@p0, @p1, CAST(@p2 AS timestamp), @p3, @p4, CAST(@p5 AS numeric))", r)
        Next
        MainWindow()
        Dim frm As New GUIGClient.mdiSaleHisto With {.Create = True}
        frm.Show()
        Pump()
        frm.mskDateDeb.Text = D("2091-05-01").DateFormatString
        frm.mskDateEnd.Text = D("2091-05-02").DateFormatString
        frm.lstGrp1.BoundText = "38"
        frm.lstGrp2.BoundText = "47"
        frm.lstGrp3.BoundText = "38"
        frm.chkDetail.Checked = True
        Dim v = Viewer(Sub() frm.cmdReport.PerformClick())
        Assert.Equal({"A|STD|2091-05-01 08:00|10.00", "A|STD|Total|10.00", "A|VIP|2091-05-02 23:30|20.00", "A|VIP|Total|20.00", "A|Total||30.00",
                      "B|STD|2091-05-02 12:00|5.00", "B|STD|Total|5.00", "B|Total||5.00", "Total|||35.00"}, Lines(v, "Client code", "Customer type", "Date", "Amount"))
        Assert.Contains("Period: " & D("2091-05-01").DateFormatString & " - " & D("2091-05-02").DateFormatString, v.Controls("txtHeader").Text)
        v.Close()
        frm.Close()
    End Sub

    ''' <summary>The payments window's Display grouped by payment type, the other levels "no
    ''' grouping": one line per payment type of the period and the total.</summary>
    <Fact>
    Public Sub PaymentsJournalTotalsByPaymentType()
        SignIn()
        Exec("DELETE FROM PaymentHisto WHERE Code LIKE 'RTP%'")
        For Each r In {({"RTP1", "2092-01-10", "CASH", "10"}), ({"RTP2", "2092-01-11", "CARD", "20"}), ({"RTP3", "2092-01-11", "CARD", "40"}), ({"RTP4", "2092-01-12", "CASH", "1000"})}
            Exec("INSERT INTO PaymentHisto (CompanyCode, Code, PaymentDate, PaymentType, Amount) VALUES ('1', @p0, CAST(@p1 AS timestamp), @p2, CAST(@p3 AS numeric))", r)
        Next
        MainWindow()
        Dim frm As New GUIGClient.mdiPaymentHisto With {.Create = True}
        frm.Show()
        Pump()
        frm.mskDateDeb.Text = D("2092-01-10").DateFormatString
        frm.mskDateEnd.Text = D("2092-01-11").DateFormatString
        frm.lstGrp2.BoundText = CStr(EPHPaymentType)
        Dim v = Viewer(Sub() frm.cmdReport.PerformClick())
        Assert.Equal({"CARD|60.00", "CASH|10.00", "Total|70.00"}, Lines(v, "Payment type", "Amount"))
        v.Close()
        frm.Close()
    End Sub

    ''' <summary>The orders window with a calendar and no group detail: the rows in the calendar's
    ''' periods (end days whole), totalled per period.</summary>
    <Fact>
    Public Sub OrdersJournalTotalsTheCalendarPeriods()
        SignIn()
        Exec("INSERT INTO Calendar (CompanyCode, Code, Label, Type) VALUES ('1', 'RTCAL', 'Test calendar', 3) ON CONFLICT DO NOTHING")
        Exec("INSERT INTO CalendarPeriod VALUES ('1', 'RTCAL', '2093-02-01', '2093-02-10'), ('1', 'RTCAL', '2093-02-20', '2093-02-28') ON CONFLICT DO NOTHING")
        Exec("DELETE FROM OrderHisto WHERE Code LIKE 'RTO%'")
        For Each r In {({"RTO1", "2093-02-10 22:00", "5"}), ({"RTO2", "2093-02-15", "50"}), ({"RTO3", "2093-02-20 00:30", "1"}), ({"RTO4", "2093-02-28 23:59", "2"})}
            Exec("INSERT INTO OrderHisto (CompanyCode, Code, OrderDate, Amount) VALUES ('1', @p0, CAST(@p1 AS timestamp), CAST(@p2 AS numeric))", r)
        Next
        MainWindow()
        Dim frm As New GUIGClient.mdiOrderHisto With {.Create = True}
        frm.Show()
        Pump()
        frm.GcmbCalendar.BoundText = "RTCAL"
        frm.chkDetailGroup.Checked = False
        Dim v = Viewer(Sub() frm.cmdReport.PerformClick())
        Dim p1 = D("2093-02-01").DateFormatString & " - " & D("2093-02-10").DateFormatString
        Dim p2 = D("2093-02-20").DateFormatString & " - " & D("2093-02-28").DateFormatString
        Assert.Equal({p1 & "|5.00", p2 & "|3.00", "Total|8.00"}, Lines(v, "Period", "Amount"))
        Assert.Contains("Calendar: RTCAL Test calendar", v.Controls("txtHeader").Text)
        v.Close()
        frm.Close()
    End Sub

    ''' <summary>Miles as the window calls it, no grouping, with detail: equal keeps the values of
    ''' its comma list, not equal drops them, and both together in two collections.</summary>
    <Fact>
    Public Sub MilesJournalKeepsTheRowsTheCriteriaAllow()
        SignIn()
        Exec("DELETE FROM MilesHisto WHERE Code LIKE 'RTM%'")
        For Each r In {({"RTM1", "2094-03-01 10:00", "MA", "EARN", "10"}), ({"RTM2", "2094-03-01 11:00", "MB", "EARN", "20"}), ({"RTM3", "2094-03-01 12:00", "MC", "SPEND", "-5"}), ({"RTM4", "2094-03-01 13:00", "MA", "ADJ", "1"})}
            Exec("INSERT INTO MilesHisto (CompanyCode, Code, OperationDate, ClientCode, OperationType, Miles) VALUES ('1', @p0, CAST(@p1 AS timestamp), @p2, @p3, CAST(@p4 AS integer))", r)
        Next
        Dim run = Function(codes As GReportClient.GCollectionGCriteria, typeOpe As GReportClient.GCollectionGCriteria)
                      Dim R As New GReportClient.GReportMileHisto
                      Assert.True(R.Make(GUIGClient.GGlobal.UI.Company.Code, codes, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, typeOpe, D("2094-03-01"), D("2094-03-01 23:59:59"), Nothing, 0, 0, 0, 1, True, True, Nothing))
                      R.Header(GUIGClient.GGlobal.UI.Company, "", codes, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, typeOpe, D("2094-03-01"), D("2094-03-01"), Nothing)
                      Dim v = Viewer(Sub() R.Edit(0, 0, 0, 0, 1, True, True, New GBasic.GBString, Nothing))
                      Dim result = Lines(v, "Client code", "Miles")
                      v.Close()
                      Return result
                  End Function
        Assert.Equal({"MA|10", "MB|20", "MA|1", "|31"}, run(Crit(True, "MA, MB"), Nothing))
        Assert.Equal({"MA|10", "MB|20", "|30"}, run(Nothing, Crit(False, "SPEND,ADJ")))
        Assert.Equal({"MA|10", "MC|-5", "|5"}, run(Crit(True, "MA,MC"), Crit(False, "ADJ")))
    End Sub

    ''' <summary>Payments on orders as the window calls it: nothing matches, so the viewer shows the
    ''' header, with each criterion as the windows summarise it, and no row.</summary>
    <Fact>
    Public Sub PaymentOrdersJournalWithNoMatchingRowShowsTheHeaderOnly()
        SignIn()
        Exec("INSERT INTO PaymentOrderHisto (CompanyCode, Code, PaymentDate, ClientCode, Status, Amount) VALUES ('1', 'RTQ1', '2095-01-01', 'A', 'NEW', 1) ON CONFLICT DO NOTHING")
        Dim status = Crit(True, "RTNONE")
        Dim codes = Crit(False, "A, B")
        Dim R As New GReportClient.GReportPaymentOrderHisto
        Assert.True(R.Make(GUIGClient.GGlobal.UI.Company.Code, Nothing, codes, Nothing, Nothing, Nothing, status, Nothing, D("2095-01-01"), D("2095-01-01 23:59:59"), Nothing, EPHCustomer, EPHCustomer, EPHCustomer, 1, True, True, Nothing))
        R.Header(GUIGClient.GGlobal.UI.Company, "", codes, Nothing, Nothing, Nothing, status, Nothing, Nothing, D("2095-01-01"), D("2095-01-01"), Nothing)
        Dim v = Viewer(Sub() R.Edit(0, EPHCustomer, EPHCustomer, EPHCustomer, 1, True, True, New GBasic.GBString, Nothing))
        Assert.Empty(Lines(v, "Amount"))
        Assert.Equal({"Company: 1 Demo company", "Period: " & D("2095-01-01").DateFormatString & " - " & D("2095-01-01").DateFormatString, "Client code: (-)A,(-)B", "Order status: RTNONE"},
                     v.Controls("txtHeader").Text.Split({vbCrLf}, StringSplitOptions.None).Skip(1))
        v.Close()
    End Sub

    ''' <summary>The cloned-badges window's Display: the company's badges cloned in the period,
    ''' the end day whole, and their number.</summary>
    <Fact>
    Public Sub ClonedBadgesWindowListsTheBadgesOfThePeriod()
        SignIn()
        Exec("DELETE FROM ClonedBadge WHERE Code LIKE 'RTD%'")
        For Each r In {({"1", "RTD1", "2096-06-01 09:00", "RTB1"}), ({"1", "RTD2", "2096-06-03 18:00", "RTB2"}), ({"1", "RTD3", "2096-06-04 00:00", "RTB3"}), ({"2", "RTD4", "2096-06-02", "RTB4"})}
            Exec("INSERT INTO ClonedBadge (CompanyCode, Code, CloneDate, Badge, ClientCode) VALUES (@p0, @p1, CAST(@p2 AS timestamp), @p3, 'C')", r)
        Next
        MainWindow()
        Dim frm As New GUIGClient.mdiDupBadges
        frm.Show()
        Pump()
        frm.mskDateDeb.Text = D("2096-06-01").DateFormatString
        frm.mskDateEnd.Text = D("2096-06-03").DateFormatString
        Dim v = Viewer(Sub() frm.cmdReport.PerformClick())
        Assert.Equal({"2096-06-01 09:00|RTB1|1", "2096-06-03 18:00|RTB2|1", "Total||2"}, Lines(v, "Date", "Badge", "Badges"))
        v.Close()
        frm.Close()
    End Sub
End Class
