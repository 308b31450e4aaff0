' Dialog that shows the cash desk code read-only and lets the user edit the last client code. The
' value is written back to GGC.LastClientCode only when OK is pressed after an edit. Load fills
' both fields, sets captions, then gates OK on whether the number field is numeric; every edit
' rechecks that.
Option Strict Off
Option Explicit On

Imports ErrorsManagement

Imports GData.Global
Imports GBasic
Imports GXMask
Imports GUI.GUIGlobal
Imports GGCLient.GGCGlobal

Friend Class frmCodeCli

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set only by GMaskNum_Change, so OK leaves LastClientCode untouched unless the number was
    ''' edited.
    ''' </summary>
    Private Modify As Boolean
    ' Label constants
    Private Enum ELabel
        ''' <summary>
        ''' Each value doubles as the message index within group 5, so renumbering changes which
        ''' caption a control receives.
        ''' </summary>
        ETitle = 0
        ElblCodeCli = 1
        ECmdOK = 2
        ECmdCancel = 3
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If Modify Then
            ' UpdateContext keeps OK disabled for non-numeric text; CInt still rounds decimals, so
            ' "12.6" is stored as 13.
            GGC.LastClientCode = CInt(Me.GMaskNum.Text)
        End If
        Me.Close()
    End Sub

    Private Sub frmCodeCli_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Initialisation du controle TextBox  , Client , C/Desk
        Me.GMaskCashDesk.Text = GGC.CashDeskCode.Value
        Me.GMaskNum.Text = CStr(GGC.LastClientCode)
        Me.GMaskCashDesk.GEnabled = False

        ' Initialisation des libellés
        Me.LoadMessage()

        ' Initialisation du context
        UpdateContext()
    End Sub

    Private Sub GMaskNum_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GMaskNum.Change
        Modify = True
        UpdateContext()
    End Sub

    Private Sub UpdateContext()
        ' The numeric test decides whether OK is usable; lblCode is passed alongside it.
        Me.cmdOK.Enabled = GU.IsFieldValid(IsNumeric(Me.GMaskNum.Text), Me.lblCode)
    End Sub

    Private Sub LoadMessage()
        Text = MMessage.FindMessage(5, ELabel.ETitle)
        lblCode.Text = MMessage.FindMessage(5, ELabel.ElblCodeCli)
        cmdOK.Text = MMessage.FindMessage(5, ELabel.ECmdOK)
        cmdCancel.Text = MMessage.FindMessage(5, ELabel.ECmdCancel)
    End Sub


End Class
