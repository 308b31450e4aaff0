Option Strict Off
Option Explicit On
Imports Xunit
Imports GGCLient.GDeclaration

''' <summary>The Parameters window (frmConfig) on a company of its own (57), which starts with no
''' client configuration row, so the other tests' configuration stays as it is.</summary>
Public Class ConfigTests

    Private Shared Sub SignInTestCompany()
        EnsureStarted()
        Exec("INSERT INTO Company (Code, Name) VALUES ('57', 'Config tests') ON CONFLICT DO NOTHING")
        Exec("INSERT INTO Cashier (CompanyCode, Code, Password, IsAdmin) VALUES ('57', 'CFG', 'cfg', true) ON CONFLICT DO NOTHING")
        Exec("INSERT INTO CardSystem (CompanyCode, Code, Label) VALUES ('57', 7, 'CF card') ON CONFLICT DO NOTHING")
        Exec("INSERT INTO MoreInfo (CompanyCode, Code, Label, InfoSys) VALUES ('57', 'CFAAAA', 'Config A', false), ('57', 'CFB', 'Config B', false) ON CONFLICT DO NOTHING")
        Exec("DELETE FROM ClientConfig WHERE CompanyCode='57'")
        Exec("DELETE FROM MoreInfoAutorised WHERE CompanyCode='57'")
        SignIn("57", "CFG", "cfg")
        ' frmConnect loads the card systems after the sign-in.
        GGCardSystem.GCSGlobal.GGCS.LoadCardSystemList(GUIGClient.GGlobal.UI.Cashier)
    End Sub

    Private Shared Function OpenConfig() As GUIGClient.frmConfig
        Dim frm As New GUIGClient.frmConfig
        frm.Show()
        Pump()
        Return frm
    End Function

    Private Shared Function Saved() As GGCLient.GClientConfig
        Dim c As New GGCLient.GClientConfig
        c.Find(New GBasic.GBString("57"))
        Return c
    End Function

    ''' <summary>Cancel after a change asks and saves nothing; OK saves the changes of three tabs
    ''' (an empty quote validity as 0), which the window shows again when reopened.</summary>
    <Fact>
    Public Sub OkSavesTheTabsAndCancelAsksAndDiscards()
        SignInTestCompany()
        Dim frm = OpenConfig()
        frm.chkMF_Town.Checked = True
        Assert.Single(Answering(DialogResult.Yes, Sub() frm.cmdCancel.PerformClick()))
        Assert.True(frm.IsDisposed)
        Assert.Null(Scalar("SELECT 1 AS v FROM ClientConfig WHERE CompanyCode='57'"))
        Assert.False(GGCLient.GGCGlobal.GGC.CConfig.MandatoryFields.Town)

        frm = OpenConfig()
        frm.cboCardSystem.SelectedIndex = 1
        frm.optMoreCard.Checked = True
        frm.chkMF_Town.Checked = True
        frm.GEcboOrderInvoice.BoundText = "1"
        frm.txtOrderInvoiceTitle.Text = "CF note"
        frm.mskQuoteValidity.Text = ""
        frm.cmdOK.PerformClick()
        Pump()
        Assert.True(frm.IsDisposed)
        Dim c = Saved()
        Assert.Equal("7", c.CardSystemCode.Value)
        Assert.Equal(ECardQuantity.MoreCard, c.CardQuantity)
        Assert.True(c.MandatoryFields.Town)
        Assert.Equal(EOrderInvoice.Invoice, c.OrderInvoice)
        Assert.Equal("CF note", c.OrderInvoiceTitle.Value)
        Assert.Equal(0, c.QuoteValidityNumberOfRU)

        frm = OpenConfig()
        Assert.Equal("CF card", frm.cboCardSystem.Text)
        Assert.True(frm.optMoreCard.Checked And frm.chkMF_Town.Checked)
        Assert.Equal("1", frm.GEcboOrderInvoice.BoundText)
        Assert.Equal("CF note", frm.txtOrderInvoiceTitle.Text)
        frm.Close()
    End Sub

    ''' <summary>The delivery-note options: 1024 plus one bit per box, kept with the title for the
    ''' big format (0) and without it for the small one; reopened, the boxes follow the saved bits.</summary>
    <Fact>
    Public Sub DeliveryNoteFlagsGoToTheChosenFormat()
        SignInTestCompany()
        Dim frm = OpenConfig()
        frm.GEcboOrderInvoice.BoundText = "1"
        frm.GEComboFormat.BoundText = "0"
        frm.chkCorporateName.Checked = True
        frm.chkAddress.Checked = True
        frm.chkOnCredit.Checked = True
        frm.txtOrderInvoiceTitle.Text = "Big"
        frm.cmdOK.PerformClick()
        Dim c = Saved()
        Assert.Equal(1024 + 2 + 4 + 128, CInt(c.BigOrderInvoice))
        Assert.Equal(0, CInt(c.SmallOrderInvoice))
        Assert.Equal("Big", c.OrderInvoiceTitle.Value)

        frm = OpenConfig()
        Assert.Equal("0", frm.GEComboFormat.BoundText)
        frm.GEComboFormat.BoundText = "1"
        For Each box In {frm.chkLogo, frm.chkCorporateName, frm.chkAddress, frm.chkSiret, frm.chkTaxId, frm.chkAddressee, frm.chkKeycardNumber, frm.chkOnCredit}
            box.Checked = Not box.Checked
        Next
        frm.cmdOK.PerformClick()
        c = Saved()
        Assert.Equal(1024 + 1 + 8 + 16 + 32 + 64, CInt(c.SmallOrderInvoice))
        Assert.Equal(0, CInt(c.BigOrderInvoice))
        Assert.Equal("", c.OrderInvoiceTitle.Value)

        frm = OpenConfig()
        Assert.Equal("1", frm.GEComboFormat.BoundText)
        Assert.True(frm.chkLogo.Checked And frm.chkKeycardNumber.Checked)
        Assert.False(frm.chkCorporateName.Checked Or frm.chkOnCredit.Checked)
        frm.Close()
    End Sub

    ''' <summary>The more-info tab: the authorised rows in the grid, the others in the list; Add asks
    ''' frmInfoClient for the client field and shows the row (a six-character code stays whole),
    ''' Delete removes one; OK saves the grid.</summary>
    <Fact>
    Public Sub MoreInfoAddAndDelete()
        SignInTestCompany()
        Exec("INSERT INTO MoreInfoAutorised (CompanyCode, Code, Label, InfoClient) VALUES ('57', 'CFB', 'Config B', 7)")
        Dim frm = OpenConfig()
        Assert.Equal("CFB Config B", frm.ListMoreInfo.Columns(0).CellText(0))
        Assert.Equal({"CFAAAAConfig A"}, frm.lstMoreInfo.Items.Cast(Of String)())

        frm.SSTab1.SelectedTab = frm._SSTab1_TabPage4
        frm.lstMoreInfo.SelectedIndex = 0
        Dim shown = Answering(DialogResult.Cancel, Sub() frm.cmdAdd.PerformClick(),
                              Function(f)
                                  Dim dlg = DirectCast(f, GUIGClient.frmInfoClient)
                                  Assert.Equal("Mobile number", dlg.GEcboCorrespondTo.Items(5).ToString())
                                  dlg.GEcboCorrespondTo.BoundText = CStr(EInfoClient.MobilNumber)
                                  dlg.cmdOK.PerformClick()
                                  Return True
                              End Function)
        Assert.Single(shown)
        Assert.Equal(2, frm.ListMoreInfo.VisibleRows)
        Assert.Equal("Mobile number", frm.ListMoreInfo.Columns(3).CellText(1))
        Assert.Empty(frm.lstMoreInfo.Items)

        frm.ListMoreInfo.Bookmark = 0
        Answering(DialogResult.Yes, Sub() frm.cmdDelete.PerformClick())
        Assert.Equal(1, frm.ListMoreInfo.VisibleRows)
        Assert.Equal("CFB Config B", frm.lstMoreInfo.Items(0))
        frm.cmdOK.PerformClick()
        Assert.Equal("CFAAAA Config A 6", Scalar("SELECT string_agg(Code || ' ' || Label || ' ' || InfoClient, ',') AS v FROM MoreInfoAutorised WHERE CompanyCode='57'"))
    End Sub
End Class
