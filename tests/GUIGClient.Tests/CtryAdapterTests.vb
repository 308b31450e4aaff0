Option Strict Off
Option Explicit On
Imports Xunit

''' <summary>Configuration > DTA translation (frmCtryAdapter): links between the DTA countries and
''' the configured country list. The company licence option SDTAControl is always refused here,
''' so the rows are the DTA countries and the save writes the DTA to list direction.</summary>
Public Class CtryAdapterTests

    ''' <summary>Picks the value item of that code in column 1 of a row through the grid's
    ''' drop-down, as a user does.</summary>
    Private Shared Sub Pick(ByVal frm As GUIGClient.frmCtryAdapter, ByVal row As Integer, ByVal code As String)
        Dim view = frm.tdbCtry.Controls.OfType(Of DataGridView)().First()
        view.CurrentCell = view(1, row)
        view.BeginEdit(False)
        Dim drop = view.Controls.OfType(Of ComboBox)().First()
        drop.SelectedItem = drop.Items.Cast(Of C1.Win.C1TrueDBGrid.ValueItem)().First(Function(v) v.Value = code)
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(drop, {EventArgs.Empty})
        drop.DroppedDown = False
        view.Focus()
        Pump(100)
    End Sub

    ''' <summary>Picks for AT and CH, OK: every row with a value is linked (DE by the same-code
    ''' default), NL stays unlinked, GFlexTranslater finds the pick, and the window shows it again;
    ''' Delete on AT's cell, OK: its link is gone, and the window shows it empty.</summary>
    <Fact>
    Public Sub SaveLinksTheDTACountriesToTheListItems()
        SignIn("1", "ADMIN", "admin")
        Exec("DELETE FROM DTA2FlexTranslation WHERE DListType='COUNT'")
        Dim frm As New GUIGClient.frmCtryAdapter
        frm.Show()
        Pump()
        Assert.Equal("DE (Germany)", frm.tdbCtry.Columns(1).CellText(3))
        Pick(frm, 0, "FR")
        Pick(frm, 2, "IT")
        Dim shown = Answering(DialogResult.OK, Sub() frm.cmdOK.PerformClick())
        Assert.Single(shown)
        Assert.True(frm.IsDisposed)
        Assert.Equal("1 COUNTRY FR", Scalar("SELECT FCompanyCode || ' ' || FListCode || ' ' || FCode AS v FROM DTA2FlexTranslation WHERE DListType='COUNT' AND DCode='AT'"))
        Assert.Equal("DE", Scalar("SELECT FCode AS v FROM DTA2FlexTranslation WHERE DListType='COUNT' AND DCode='DE'"))
        Assert.Null(Scalar("SELECT FCode AS v FROM DTA2FlexTranslation WHERE DListType='COUNT' AND DCode='NL'"))
        Dim link As New GGCLient.GFlexTranslater
        Assert.True(link.Find(New GBasic.GBString("COUNT"), New GBasic.GBString("CH")))
        Assert.Equal("IT", link.FCode.Value)
        frm = New GUIGClient.frmCtryAdapter
        frm.Show()
        Pump()
        Assert.Equal("FR (France)", frm.tdbCtry.Columns(1).CellText(0))
        Dim view = frm.tdbCtry.Controls.OfType(Of DataGridView)().First()
        view.CurrentCell = view(1, 0)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New KeyEventArgs(Keys.Delete)})
        Assert.Single(Answering(DialogResult.OK, Sub() frm.cmdOK.PerformClick()))
        Assert.Null(Scalar("SELECT FCode AS v FROM DTA2FlexTranslation WHERE DListType='COUNT' AND DCode='AT'"))
        frm = New GUIGClient.frmCtryAdapter
        frm.Show()
        Pump()
        Assert.Equal("", frm.tdbCtry.Columns(1).CellText(0))
        Assert.Empty(Answering(DialogResult.Yes, Sub() frm.Close()))
    End Sub

    ''' <summary>A company without a configured country list: the window shows its error and
    ''' closes itself.</summary>
    <Fact>
    Public Sub NoConfiguredListShowsTheErrorAndCloses()
        Exec("UPDATE ClientConfig SET InfoListCountry=NULL WHERE CompanyCode='2'")
        SignIn("2", "OTHER", "other")
        Dim frm As New GUIGClient.frmCtryAdapter
        Dim shown = Answering(DialogResult.OK, Sub() frm.Show())
        Pump()
        Assert.Equal({GUIGClient.GGlobal.MMessage.FindMessage(205, 9)}, shown)
        Assert.True(frm.IsDisposed)
        Assert.Equal("No country list is configured for the company.", GBasic.GError.Current.Info)
    End Sub
End Class
