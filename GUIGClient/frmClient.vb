' Runs the main window of the client application. On load it fills every menu caption and toolbar
' tooltip from the message table, sets the icon, title, status bar and an optional background
' picture, and seeds GGlobal.CurRows with one empty row per history list. It then enables or hides
' menu items and toolbar buttons from the cashier's and the company's permission keys. Menu
' handlers do one of three things: open a modal dialog, pass a call mode, permission flags and the
' DisplayStatus callback to the shared client-window object, or bring an already open history
' window to the front by searching the shared MDIs collection. DefInstance keeps one default form
' and rebuilds it after disposal. Closing asks for confirmation unless the dongle timer started
' it, and Closed saves UI state, disconnects the cashier and stops the printing task.
Partial Friend Class frmClient
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each value is a message number passed with group 1 to MMessage.FindMessage, so it must equal
    ''' the number the message source uses. The numbering is not contiguous: it jumps from 5 to 10
    ''' and from 38 to 40, so adding an entry means picking the exact number expected rather than
    ''' the next free one.
    ''' </summary>
    Private Enum ELabel
        EmnuConfig = 1
        EmnuParam = 2
        EmnuExit = 3
        Emnuclient = 4
        EmnuclientUpd = 5
        EmnuHelp = 10
        EmnuMainHelp = 11
        EmnuAbout = 12
        EmnuUtil = 13
        EmnuUtilCode = 14
        EmnuUtilRenum = 15
        ''' <summary>
        ''' The entries from ETitleBox to EUtilMess4 supply the box title and the confirmation and
        ''' result texts of the renumbering prompt in mnuUtilRenum_Click, not menu captions.
        ''' </summary>
        ETitleBox = 16
        EUtilMess1 = 17
        EUtilMess2 = 18
        EUtilMess3 = 19
        EUtilMess4 = 20
        ''' <summary>
        ''' The entries ending in TTT are tooltip texts that LoadMessage puts on the toolbar
        ''' buttons.
        ''' </summary>
        EcmdConfigTTT = 21
        EcmdClientTTT = 22

        EmnuReport = 23
        EmnuSaleHisto = 24
        EmnuOpen = 25
        EmnuModel = 26
        EcmdPaymentHisto = 27
        EmnuOrder = 28
        EmnuOrderSale = 29
        EmnuOrderPayment = 30
        EcmdOrderTTT = 31
        EcmdPayOrderTTT = 32
        EmnuOrderHisto = 33
        EmnuPayOrderHisto = 34
        EmnuClientFollow = 35
        EmnuFamily = 36
        EcmdFamilyTTT = 37
        EmnuMailing = 38
        EmnuOrderArchive = 40
        EmnuDupBadges = 41
        EmnuLimit = 42
        EcmdLimitTTT = 43
        EmnuLimitPopulation = 44
        EmnuLimitOrder = 45
        EmnuLimitPaymentOrder = 46
        EmnuDTATranslation = 47
        EmnuMiles = 48
        EmnuMilesCredit = 49
        EmnuMilesDebit = 50
        EmnuMilesReset = 51
        EmnuMilesHisto = 52
        EmnuWebLogin = 53
    End Enum

    ''' <summary>
    ''' Holds the default form. The constructor stores the first frmClient built here, so
    ''' DefInstance hands back the window actually on screen instead of creating a second one.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmClient
    ''' <summary>
    ''' Set to True only for the duration of the construction inside the DefInstance getter.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Public MDIKey As Integer
    ''' <summary>
    ''' Wraps StatusBar1 and is created in Load, so DisplayStatus and the status write at the end of
    ''' Load depend on Load having run first.
    ''' </summary>
    Public MyStatusBar As GUI.GStatusBar
    ''' <summary>
    ''' Load assigns this form to its Frm member before calling Title, because Title acts on that
    ''' form.
    ''' </summary>
    Public MyForm As New GUI.GForm
    Private StatusMessage As String
    ''' <summary>
    ''' Set by tmrDongle_Tick just before it calls Close, so the Closing handler skips the quit
    ''' confirmation for a dongle shutdown.
    ''' </summary>
    Private bUnloadBecauseDongle As Boolean

    ''' <summary>
    ''' Shared list of open child windows. GetOpenMdisOfType filters it by exact runtime type, and
    ''' tmrDongle_Tick checks the dongle only while it holds no entries.
    ''' </summary>
    Public Shared MDIs As New Collection

    ''' <summary>
    ''' The first instance registers itself as the default only when no default exists yet.
    ''' InitializeComponent runs afterwards, so the designer controls exist before the Load handler
    ''' touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            m_vb6FormDefInstance = Me
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The getter creates the form lazily. If no default exists, or the stored one is disposed (for
    ''' example, after the main window was closed), it builds a new frmClient and stores it. The
    ''' setter lets callers replace the default directly.
    ''' </summary>
    Public Shared Property DefInstance() As frmClient
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmClient()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the value the getter returns.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmClient)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The order of steps matters here. LoadMessage sets the captions, MyForm.Frm must be set
    ''' before Title, and MyStatusBar must exist before the status write near the end. Permission
    ''' checks follow a disable-first pattern, so an item stays off unless a key grants it.
    ''' </summary>
    Private Sub frmClient_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim EmptyRow As String

        ' Takes the window icon from the application registry entry for this application.
        Icon = UpgradeSupport.GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.eGClient)

        LoadMessage()

        MyForm.Frm = Me
        ' The title combines the application, the company name and the cashier's surname and name
        ' joined by one space. The last argument is left empty.
        MyForm.Title(GPLApplication.ApplicationEnum.eGClient, GGlobal.UI.Company.Name.Value, GGlobal.UI.Cashier.Surname.Value & " " & GGlobal.UI.Cashier.Name.Value, "")
        MyStatusBar = New GUI.GStatusBar(StatusBar1)
        ' Calcul de l'image de fond
        If GGlobal.UI.Cashier.IsAdmin = False Then
            ' The background picture applies only to non-admin cashiers. Resume Next means a file
            ' that cannot be read as an image leaves the default background instead of aborting
            ' Load, and the matching GoTo 0 below restores normal error handling.
            On Error Resume Next
            ' The whitespace and File.Exists checks skip the load when no picture is configured or
            ' the path is missing.
            If Not String.IsNullOrWhiteSpace(GGlobal.UI.PictureName) AndAlso System.IO.File.Exists(GGlobal.UI.PictureName) Then
                Me.BackgroundImage = Image.FromFile(GGlobal.UI.PictureName)
            End If
            On Error GoTo 0
        End If

        ' CurRows is rebuilt on every load with one empty string per history list. Each key is the
        ' domain's enum number as trimmed text: Str returns " 3" for 3 and Trim makes it "3".
        ' Collection.Add throws on a duplicate key, so no two of these domains may share a value.
        EmptyRow = ""
        GGlobal.CurRows = New Collection
        GGlobal.CurRows.Add(EmptyRow, Trim(Str(GDeclaration.EUIClientDomain.EUICDSaleHistoList)))
        GGlobal.CurRows.Add(EmptyRow, Trim(Str(GDeclaration.EUIClientDomain.EUICDPaymentHistoList)))
        GGlobal.CurRows.Add(EmptyRow, Trim(Str(GDeclaration.EUIClientDomain.EUICDOrderHistoList)))
        GGlobal.CurRows.Add(EmptyRow, Trim(Str(GDeclaration.EUIClientDomain.EUICDPaymentOrderHistoList)))
        GGlobal.CurRows.Add(EmptyRow, Trim(Str(GDeclaration.EUIClientDomain.EUICDMilesHistoList)))

        ' Configuration items are enabled for the SCRMConfig key or for the cashier code ADMIN. Or
        ' evaluates both conditions.
        mnuParam.Enabled = False
        ToolStripButtonPreferences.Enabled = False
        mnuDTATranslation.Enabled = False
        If GGlobal.UI.Cashier.Allow("SCRMConfig") Or GGlobal.UI.Cashier.Code.Value = "ADMIN" Then
            mnuDTATranslation.Enabled = True
            mnuParam.Enabled = True
            ToolStripButtonPreferences.Enabled = True
        End If

        ' The client menu and its toolbar shortcut both follow the SCRMClientManagement key.
        mnuClient.Enabled = False
        ToolStripButtonB2CCustomer.Enabled = False
        If GGlobal.UI.Cashier.Allow("SCRMClientManagement") Then
            mnuClient.Enabled = True
            ToolStripButtonB2CCustomer.Enabled = True
        End If

        ' Only these four items are disabled first. mnuOrderSale, mnuOrderPayment and
        ' mnuOrderArchive are set only inside the branch, so without SCRMOrderManagement they keep
        ' their designer Enabled value.
        mnuOrder.Enabled = False
        mnuOrderHisto.Enabled = False
        mnuPayOrderHisto.Enabled = False
        mnuClientFollow.Enabled = False
        If GGlobal.UI.Cashier.Allow("SCRMOrderManagement") Then
            mnuOrder.Enabled = True
            mnuOrderSale.Enabled = True
            mnuOrderPayment.Enabled = True
            mnuOrderHisto.Enabled = True
            mnuPayOrderHisto.Enabled = True
            mnuClientFollow.Enabled = True
            ' Archiving needs both the order-management key and SCRMOMArchive.
            mnuOrderArchive.Enabled = GGlobal.UI.Cashier.Allow("SCRMOMArchive")
        End If
        ' The order and payment-order toolbar buttons mirror the parent mnuOrder item, not its
        ' sub-items.
        ToolStripButtonOrder.Enabled = mnuOrder.Enabled
        ToolStripButtonPaymentOrder.Enabled = mnuOrder.Enabled

        mnuFamily.Enabled = GGlobal.UI.Cashier.Allow("SCRMFamilyManagement")
        ToolStripButtonFamily.Enabled = mnuFamily.Enabled

        ' Miles menus are shown only when the company holds SEPLoyaltyMilesCard. The update items
        ' also need the cashier's SCRMManualMilesManagement key. Credit and debit share
        ' SCRMMMUpdate, while reset needs SCRMMMReset.
        mnuMiles.Visible = GGlobal.UI.Company.Allow("SEPLoyaltyMilesCard")
        mnuMilesCredit.Enabled = False
        mnuMilesDebit.Enabled = False
        mnuMilesReset.Enabled = False
        If GGlobal.UI.Cashier.Allow("SCRMManualMilesManagement") Then
            mnuMilesCredit.Enabled = GGlobal.UI.Cashier.Allow("SCRMMMUpdate")
            mnuMilesDebit.Enabled = mnuMilesCredit.Enabled
            mnuMilesReset.Enabled = GGlobal.UI.Cashier.Allow("SCRMMMReset")
        End If
        ' Visibility of the miles history submenu also depends on the company key, not on a
        ' cashier key.
        mnuMilesHisto.Visible = GGlobal.UI.Company.Allow("SEPLoyaltyMilesCard")

        mnuDupBadges.Enabled = GGlobal.UI.Cashier.Allow("SCRMCMCloneCard")

        ' The filter button copies mnuLimit.Enabled, which Load never changes, so the button takes
        ' the designer value.
        ToolStripButtonFilter.Enabled = mnuLimit.Enabled

        mnuWebLogin.Enabled = GGlobal.UI.Cashier.Allow("SCRMMWebServer")
        ' Writes through DefInstance, which is this form when it was the first frmClient
        ' constructed. Its MyStatusBar was created earlier in this handler.
        DefInstance.MyStatusBar.State(GDeclaration.ES_MESSAGE, UpgradeSupport.GGPLApplication_definst.GetApplicationTitle(GPLApplication.ApplicationEnum.eGClient))

        ' Last step of loading: asks the client-window object to compute client totals for the
        ' current company.
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.CalculateTotalClient(GGlobal.UI.Company.Code)
    End Sub

    ''' <summary>
    ''' Any answer other than Yes to the quit prompt cancels the close. The prompt is skipped when
    ''' the dongle timer requested the close.
    ''' </summary>
    Private Sub frmClient_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If bUnloadBecauseDongle = False Then
            If GUI.GMessageBox.Display(GUI.GDeclaration.ETypeMessageBox.ETQuit) <> MsgBoxResult.Yes Then
                ' on annule
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only once a close has gone through. It saves UI state, disconnects the cashier and
    ''' stops the printing task, passing False to StopTskPrinting.
    ''' </summary>
    Private Sub frmClient_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        GGlobal.UI.Save()
        GGlobal.UI.Cashier.Disconnect()
        GDevice.GTskPrinting.StopTskPrinting(False)
    End Sub
    ''' <summary>
    ''' Every Popup handler in this form forwards to the matching Click handler, so opening an item
    ''' and clicking it act the same way.
    ''' </summary>
    Public Sub mnuAbout_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Popup
        mnuAbout_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Shows the shared About box for this application.
    ''' </summary>
    Public Sub mnuAbout_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        UpgradeSupport.GUIGUIGlobal_definst.GU.ShowAbout(GPLApplication.ApplicationEnum.eGClient)
    End Sub
    Public Sub mnuClient_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClient.Popup
        mnuClient_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Opens the client window in EeALL mode with an empty phone number. DisplayStatus is passed as
    ''' the callback, so that window's messages appear on this form's status bar. SCRMCMUpdate is
    ''' passed twice, in the third and eighth positions. DelPrintClient is set to True before the
    ''' call.
    ''' </summary>
    Public Sub mnuClient_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClient.Click
        Dim CurPhoneNumber As New GBasic.GBString


        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
        CurPhoneNumber.Value = ""
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.SCashier = GGlobal.UI.Cashier
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeALL, Nothing, "", True, 0, Nothing)
    End Sub
    Public Sub mnuClientFollow_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClientFollow.Popup
        mnuClientFollow_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Same call as mnuClient_Click but in EeFollup mode, with SCRMOrderManagement in the two
    ''' positions where mnuClient_Click passes SCRMCMUpdate. GRC.Init runs first.
    ''' </summary>
    Public Sub mnuClientFollow_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuClientFollow.Click
        Dim Rpt As New GReportClient.GReportClientFollowup
        Dim CurPhoneNumber As New GBasic.GBString

        CurPhoneNumber.Value = ""
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
        ' The wait cursor stays on for the duration of the ShowClient call and is reset once it
        ' returns.
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        UpgradeSupport.GReportClientGRCGlobal_definst.GRC.Init()
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMOrderManagement"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMOrderManagement"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeFollup, Nothing, "", True, 0, Nothing)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub mnuDupBadges_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuDupBadges.Popup
        mnuDupBadges_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Keeps at most one duplicate-badges window from this menu. If one is already open it is
    ''' restored from minimized and focused; otherwise a new one is created.
    ''' </summary>
    Public Sub mnuDupBadges_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuDupBadges.Click
        Dim frm As mdiDupBadges = frmClient.IsOpenDupBadge
        If Not frm Is Nothing Then
            frm.WindowState = System.Windows.Forms.FormWindowState.Normal
            frm.Focus()
        Else
            frm = New mdiDupBadges
            frm.Show()
        End If
    End Sub
    Public Sub mnuExit_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Close raises Closing, so the quit confirmation still applies to this menu item.
    ''' </summary>
    Public Sub mnuExit_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    Public Sub mnuFamily_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuFamily.Popup
        mnuFamily_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Opens the family window in EeFamilyCreate mode. Both the Cashier object and its
    ''' SCRMFamilyManagement flag are passed.
    ''' </summary>
    Public Sub mnuFamily_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuFamily.Click
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowFamily(AddressOf DisplayStatus, GGCLient.GDeclaration.ECallMode.EeFamilyCreate, GGlobal.UI.Company.Code, GGlobal.UI.Cashier, GGlobal.UI.Cashier.Allow("SCRMFamilyManagement"))
    End Sub
    Public Sub mnuLimitOrder_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitOrder.Popup
        mnuLimitOrder_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' The three limit-list handlers differ only by criteria type and permission key. This one uses
    ''' the order state with SCRMOrderManagement.
    ''' </summary>
    Public Sub mnuLimitOrder_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitOrder.Click
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowLimitList(GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMOrderManagement"), GGCLient.GDeclaration.ERefCriteriaType.EeRCTOrderState)
    End Sub
    Public Sub mnuLimitPaymentOrder_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitPaymentOrder.Popup
        mnuLimitPaymentOrder_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Uses the payment-order due date, under the same order-management key.
    ''' </summary>
    Public Sub mnuLimitPaymentOrder_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitPaymentOrder.Click
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowLimitList(GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMOrderManagement"), GGCLient.GDeclaration.ERefCriteriaType.EeRCTPaymentOrderDueDate)
    End Sub
    Public Sub mnuLimitPopulation_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitPopulation.Popup
        mnuLimitPopulation_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Uses the client state with SCRMCMUpdate. The toolbar filter button also calls this handler.
    ''' </summary>
    Public Sub mnuLimitPopulation_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuLimitPopulation.Click
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowLimitList(GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGCLient.GDeclaration.ERefCriteriaType.EeRCTClientState)
    End Sub
    Public Sub mnuMailing_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuMailing.Popup
        mnuMailing_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Same client window in EeMailing mode, shown with a wait cursor.
    ''' </summary>
    Public Sub mnuMailing_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuMailing.Click
        Dim CurPhoneNumber As New GBasic.GBString
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
        CurPhoneNumber.Value = ""
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeMailing, Nothing, "", True, 0, Nothing)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub mnuMainHelp_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuMainHelp.Popup
        mnuMainHelp_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Passes this window's handle, converted to a 32-bit integer, as the owner of the help
    ''' display.
    ''' </summary>
    Public Sub mnuMainHelp_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuMainHelp.Click
        GGlobal.MHelp.Display(Me.Handle.ToInt32)
    End Sub
    Public Sub mnuModelOrderHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelOrderHisto.Popup
        mnuModelOrderHisto_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' The report-model dialogs open modally. Their menu items are enabled or disabled by the model
    ''' counts in mnuReport_Click.
    ''' </summary>
    Public Sub mnuModelOrderHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelOrderHisto.Click
        Dim frm As New frmOrderHistoList
        frm.ShowDialog()
    End Sub
    Public Sub mnuModelPaymentHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelPaymentHisto.Popup
        mnuModelPaymentHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuModelPaymentHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelPaymentHisto.Click
        Dim frm As New frmPaymentHistoList
        frm.ShowDialog()
    End Sub
    Public Sub mnuModelPayOrderHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelPayOrderHisto.Popup
        mnuModelPayOrderHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuModelPayOrderHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelPayOrderHisto.Click
        Dim frm As New frmPaymentOrderHistoList
        frm.ShowDialog()
    End Sub
    Public Sub mnuModelSaleHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelSaleHisto.Popup
        mnuModelSaleHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuModelSaleHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuModelSaleHisto.Click
        Dim frm As New frmSaleHistoList
        frm.ShowDialog()
    End Sub
    Public Sub mnuOpenOrderHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenOrderHisto.Popup
        mnuOpenOrderHisto_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Searches for an open order-history window whose trimmed RCode is empty. If one exists it is
    ''' restored and focused; otherwise a new window is created with Create set to True before Show.
    ''' </summary>
    Public Sub mnuOpenOrderHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenOrderHisto.Click
        Dim frm As mdiOrderHisto = IsOpenOrderHisto("")
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        If Not frm Is Nothing Then
            Cursor = System.Windows.Forms.Cursors.Default
            frm.WindowState = System.Windows.Forms.FormWindowState.Normal
            frm.Focus()
        Else
            frm = New mdiOrderHisto With {.Create = True}
            frm.Show()
        End If
    End Sub
    Public Sub mnuOpenPaymentHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenPaymentHisto.Popup
        mnuOpenPaymentHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuOpenPaymentHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenPaymentHisto.Click
        ' Same reuse pattern for the payment-history window, keyed on an empty code.
        Dim frm As mdiPaymentHisto = IsOpenPaymentHisto("")
        If Not frm Is Nothing Then
            Cursor = System.Windows.Forms.Cursors.Default
            frm.WindowState = System.Windows.Forms.FormWindowState.Normal
            frm.Focus()
        Else
            frm = New mdiPaymentHisto With {.Create = True}
            frm.Show()
        End If
    End Sub
    Public Sub mnuOpenPayOrderHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenPayOrderHisto.Popup
        mnuOpenPayOrderHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuOpenPayOrderHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenPayOrderHisto.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Same reuse pattern for the payment-order history window.
        Dim frm As mdiPaymentOrderHisto = IsOpenPaymentOrderHisto("")
        If Not frm Is Nothing Then
            Cursor = System.Windows.Forms.Cursors.Default
            frm.WindowState = System.Windows.Forms.FormWindowState.Normal
            frm.Focus()
        Else
            frm = New mdiPaymentOrderHisto With {.Create = True}
            frm.Show()
        End If
    End Sub
    Public Sub mnuOpenSaleHisto_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenSaleHisto.Popup
        mnuOpenSaleHisto_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuOpenSaleHisto_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenSaleHisto.Click
        ' Same reuse pattern for the sale-history window.
        Dim MyFrm As mdiSaleHisto = IsOpenSaleHisto("")
        If Not MyFrm Is Nothing Then
            MyFrm.WindowState = System.Windows.Forms.FormWindowState.Normal
            MyFrm.Focus()
        Else
            MyFrm = New mdiSaleHisto With {.Create = True}
            MyFrm.Show()
        End If
    End Sub
    Public Sub mnuOrderArchive_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderArchive.Popup
        mnuOrderArchive_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Client window in EeArchive mode, with SCRMOMArchive in both positions where mnuClient_Click
    ''' passes SCRMCMUpdate.
    ''' </summary>
    Public Sub mnuOrderArchive_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderArchive.Click
        Dim CurPhoneNumber As New GBasic.GBString
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        CurPhoneNumber.Value = ""
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMOMArchive"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMOMArchive"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeArchive, Nothing, "", True, 0, Nothing)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub mnuOrderPayment_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderPayment.Popup
        mnuOrderPayment_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Sets only DelPrintPay, then opens the payment-order list in EeOrderPayList mode with an
    ''' empty phone number.
    ''' </summary>
    Public Sub mnuOrderPayment_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderPayment.Click
        Dim CurPhoneNumber As New GBasic.GBString
        CurPhoneNumber.Value = ""
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintPay = True
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowPayOrderList(AddressOf DisplayStatus, GGCLient.GDeclaration.ECallMode.EeOrderPayList, GGlobal.UI.Company.Code, CurPhoneNumber, GGlobal.UI.Cashier, GGlobal.UI.Cashier.Allow("SCRMOrderManagement"))
    End Sub

    Public Sub mnuOrderSale_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderSale.Popup
        mnuOrderSale_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Sets both DelPrintOrder and DelPrintPay before opening the order list in EeOrderList mode.
    ''' The toolbar order button also calls this handler.
    ''' </summary>
    Public Sub mnuOrderSale_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderSale.Click
        Dim CurPhoneNumber As New GBasic.GBString
        CurPhoneNumber.Value = ""
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintOrder = True
        UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintPay = True
        UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowOrderList(AddressOf DisplayStatus, GGCLient.GDeclaration.ECallMode.EeOrderList, GGlobal.UI.Company.Code, CurPhoneNumber, GGlobal.UI.Cashier, GGlobal.UI.Cashier.Allow("SCRMOrderManagement"), "", False)
    End Sub
    Public Sub mnuParam_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuParam.Popup
        mnuParam_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Opens the same modal configuration dialog as the Preferences toolbar button.
    ''' </summary>
    Public Sub mnuParam_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuParam.Click
        Dim frm As New frmConfig
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fills captions from message group 1. The single Open label is reused for every history
    ''' submenu's open item, and the Model label is reused for every model item with " ..."
    ''' appended. The payment-history caption comes from EcmdPaymentHisto.
    ''' </summary>
    Private Sub LoadMessage()
        mnuConfig.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuConfig)
        mnuParam.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuParam)
        mnuExit.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuExit)
        mnuClient.Text = GGlobal.MMessage.FindMessage(1, ELabel.Emnuclient)
        mnuOrder.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOrder)
        mnuOrderSale.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOrderSale)
        mnuOrderPayment.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOrderPayment)
        mnuOrderArchive.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOrderArchive)
        mnuFamily.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuFamily)
        mnuMailing.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMailing)
        mnuMiles.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMiles)

        mnuHelp.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuHelp)
        mnuMainHelp.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMainHelp)
        mnuAbout.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuAbout)

        mnuReport.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuReport)

        mnuSaleHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuSaleHisto)
        mnuOpenSaleHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOpen)
        mnuModelSaleHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuModel) & " ..."
        mnuPaymentHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EcmdPaymentHisto)
        mnuOpenPaymentHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOpen)
        mnuModelPaymentHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuModel) & " ..."

        mnuOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOrderHisto)
        mnuOpenOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOpen)
        mnuModelOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuModel) & " ..."
        mnuPayOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuPayOrderHisto)
        mnuOpenPayOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOpen)
        mnuModelPayOrderHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuModel) & " ..."

        mnuMilesHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMilesHisto)
        mnuOpenMilesHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuOpen)
        mnuModelMilesHisto.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuModel) & " ..."

        mnuClientFollow.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuClientFollow)
        mnuDupBadges.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuDupBadges)

        mnuMilesCredit.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMilesCredit)
        mnuMilesDebit.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMilesDebit)
        mnuMilesReset.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuMilesReset)

        mnuLimit.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuLimit)
        mnuLimitPopulation.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuLimitPopulation)
        mnuLimitOrder.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuLimitOrder)
        mnuLimitPaymentOrder.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuLimitPaymentOrder)
        mnuDTATranslation.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuDTATranslation)
        mnuWebLogin.Text = GGlobal.MMessage.FindMessage(1, ELabel.EmnuWebLogin)
        ' These tooltips are set here even for buttons that Load disables afterwards.
        ToolStripButtonPreferences.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdConfigTTT)
        ToolStripButtonB2CCustomer.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdClientTTT)
        ToolStripButtonOrder.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdOrderTTT)
        ToolStripButtonPaymentOrder.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdPayOrderTTT)
        ToolStripButtonFamily.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdFamilyTTT)
        ToolStripButtonFilter.ToolTipText = GGlobal.MMessage.FindMessage(1, ELabel.EcmdLimitTTT)
    End Sub

    Public Sub mnuReport_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuReport.Popup
        mnuReport_Click(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Refreshes the model items each time the report menu is opened. A type whose count query
    ''' fails keeps its previous Enabled state. For example, a count of 2 enables the item and a
    ''' count of 0 disables it. The same nbr variable is reused for each report type.
    ''' </summary>
    Public Sub mnuReport_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuReport.Click
        Dim nbr As Integer
        If CountModels(GDeclaration.EReportType.ERTSaleHisto, nbr) Then
            mnuModelSaleHisto.Enabled = nbr > 0
        End If
        If CountModels(GDeclaration.EReportType.ERTPaymentHisto, nbr) Then
            mnuModelPaymentHisto.Enabled = nbr > 0
        End If
        If CountModels(GDeclaration.EReportType.ERTOrderHisto, nbr) Then
            mnuModelOrderHisto.Enabled = nbr > 0
        End If
        If CountModels(GDeclaration.EReportType.ERTPayOrderHisto, nbr) Then
            mnuModelPayOrderHisto.Enabled = nbr > 0
        End If
        If CountModels(GDeclaration.EReportType.ERTMilesHisto, nbr) Then
            mnuModelMilesHisto.Enabled = nbr > 0
        End If
    End Sub
    Public Sub mnuUtilCode_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        mnuUtilCode_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Opens the client-code dialog modally.
    ''' </summary>
    Public Sub mnuUtilCode_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim frm As New frmCodeCli
        frm.ShowDialog()
    End Sub
    Public Sub mnuUtilRenum_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        mnuUtilRenum_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Asks for confirmation first. The first message is upper-cased and the second is added on a
    ''' new line. Only on Yes does it copy the company code into GGC.CompanyCode and call
    ''' RenumClient with an empty selection collection, then report success or failure with
    ''' EUtilMess3 or EUtilMess4.
    ''' </summary>
    Public Sub mnuUtilRenum_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim MySelects As New Collection
        Dim CtrlCode As New GBasic.GBString
        Dim Message, MTitle As String

        MTitle = GGlobal.MMessage.FindMessage(1, ELabel.ETitleBox)

        Message = GGlobal.MMessage.FindMessage(1, ELabel.EUtilMess1)
        Message = UCase(Message)
        Message = Message & vbLf & GGlobal.MMessage.FindMessage(1, ELabel.EUtilMess2)
        ' DefaultButton2 makes No the default answer, so pressing Enter does not start the
        ' renumbering.
        If MsgBox(Message, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MTitle) = MsgBoxResult.Yes Then
            UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CompanyCode.Value = GGlobal.UI.Company.Code.Value
            If UpgradeSupport.GGCLientGGCGlobal_definst.GGC.RenumClient(MySelects) Then
                Message = GGlobal.MMessage.FindMessage(1, ELabel.EUtilMess3)
            Else
                Message = GGlobal.MMessage.FindMessage(1, ELabel.EUtilMess4)
            End If
            MsgBox(Message, MsgBoxStyle.OkOnly, MTitle)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first open duplicate-badges window, or Nothing if there is none. No code is
    ''' compared.
    ''' </summary>
    Public Shared Function IsOpenDupBadge() As mdiDupBadges
        Dim Frm As mdiDupBadges

        For Each Frm In frmClient.GetOpenMdisOfType(GetType(mdiDupBadges))
            Return Frm
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first window in MDIs order whose trimmed RCode equals the trimmed code, so " 12
    ''' " matches "12". It returns Nothing when no window matches. The typed loop variable is safe
    ''' because GetOpenMdisOfType returns only this exact type.
    ''' </summary>
    Public Shared Function IsOpenPaymentHisto(ByVal code As String) As mdiPaymentHisto
        Dim MyFrm As mdiPaymentHisto

        For Each MyFrm In frmClient.GetOpenMdisOfType(GetType(mdiPaymentHisto))
            If Trim(MyFrm.RCode.Value) = Trim(code) Then
                Return MyFrm
            End If
        Next
        ' aucun trouve
        Return Nothing
    End Function
    ''' <summary>
    ''' Same lookup for miles-history windows.
    ''' </summary>
    Public Shared Function IsOpenMilesHisto(ByVal code As String) As mdiMilesHisto
        Dim MyFrm As mdiMilesHisto

        For Each MyFrm In frmClient.GetOpenMdisOfType(GetType(mdiMilesHisto))
            If Trim(MyFrm.RCode.Value) = Trim(code) Then
                Return MyFrm
            End If
        Next
        ' aucun trouve
        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup for sale-history windows.
    ''' </summary>
    Public Shared Function IsOpenSaleHisto(ByVal code As String) As mdiSaleHisto
        Dim MyFrm As mdiSaleHisto

        For Each MyFrm In frmClient.GetOpenMdisOfType(GetType(mdiSaleHisto))
            If Trim(MyFrm.RCode.Value) = Trim(code) Then
                Return MyFrm
            End If
        Next

        ' aucun trouve
        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup for order-history windows.
    ''' </summary>
    Public Shared Function IsOpenOrderHisto(ByVal code As String) As mdiOrderHisto
        Dim MyFrm As mdiOrderHisto

        For Each MyFrm In frmClient.GetOpenMdisOfType(GetType(mdiOrderHisto))
            If Trim(MyFrm.RCode.Value) = Trim(code) Then
                Return MyFrm
            End If
        Next

        ' aucun trouve
        Return Nothing
    End Function
    ''' <summary>
    ''' Same lookup for payment-order history windows.
    ''' </summary>
    Public Shared Function IsOpenPaymentOrderHisto(ByVal code As String) As mdiPaymentOrderHisto
        Dim MyFrm As mdiPaymentOrderHisto

        For Each MyFrm In frmClient.GetOpenMdisOfType(GetType(mdiPaymentOrderHisto))
            If Trim(MyFrm.RCode.Value) = Trim(code) Then
                Return MyFrm
            End If
        Next

        ' aucun trouve
        Return Nothing
    End Function
    ''' <summary>
    ''' Compares runtime types with Is, so an instance of a subclass of mditype is not included.
    ''' Each call returns a new collection, which is empty when nothing matches.
    ''' </summary>
    Public Shared Function GetOpenMdisOfType(ByVal mditype As Type) As Collection
        Dim col As New Collection
        For Each f As Object In MDIs
            If f.GetType Is mditype Then col.Add(f)
        Next
        Return col
    End Function

''' <summary>
''' Counts report models for the current company and one report type. VBtoSQLEgal is appended right
''' after the column name, so it supplies the comparison operator and value. RType is compared to
''' the enum's integer value concatenated into the text. The function returns the result of
''' ExecuteQueryWithResult, and nbr is overwritten from the Nbr column whenever a result set comes
''' back.
''' </summary>
Private Function CountModels(ByRef ReportType As GDeclaration.EReportType, ByRef nbr As Integer) As Boolean
    Dim Rs As GBasic.GMDBResultSet = Nothing
    Dim SqlString As String

    SqlString = "SELECT COUNT(*) AS Nbr"
    SqlString = SqlString & " FROM Report"
    SqlString = SqlString & " WHERE CompanyCode" & GGlobal.UI.Company.Code.VBtoSQLEgal
    SqlString = SqlString & " AND RType=" & ReportType
    ' nbr is also handed to the query call, which receives it as its third argument.
    CountModels = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQueryWithResult(SqlString, Rs, nbr)
    ' The count is read and the result set closed only when one was returned.
    If Rs IsNot Nothing Then
        nbr = Rs.rdoColumns("nbr").Value
        Rs.Close()
    End If
End Function

''' <summary>
''' Checks the dongle only for non-admin cashiers, only for companies that use a dongle and only
''' while no child windows are open. And evaluates all three conditions. The company code is passed
''' with False and 120. A failed check sets the flag and closes, so Closing skips the prompt while
''' Closed still saves and disconnects.
''' </summary>
Private Sub tmrDongle_Tick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tmrDongle.Tick
    If GGlobal.UI.Cashier.IsAdmin = False And GGlobal.UI.Company.WithDongle.Value = True And MDIs.Count = 0 Then
        If UpgradeSupport.GBasicGBGlobal_definst.GB.Dongle.CheckDongleMsgBox(GGlobal.UI.Company.Code.Value, False, 120) = False Then
            bUnloadBecauseDongle = True
            Me.Close()
        End If
    End If
End Sub
''' <summary>
''' Callback handed to the client, family and order windows. It writes to MyStatusBar, so it depends
''' on Load having created the status bar.
''' </summary>
Private Sub DisplayStatus(ByVal msg As String)
    MyStatusBar.State(GDeclaration.ES_MESSAGE, msg)
End Sub

''' <summary>
''' Opens the same modal configuration dialog as mnuParam_Click.
''' </summary>
Private Sub ToolStripButtonPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPreferences.Click
    Dim frm As New frmConfig
    frm.ShowDialog()
End Sub

''' <summary>
''' Toolbar buttons reuse the menu handlers, passing the menu item as sender. Their Enabled state
''' mirrors those items in Load.
''' </summary>
Private Sub ToolStripButtonB2CCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonB2CCustomer.Click
    mnuClient_Click(Me.mnuClient, New System.EventArgs())
End Sub

Private Sub ToolStripButtonFamily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFamily.Click
    mnuFamily_Click(Me.mnuFamily, New System.EventArgs())
End Sub

''' <summary>
''' The order toolbar button opens the order list through mnuOrderSale_Click.
''' </summary>
Private Sub ToolStripButtonOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOrder.Click
    mnuOrderSale_Click(Me.mnuOrderSale, New System.EventArgs())
End Sub

Private Sub ToolStripButtonPaymentOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPaymentOrder.Click
    mnuOrderPayment_Click(Me.mnuOrderPayment, New System.EventArgs())
End Sub
''' <summary>
''' The filter button opens the client-state limit list.
''' </summary>
Private Sub ToolStripButtonFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFilter.Click
    mnuLimitPopulation_Click(Me.mnuLimitPopulation, New System.EventArgs())
End Sub

''' <summary>
''' Opens the translation dialog modally. Load enables it under the same rule as configuration.
''' </summary>
Private Sub mnuDTATranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDTATranslation.Click
    Dim frm As New frmCtryAdapter
    frm.ShowDialog()
End Sub

Private Sub mnuMilesCredit_Popup(sender As System.Object, e As System.EventArgs) Handles mnuMilesCredit.Popup
    mnuMilesCredit_Click(sender, e)
End Sub
''' <summary>
''' Credit, debit and reset all open the client window with the same flags as mnuClient_Click. Only
''' the call mode differs, here EeMilesCredit.
''' </summary>
Private Sub mnuMilesCredit_Click(sender As System.Object, e As System.EventArgs) Handles mnuMilesCredit.Click
    Dim CurPhoneNumber As New GBasic.GBString
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
    CurPhoneNumber.Value = ""
    UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeMilesCredit, Nothing, "", True, 0, Nothing)
    Cursor = System.Windows.Forms.Cursors.Default
End Sub

Private Sub mnuMilesDebit_Popup(sender As System.Object, e As System.EventArgs) Handles mnuMilesDebit.Popup
    mnuMilesDebit_Click(sender, e)
End Sub
''' <summary>
''' Same call with EeMilesDebit.
''' </summary>
Private Sub mnuMilesDebit_Click(sender As System.Object, e As System.EventArgs) Handles mnuMilesDebit.Click
    Dim CurPhoneNumber As New GBasic.GBString
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
    CurPhoneNumber.Value = ""
    UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeMilesDebit, Nothing, "", True, 0, Nothing)
    Cursor = System.Windows.Forms.Cursors.Default
End Sub

Private Sub mnuMilesReset_Popup(sender As System.Object, e As System.EventArgs) Handles mnuMilesReset.Popup
    mnuMilesReset_Click(sender, e)
End Sub

''' <summary>
''' Same call with EeMilesReset.
''' </summary>
Private Sub mnuMilesReset_Click(sender As System.Object, e As System.EventArgs) Handles mnuMilesReset.Click
    Dim CurPhoneNumber As New GBasic.GBString
    Cursor = System.Windows.Forms.Cursors.WaitCursor
    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DelPrintClient = True
    CurPhoneNumber.Value = ""
    UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.ShowClient(AddressOf DisplayStatus, GGlobal.UI.Company.Code, GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), GGlobal.UI.Cashier.Allow("SCRMCMUpdateLoyalty"), GGlobal.UI.Cashier.Allow("SCRMCMBlockCard"), GGlobal.UI.Cashier.Allow("SCRMCMDeleteCard"), GGlobal.UI.Cashier.Allow("SCRMCMCloneCard"), GGlobal.UI.Cashier.Allow("SCRMCMUpdate"), CurPhoneNumber, GGCLient.GDeclaration.ECallMode.EeMilesReset, Nothing, "", True, 0, Nothing)
    Cursor = System.Windows.Forms.Cursors.Default
End Sub

Private Sub mnuOpenMilesHisto_Popup(sender As System.Object, e As System.EventArgs) Handles mnuOpenMilesHisto.Popup
    mnuOpenMilesHisto_Click(sender, e)
End Sub
''' <summary>
''' Same reuse pattern for the miles-history window, keyed on an empty code.
''' </summary>
Private Sub mnuOpenMilesHisto_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenMilesHisto.Click
    Dim frm As mdiMilesHisto = IsOpenMilesHisto("")
    If Not frm Is Nothing Then
        frm.WindowState = System.Windows.Forms.FormWindowState.Normal
        frm.Focus()
    Else
        frm = New mdiMilesHisto With {.Create = True}
        frm.Show()
    End If

End Sub

Private Sub mnuModelMilesHisto_Popup(sender As System.Object, e As System.EventArgs) Handles mnuModelMilesHisto.Popup
    mnuModelMilesHisto_Click(sender, e)
End Sub
''' <summary>
''' The Using block disposes the list dialog when it ends.
''' </summary>
Private Sub mnuModelMilesHisto_Click(sender As System.Object, e As System.EventArgs) Handles mnuModelMilesHisto.Click
    Using frm As New frmMilesHistoList
        frm.ShowDialog()
        frm.Dispose()
    End Using
End Sub
''' <summary>
''' Opens the logins dialog modally. Load enables this item only with the SCRMMWebServer key.
''' </summary>
Private Sub mnuWebLogin_Click(sender As System.Object, e As System.EventArgs) Handles mnuWebLogin.Click
    Using frm As New frmLogins
        frm.ShowDialog()
        frm.Dispose()
    End Using
End Sub
End Class
