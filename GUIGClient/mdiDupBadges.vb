Imports GBasic

''' <summary>
''' Child window of frmClient that prints the cloned-badge report for a date range. While open, it
''' is listed in frmClient.MDIs under a numeric key.
''' </summary>
Friend Class mdiDupBadges
	Inherits System.Windows.Forms.Form
	
	' ************************************************************
	' * Form    : mdiDupBadges                                   *
	' ************************************************************
	' * Description : Rapport des badges clonés sur une période  *
	' ************************************************************
	
	Private Enum ELabel
		''' <summary>
		''' Each value is the message index within group 19 used by LoadMessage, so the order of
		''' members must match the language file.
		''' </summary>
		ETitle
		ELClose
		EcmdReport
		EFraDates
		EDateDeb
		EDateFin
	End Enum
	
	
	
	
	Private MDIKey As String
	
	Public Sub New()
		MyBase.New()
		InitializeComponent
		' The parent is set before registration. From here until Closed, the form sits in
		' frmClient.MDIs even if it is never shown.
		MdiParent = frmClient.DefInstance
		Form_Initialize()
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		
		' ************************************************************
		' * Method : Bouton Fermer                                   *
		' *----------------------------------------------------------*
		' * Description : Le bouton "Fermer" ferme l'interface du   *
		' *               rapport                                    *
		' ************************************************************
		
		Me.Close
		
	End Sub
	
	Private Sub cmdPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPeriod.Click
		
		' ************************************************************
		' * Method : Bouton Période                                  *
		' *----------------------------------------------------------*
		' * Description : Sélectionner la période par calendrier     *
		' ************************************************************
		
		Dim GStartDate As New GBDate
		Dim GEndDate As New GBDate
		Dim Cancel As New GBBoolean
		
		UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.ShowPeriod(GStartDate, GEndDate, Cancel)
		
		' The typed dates are kept when the calendar is cancelled.
		If Not Cancel.Value Then
			mskDateDeb.Text = GStartDate.DateFormatString
			mskDateEnd.Text = GEndDate.DateFormatString
		End If
		
	End Sub
	
	Private Sub cmdReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReport.Click
		
		' ************************************************************
		' * Method : Bouton Display                                  *
		' *----------------------------------------------------------*
		' * Description : Affiche le rapport                         *
		' ************************************************************
		
		DisplayReport()
		
	End Sub
	
	Private Sub Form_Initialize()
		
		' ************************************************************
		' * Method : Form_Initialize                                 *
		' *----------------------------------------------------------*
		' * Description : Initialisation de la fiche                 *
		' ************************************************************
		
		' Ajouter la clé pour le formulaire dans la collection
		MDIKey = Trim(Str(frmClient.DefInstance.MDIKey))
		frmClient.MDIs.Add(Me, MDIKey)
		' The counter moves on after each add, so every form gets its own key. Collection.Add
		' raises an error on a duplicate key.
		frmClient.DefInstance.MDIKey = frmClient.DefInstance.MDIKey + 1
		
	End Sub
	
	Private Sub mdiDupBadges_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' ************************************************************
		' * Method : Form_Load                                       *
		' *----------------------------------------------------------*
		' * Description : Chargement de la fiche                     *
		' ************************************************************
		
		' Afficher le sablier
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' The fields open on the last period used anywhere in the client, since DisplayReport
		' writes the chosen period back to GGlobal.UI.
		mskDateDeb.Text = GGlobal.UI.StartDate.DateFormatString
		mskDateEnd.Text = GGlobal.UI.EndDate.DateFormatString
		
		LoadMessage()
		
		' Enlever le sablier
		frmClient.DefInstance.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub mdiDupBadges_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		
		' ************************************************************
		' * Method : Form_Unload                                     *
		' *----------------------------------------------------------*
		' * Description : Lorsque la fiche est déchargée, on la      *
		' *               retire de la collection                    *
		' ************************************************************
		
		' La supprimer de la collection
		frmClient.MDIs.Remove(MDIKey)
		
	End Sub
	
	Private Sub LoadMessage()
		
		' ************************************************************
		' * Method : LoadMessage                                     *
		' *----------------------------------------------------------*
		' * Description : Traduire les libellés en fonction du      *
		' *               fichier de langue                          *
		' ************************************************************
		
		Me.Text = GGlobal.MMessage.FindMessage(19, ELabel.ETitle)
		cmdClose.Text = GGlobal.MMessage.FindMessage(19, ELabel.ELClose)
		cmdReport.Text = GGlobal.MMessage.FindMessage(19, ELabel.EcmdReport)
		fraDate.Text = GGlobal.MMessage.FindMessage(19, ELabel.EFraDates)
		lblDeb.Text = GGlobal.MMessage.FindMessage(19, ELabel.EDateDeb)
		lblEnd.Text = GGlobal.MMessage.FindMessage(19, ELabel.EDateFin)
		
	End Sub
	
	Private Sub DisplayReport()
		
		' ************************************************************
		' * Method : DisplayReport                                   *
		' *----------------------------------------------------------*
		' * Description : Affiche le rapport                         *
		' ************************************************************
		
		Dim GReport As New GReportClient.GReportDupBadge
		Dim GStartDate As New GBDate
		Dim GEndDate As New GBDate
		
		
		Me.Refresh()
		' CDate reads the masked "##/##/####" text using the current culture's date order. Text
		' that is not a valid date raises an error.
		GStartDate.Value = CDate(mskDateDeb.Text)
		GEndDate.Value = CDate(mskDateEnd.Text)
		
		' Afficher le sablier
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' Moves the end to the last second of the chosen day so records from that whole day are
		' included. An end of day D at 00:00:00 becomes D 23:59:59.
		GEndDate.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, GEndDate.Value)
		GEndDate.Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -1, GEndDate.Value)
		
		If UpgradeSupport.GReportClientGRCGlobal_definst.GRC.Init Then
			' Afficher le rapport
			GReport.Header(GGlobal.UI.Company, GStartDate, GEndDate)
			' The header is set before Edit sends the report to the viewer.
			GReport.Edit(GUI.GReportViewer.DestinationEnum.EViewer, GStartDate, GEndDate)
			
			' The stored end keeps its 23:59:59 time of day.
			GGlobal.UI.StartDate.Value = GStartDate.Value
			GGlobal.UI.EndDate.Value = GEndDate.Value
			
			frmClient.DefInstance.MyStatusBar.State(GUI.GStatusBar.PaneEnum.EPState, "")
		End If
		
		' Enlever le sablier
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub UpdateContext()
		
		' ************************************************************
		' * Method : UpdateContext                                   *
		' *----------------------------------------------------------*
		' * Description : Mets à jours l'état de l'interface en     *
		' *               fonction de la période choisie             *
		' ************************************************************
		
		cmdReport.Enabled = UpgradeSupport.GUIGUIGlobal_definst.GU.IsPeriodFieldValid(mskDateDeb.Text, mskDateEnd.Text, lblDeb, lblEnd)
		
	End Sub
	
	Private Sub mskDateDeb_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateDeb.Change
		
		' ************************************************************
		' * Method : maskDate_Change                                 *
		' *----------------------------------------------------------*
		' * Description : Mets à jours l'état de l'interface en     *
		' *               fonction de la date choisie                *
		' ************************************************************
		
		UpdateContext()
		
	End Sub
	
	Private Sub mskDateEnd_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDateEnd.Change
		
		' ************************************************************
		' * Method : maskDate_Change                                 *
		' *----------------------------------------------------------*
		' * Description : Mets à jours l'état de l'interface en     *
		' *               fonction de la date choisie                *
		' ************************************************************
		
		UpdateContext()
		
	End Sub
End Class
