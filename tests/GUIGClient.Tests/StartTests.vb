Option Strict Off
Option Explicit On
Imports Xunit

''' <summary>The start: the libraries' Init on the shipped settings, and the sign-in.</summary>
Public Class StartTests

    ''' <summary>
    ''' Checks what EnsureStarted leaves behind on the shipped settings: the GGC connection is up,
    ''' message (3, 1) reads OK once its "&amp;" access-key marks are removed, ReturnList is on, and
    ''' the help file path ends with the client's help file.
    ''' </summary>
    <Fact>
    Public Sub InitReadsTheShippedSettings()
        EnsureStarted()
        Dim UI = GUIGClient.GGlobal.UI
        Assert.True(GGCLient.GGCGlobal.GGC.IsConnected)
        Assert.Equal("OK", GUIGClient.GGlobal.MMessage.FindMessage(3, 1).Replace("&", ""))
        Assert.True(UI.ReturnList)
        Assert.EndsWith("GUIGClient.hlp.txt", GUIGClient.GGlobal.MHelp.FileName)
    End Sub

    ''' <summary>frmConnect: a wrong password shows the error and keeps the dialog open; a cashier
    ''' without the CRM right is refused; the right password closes it with OK.</summary>
    <Fact>
    Public Sub ConnectDialogSignsIn()
        EnsureStarted()
        ' NORIG is given no CashierRight rows here, so its correct password still fails on the CRM
        ' right, and ON CONFLICT DO NOTHING lets reruns reuse the row.
        Exec("INSERT INTO Cashier (CompanyCode, Code, Password, Name, Surname, IsAdmin) VALUES ('1', 'NORIG', 'x', 'No', 'Right', false) ON CONFLICT DO NOTHING")
        Dim frm As New GUIGClient.frmConnect
        frm.Show()
        Pump()
        frm.GComboExp.BoundText = "1"
        ' Each failed attempt must raise exactly one message box and leave the dialog undisposed;
        ' NORIG comes last because the right check below reads GError.Current, which holds the
        ' latest error.
        For Each attempt In {({"CRM", "bad"}), ({"NORIG", "x"})}
            frm.mskUserCode.Text = attempt(0)
            frm.mskPassword.Text = attempt(1)
            Dim shown = Answering(DialogResult.OK, Sub() frm.cmdOK.PerformClick())
            Assert.Single(shown)
            Assert.False(frm.IsDisposed)
        Next
        Assert.Contains("SCustomerRelationshipManagement", GBasic.GError.Current.Message.Message)
        frm.mskUserCode.Text = "CRM"
        frm.mskPassword.Text = "crm"
        ' Not wrapped in Answering, since a successful OK is expected to open no message box that
        ' would block PerformClick.
        frm.cmdOK.PerformClick()
        Pump()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal("CRM", GUIGClient.GGlobal.UI.Cashier.Code.Value)
        Assert.False(GUIGClient.GGlobal.UI.Cashier.IsAdmin)
        Assert.Equal("Demo company", GUIGClient.GGlobal.UI.Company.Name.Value)
    End Sub
End Class

''' <summary>The main window: rights applied to menus and toolbar, and Exit.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MenusFollowTheCashierRightsAndExitSavesTheDates()
        EnsureStarted()
        Exec("INSERT INTO Cashier (CompanyCode, Code, Password, Name, Surname, IsAdmin) VALUES ('1', 'LIM', 'lim', 'Limited', 'Cashier', false) ON CONFLICT DO NOTHING")
        ' LIM gets the CRM, client and family rights only, so the client and family entries are
        ' enabled while parameters, preferences, orders and web login stay disabled.
        For Each r In {"SCustomerRelationshipManagement", "SCRMClientManagement", "SCRMFamilyManagement"}
            Exec("INSERT INTO CashierRight (CompanyCode, Cashier_Code, RightCode) VALUES ('1', 'LIM', @p0) ON CONFLICT DO NOTHING", r)
        Next
        SignIn("1", "LIM", "lim")
        Dim frm As New GUIGClient.frmClient
        frm.Show()
        Pump()
        Assert.Contains("Demo company", frm.Text)
        Assert.Equal("Client", frm.mnuClient.Text)
        Assert.True(frm.mnuClient.Enabled And frm.ToolStripButtonB2CCustomer.Enabled And frm.mnuFamily.Enabled)
        Assert.False(frm.mnuParam.Enabled Or frm.ToolStripButtonPreferences.Enabled Or frm.mnuOrder.Enabled Or frm.ToolStripButtonOrder.Enabled Or frm.mnuWebLogin.Enabled)
        Assert.False(frm.mnuMiles.Visible)
        ' No: the window stays open. Yes: it closes and the dates are written.
        Answering(DialogResult.No, Sub() frm.Close())
        Assert.False(frm.IsDisposed)
        ' A distinctive StartDate is set just before the confirmed close, so the INI read below
        ' shows that Exit wrote the current value.
        GUIGClient.GGlobal.UI.StartDate.Value = #1/2/2026#
        Answering(DialogResult.Yes, Sub() frm.Close())
        Assert.True(frm.IsDisposed)
        Dim ini As New GBasic.GConfig
        Dim d As Date
        ini.Init(GBasic.GBGlobal.GB.GLocalPath & "\LocalINI\GUIGClient.ini")
        Assert.True(ini.ReadDate("Parameters", "StartDate", d))
        Assert.Equal(#1/2/2026#, d)
        ' The confirmed close also clears the signed-in cashier's code.
        Assert.Equal("", GUIGClient.GGlobal.UI.Cashier.Code.Value)
    End Sub
End Class
