Option Strict Off
Option Explicit On
Friend Class frmInfoClient
    Inherits System.Windows.Forms.Form

    Public Code As GGCLient.GDeclaration.EInfoClient
    Dim Modify As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Members are numbered from 0 in order and index the texts of message group 17, so reordering
    ''' them swaps the dialog's captions.
    ''' </summary>
    Private Enum ELabel
        ETitle
        ' message de la form
        ELlblCorrespondTo
        ' message Label "Correspond à"
        ELcmdOK
        ' message du Bouton OK
        ELcmdCancel
        ' message du bouton Cancel
    End Enum

    Private Sub LoadMessage()
        Me.Text = GGlobal.MMessage.FindMessage(17, ELabel.ETitle)
        Me.lblCorrespondTo.Text = GGlobal.MMessage.FindMessage(17, ELabel.ELlblCorrespondTo)
        Me.cmdOK.Text = GGlobal.MMessage.FindMessage(17, ELabel.ELcmdOK)
        Me.cmdCancel.Text = GGlobal.MMessage.FindMessage(17, ELabel.ELcmdCancel)
    End Sub

    Private Sub UpdateContext()

        ' on autorise le OK
        ' si le champ est non vide
        cmdOK.Enabled = UpgradeSupport.GUIGUIGlobal_definst.GU.IsFieldValid( _
                (Trim(Me.GEcboCorrespondTo.BoundText) <> ""), _
                Me.lblCorrespondTo)

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' Cancel sets Code to 0, while OK sets it from the chosen entry.
        Code = GGCLient.GDeclaration.EInfoClient.NoInfo
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' OK is only enabled while BoundText is non-blank, so it is never empty here, but it must
        ' still convert to a Short.
        Code = CShort(Me.GEcboCorrespondTo.BoundText)
        Me.Close()
    End Sub


    Private Sub frmInfoClient_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' on initialise le form

        ' libelle du form
        LoadMessage()

        ' on initialise le combo

        ' Base de données
        Me.GEcboCorrespondTo.DatabaseName = GGlobal.UI.MDataBaseName

        Me.GEcboCorrespondTo.Language = UpgradeSupport.GBasicGBGlobal_definst.GB.Language

        ' type du combo
        Me.GEcboCorrespondTo.Domain = "18"

        Modify = False
        ' Run once at load so the OK button starts in the state that matches the combo's initial
        ' value.
        UpdateContext()

    End Sub

    Private Sub GEcboCorrespondTo_Change(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GEcboCorrespondTo.Change

        Modify = True
        UpdateContext()

    End Sub

End Class
