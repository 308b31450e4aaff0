Partial Class frmClient
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents tmrDongle As System.Windows.Forms.Timer
    Public WithEvents mnuParam As System.Windows.Forms.MenuItem
    Public WithEvents mnuSepExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuConfig As System.Windows.Forms.MenuItem
    Public WithEvents mnuClient As System.Windows.Forms.MenuItem
    Public WithEvents mnuFamily As System.Windows.Forms.MenuItem
    Public WithEvents mnuOrderSale As System.Windows.Forms.MenuItem
    Public WithEvents mnuOrderPayment As System.Windows.Forms.MenuItem
    Public WithEvents mnuOrderArchive As System.Windows.Forms.MenuItem
    Public WithEvents mnuOrder As System.Windows.Forms.MenuItem
    Public WithEvents mnuMailing As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpenSaleHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuModelSaleHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuSaleHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpenPaymentHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuModelPaymentHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuPaymentHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpenOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuModelOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpenPayOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuModelPayOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuPayOrderHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuSepClientFollow As System.Windows.Forms.MenuItem
    Public WithEvents mnuClientFollow As System.Windows.Forms.MenuItem
    Public WithEvents mnuSepDupBadges As System.Windows.Forms.MenuItem
    Public WithEvents mnuDupBadges As System.Windows.Forms.MenuItem
    Public WithEvents mnuReport As System.Windows.Forms.MenuItem
    Public WithEvents mnuLimitPopulation As System.Windows.Forms.MenuItem
    Public WithEvents mnuLimitOrder As System.Windows.Forms.MenuItem
    Public WithEvents mnuLimitPaymentOrder As System.Windows.Forms.MenuItem
    Public WithEvents mnuLimit As System.Windows.Forms.MenuItem
    Public WithEvents mnuMainHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuSepAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MyToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonPreferences As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonB2CCustomer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFamily As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonOrder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPaymentOrder As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparatorClient As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparatorOrder As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparatorFilter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDTATranslation As System.Windows.Forms.MenuItem
    Public WithEvents mnuMiles As System.Windows.Forms.MenuItem
    Public WithEvents mnuMilesCredit As System.Windows.Forms.MenuItem
    Public WithEvents mnuMilesDebit As System.Windows.Forms.MenuItem
    Public WithEvents mnuMilesReset As System.Windows.Forms.MenuItem
    Public WithEvents mnuMilesHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuOpenMilesHisto As System.Windows.Forms.MenuItem
    Public WithEvents mnuModelMilesHisto As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWebLogin As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClient))
        Me.tmrDongle = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuConfig = New System.Windows.Forms.MenuItem()
        Me.mnuParam = New System.Windows.Forms.MenuItem()
        Me.mnuDTATranslation = New System.Windows.Forms.MenuItem()
        Me.mnuWebLogin = New System.Windows.Forms.MenuItem()
        Me.mnuSepExit = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuClient = New System.Windows.Forms.MenuItem()
        Me.mnuFamily = New System.Windows.Forms.MenuItem()
        Me.mnuOrder = New System.Windows.Forms.MenuItem()
        Me.mnuOrderSale = New System.Windows.Forms.MenuItem()
        Me.mnuOrderPayment = New System.Windows.Forms.MenuItem()
        Me.mnuOrderArchive = New System.Windows.Forms.MenuItem()
        Me.mnuMailing = New System.Windows.Forms.MenuItem()
        Me.mnuMiles = New System.Windows.Forms.MenuItem()
        Me.mnuMilesCredit = New System.Windows.Forms.MenuItem()
        Me.mnuMilesDebit = New System.Windows.Forms.MenuItem()
        Me.mnuMilesReset = New System.Windows.Forms.MenuItem()
        Me.mnuReport = New System.Windows.Forms.MenuItem()
        Me.mnuSaleHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOpenSaleHisto = New System.Windows.Forms.MenuItem()
        Me.mnuModelSaleHisto = New System.Windows.Forms.MenuItem()
        Me.mnuPaymentHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOpenPaymentHisto = New System.Windows.Forms.MenuItem()
        Me.mnuModelPaymentHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOpenOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuModelOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuPayOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOpenPayOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuModelPayOrderHisto = New System.Windows.Forms.MenuItem()
        Me.mnuMilesHisto = New System.Windows.Forms.MenuItem()
        Me.mnuOpenMilesHisto = New System.Windows.Forms.MenuItem()
        Me.mnuModelMilesHisto = New System.Windows.Forms.MenuItem()
        Me.mnuSepClientFollow = New System.Windows.Forms.MenuItem()
        Me.mnuClientFollow = New System.Windows.Forms.MenuItem()
        Me.mnuSepDupBadges = New System.Windows.Forms.MenuItem()
        Me.mnuDupBadges = New System.Windows.Forms.MenuItem()
        Me.mnuLimit = New System.Windows.Forms.MenuItem()
        Me.mnuLimitPopulation = New System.Windows.Forms.MenuItem()
        Me.mnuLimitOrder = New System.Windows.Forms.MenuItem()
        Me.mnuLimitPaymentOrder = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuMainHelp = New System.Windows.Forms.MenuItem()
        Me.mnuSepAbout = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.MyToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonPreferences = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparatorClient = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonB2CCustomer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonFamily = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparatorOrder = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonOrder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPaymentOrder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparatorFilter = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonFilter = New System.Windows.Forms.ToolStripButton()
        Me.MyToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrDongle
        '
        Me.tmrDongle.Enabled = True
        Me.tmrDongle.Interval = 1000
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConfig, Me.mnuClient, Me.mnuFamily, Me.mnuOrder, Me.mnuMailing, Me.mnuMiles, Me.mnuReport, Me.mnuLimit, Me.mnuHelp})
        '
        'mnuConfig
        '
        Me.mnuConfig.Index = 0
        Me.mnuConfig.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuParam, Me.mnuDTATranslation, Me.mnuWebLogin, Me.mnuSepExit, Me.mnuExit})
        Me.mnuConfig.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuConfig.Text = "Gestion commerciale"
        '
        'mnuParam
        '
        Me.mnuParam.Index = 0
        Me.mnuParam.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuParam.Text = "Paramétrage"
        '
        'mnuDTATranslation
        '
        Me.mnuDTATranslation.Index = 1
        Me.mnuDTATranslation.Text = "Traduction DTA"
        '
        'mnuWebLogin
        '
        Me.mnuWebLogin.Index = 2
        Me.mnuWebLogin.Text = "Login Web Service"
        '
        'mnuSepExit
        '
        Me.mnuSepExit.Index = 3
        Me.mnuSepExit.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuSepExit.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 4
        Me.mnuExit.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuExit.Text = "Quitter"
        '
        'mnuClient
        '
        Me.mnuClient.Index = 1
        Me.mnuClient.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuClient.Text = "Client"
        '
        'mnuFamily
        '
        Me.mnuFamily.Index = 2
        Me.mnuFamily.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuFamily.Text = "Famille"
        '
        'mnuOrder
        '
        Me.mnuOrder.Index = 3
        Me.mnuOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOrderSale, Me.mnuOrderPayment, Me.mnuOrderArchive})
        Me.mnuOrder.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOrder.Text = "Commande"
        '
        'mnuOrderSale
        '
        Me.mnuOrderSale.Index = 0
        Me.mnuOrderSale.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOrderSale.Text = "Commandes"
        '
        'mnuOrderPayment
        '
        Me.mnuOrderPayment.Index = 1
        Me.mnuOrderPayment.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOrderPayment.Text = "Règlements"
        '
        'mnuOrderArchive
        '
        Me.mnuOrderArchive.Index = 2
        Me.mnuOrderArchive.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOrderArchive.Text = "Archivage"
        '
        'mnuMailing
        '
        Me.mnuMailing.Index = 4
        Me.mnuMailing.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMailing.Text = "Publipostage"
        '
        'mnuMiles
        '
        Me.mnuMiles.Index = 5
        Me.mnuMiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMilesCredit, Me.mnuMilesDebit, Me.mnuMilesReset})
        Me.mnuMiles.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMiles.Text = "Fidélité Miles"
        '
        'mnuMilesCredit
        '
        Me.mnuMilesCredit.Index = 0
        Me.mnuMilesCredit.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMilesCredit.Text = "Crédit"
        '
        'mnuMilesDebit
        '
        Me.mnuMilesDebit.Index = 1
        Me.mnuMilesDebit.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMilesDebit.Text = "Débit"
        '
        'mnuMilesReset
        '
        Me.mnuMilesReset.Index = 2
        Me.mnuMilesReset.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMilesReset.Text = "Remise à zéro"
        '
        'mnuReport
        '
        Me.mnuReport.Index = 6
        Me.mnuReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaleHisto, Me.mnuPaymentHisto, Me.mnuOrderHisto, Me.mnuPayOrderHisto, Me.mnuMilesHisto, Me.mnuSepClientFollow, Me.mnuClientFollow, Me.mnuSepDupBadges, Me.mnuDupBadges})
        Me.mnuReport.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuReport.Text = "Etats"
        '
        'mnuSaleHisto
        '
        Me.mnuSaleHisto.Index = 0
        Me.mnuSaleHisto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenSaleHisto, Me.mnuModelSaleHisto})
        Me.mnuSaleHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuSaleHisto.Text = "Journal des ventes"
        '
        'mnuOpenSaleHisto
        '
        Me.mnuOpenSaleHisto.Index = 0
        Me.mnuOpenSaleHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOpenSaleHisto.Text = "Ouvrir"
        '
        'mnuModelSaleHisto
        '
        Me.mnuModelSaleHisto.Index = 1
        Me.mnuModelSaleHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuModelSaleHisto.Text = "A partir d'un modèle"
        '
        'mnuPaymentHisto
        '
        Me.mnuPaymentHisto.Index = 1
        Me.mnuPaymentHisto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenPaymentHisto, Me.mnuModelPaymentHisto})
        Me.mnuPaymentHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuPaymentHisto.Text = "Bordereau des règlements"
        '
        'mnuOpenPaymentHisto
        '
        Me.mnuOpenPaymentHisto.Index = 0
        Me.mnuOpenPaymentHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOpenPaymentHisto.Text = "Ouvrir"
        '
        'mnuModelPaymentHisto
        '
        Me.mnuModelPaymentHisto.Index = 1
        Me.mnuModelPaymentHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuModelPaymentHisto.Text = "A partir d'un modèle"
        '
        'mnuOrderHisto
        '
        Me.mnuOrderHisto.Index = 2
        Me.mnuOrderHisto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenOrderHisto, Me.mnuModelOrderHisto})
        Me.mnuOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOrderHisto.Text = "Journal des commandes"
        '
        'mnuOpenOrderHisto
        '
        Me.mnuOpenOrderHisto.Index = 0
        Me.mnuOpenOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOpenOrderHisto.Text = "Ouvrir"
        '
        'mnuModelOrderHisto
        '
        Me.mnuModelOrderHisto.Index = 1
        Me.mnuModelOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuModelOrderHisto.Text = "A partir d'un modèle"
        '
        'mnuPayOrderHisto
        '
        Me.mnuPayOrderHisto.Index = 3
        Me.mnuPayOrderHisto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenPayOrderHisto, Me.mnuModelPayOrderHisto})
        Me.mnuPayOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuPayOrderHisto.Text = "Bordereau des règlements de commandes"
        '
        'mnuOpenPayOrderHisto
        '
        Me.mnuOpenPayOrderHisto.Index = 0
        Me.mnuOpenPayOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOpenPayOrderHisto.Text = "Ouvrir"
        '
        'mnuModelPayOrderHisto
        '
        Me.mnuModelPayOrderHisto.Index = 1
        Me.mnuModelPayOrderHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuModelPayOrderHisto.Text = "A partir d'un modèle"
        '
        'mnuMilesHisto
        '
        Me.mnuMilesHisto.Index = 4
        Me.mnuMilesHisto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenMilesHisto, Me.mnuModelMilesHisto})
        Me.mnuMilesHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMilesHisto.Text = "Journal des Miles"
        '
        'mnuOpenMilesHisto
        '
        Me.mnuOpenMilesHisto.Index = 0
        Me.mnuOpenMilesHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuOpenMilesHisto.Text = "Ouvrir"
        '
        'mnuModelMilesHisto
        '
        Me.mnuModelMilesHisto.Index = 1
        Me.mnuModelMilesHisto.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuModelMilesHisto.Text = "A partir d'un modèle"
        '
        'mnuSepClientFollow
        '
        Me.mnuSepClientFollow.Index = 5
        Me.mnuSepClientFollow.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuSepClientFollow.Text = "-"
        '
        'mnuClientFollow
        '
        Me.mnuClientFollow.Index = 6
        Me.mnuClientFollow.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuClientFollow.Text = "Suivi du client"
        '
        'mnuSepDupBadges
        '
        Me.mnuSepDupBadges.Index = 7
        Me.mnuSepDupBadges.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuSepDupBadges.Text = "-"
        Me.mnuSepDupBadges.Visible = False
        '
        'mnuDupBadges
        '
        Me.mnuDupBadges.Index = 8
        Me.mnuDupBadges.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuDupBadges.Text = "Liste des badges clônés"
        Me.mnuDupBadges.Visible = False
        '
        'mnuLimit
        '
        Me.mnuLimit.Index = 7
        Me.mnuLimit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLimitPopulation, Me.mnuLimitOrder, Me.mnuLimitPaymentOrder})
        Me.mnuLimit.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuLimit.Text = "Limitation"
        '
        'mnuLimitPopulation
        '
        Me.mnuLimitPopulation.Index = 0
        Me.mnuLimitPopulation.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuLimitPopulation.Text = "Population"
        '
        'mnuLimitOrder
        '
        Me.mnuLimitOrder.Index = 1
        Me.mnuLimitOrder.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuLimitOrder.Text = "Commande"
        '
        'mnuLimitPaymentOrder
        '
        Me.mnuLimitPaymentOrder.Index = 2
        Me.mnuLimitPaymentOrder.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuLimitPaymentOrder.Text = "Règlement de commande"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 8
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMainHelp, Me.mnuSepAbout, Me.mnuAbout})
        Me.mnuHelp.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuHelp.Text = "?"
        '
        'mnuMainHelp
        '
        Me.mnuMainHelp.Index = 0
        Me.mnuMainHelp.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuMainHelp.Text = "Aide"
        '
        'mnuSepAbout
        '
        Me.mnuSepAbout.Index = 1
        Me.mnuSepAbout.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuSepAbout.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.MergeType = System.Windows.Forms.MenuMerge.Remove
        Me.mnuAbout.Text = "A propos de"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 138)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(678, 22)
        Me.StatusBar1.TabIndex = 4
        Me.StatusBar1.Text = "StatusBar1"
        '
        'MyToolStrip
        '
        Me.MyToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MyToolStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MyToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonPreferences, Me.ToolStripSeparatorClient, Me.ToolStripButtonB2CCustomer, Me.ToolStripButtonFamily, Me.ToolStripSeparatorOrder, Me.ToolStripButtonOrder, Me.ToolStripButtonPaymentOrder, Me.ToolStripSeparatorFilter, Me.ToolStripButtonFilter})
        Me.MyToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MyToolStrip.Name = "MyToolStrip"
        Me.MyToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MyToolStrip.Size = New System.Drawing.Size(678, 31)
        Me.MyToolStrip.TabIndex = 6
        '
        'ToolStripButtonPreferences
        '
        Me.ToolStripButtonPreferences.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPreferences.Image = CType(resources.GetObject("ToolStripButtonPreferences.Image"), System.Drawing.Image)
        Me.ToolStripButtonPreferences.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPreferences.Name = "ToolStripButtonPreferences"
        Me.ToolStripButtonPreferences.Size = New System.Drawing.Size(28, 28)
        '
        'ToolStripSeparatorClient
        '
        Me.ToolStripSeparatorClient.Name = "ToolStripSeparatorClient"
        Me.ToolStripSeparatorClient.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripButtonB2CCustomer
        '
        Me.ToolStripButtonB2CCustomer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonB2CCustomer.Image = CType(resources.GetObject("ToolStripButtonB2CCustomer.Image"), System.Drawing.Image)
        Me.ToolStripButtonB2CCustomer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonB2CCustomer.Name = "ToolStripButtonB2CCustomer"
        Me.ToolStripButtonB2CCustomer.Size = New System.Drawing.Size(28, 28)
        '
        'ToolStripButtonFamily
        '
        Me.ToolStripButtonFamily.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFamily.Image = CType(resources.GetObject("ToolStripButtonFamily.Image"), System.Drawing.Image)
        Me.ToolStripButtonFamily.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFamily.Name = "ToolStripButtonFamily"
        Me.ToolStripButtonFamily.Size = New System.Drawing.Size(28, 28)
        '
        'ToolStripSeparatorOrder
        '
        Me.ToolStripSeparatorOrder.Name = "ToolStripSeparatorOrder"
        Me.ToolStripSeparatorOrder.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripButtonOrder
        '
        Me.ToolStripButtonOrder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOrder.Image = CType(resources.GetObject("ToolStripButtonOrder.Image"), System.Drawing.Image)
        Me.ToolStripButtonOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOrder.Name = "ToolStripButtonOrder"
        Me.ToolStripButtonOrder.Size = New System.Drawing.Size(28, 28)
        '
        'ToolStripButtonPaymentOrder
        '
        Me.ToolStripButtonPaymentOrder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPaymentOrder.Image = CType(resources.GetObject("ToolStripButtonPaymentOrder.Image"), System.Drawing.Image)
        Me.ToolStripButtonPaymentOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPaymentOrder.Name = "ToolStripButtonPaymentOrder"
        Me.ToolStripButtonPaymentOrder.Size = New System.Drawing.Size(28, 28)
        '
        'ToolStripSeparatorFilter
        '
        Me.ToolStripSeparatorFilter.Name = "ToolStripSeparatorFilter"
        Me.ToolStripSeparatorFilter.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripButtonFilter
        '
        Me.ToolStripButtonFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFilter.Image = CType(resources.GetObject("ToolStripButtonFilter.Image"), System.Drawing.Image)
        Me.ToolStripButtonFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFilter.Name = "ToolStripButtonFilter"
        Me.ToolStripButtonFilter.Size = New System.Drawing.Size(28, 28)
        '
        'frmClient
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(678, 160)
        Me.Controls.Add(Me.MyToolStrip)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(11, 49)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmClient"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Client"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MyToolStrip.ResumeLayout(False)
        Me.MyToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
