Imports VB = Microsoft.VisualBasic
Imports GData.GTableEnum
Imports GGCardSystem
Imports GWGCardSystem
Imports GCard
Imports GUI
Imports Skidata.Internationalization.My.Resources
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    Public Modify As Boolean
    Public Cancelled As Boolean

    Private MyForm As New GForm
    Private ErrorDate As String
    Private dt As String 'Memory for the date

    'Array cotaining the More Info
    Private MoreInfos As New Collection
    ''' <summary>
    ''' No instance is created here, unlike MoreInfos and Z, so this stays Nothing until something
    ''' assigns it. Any use before that raises a NullReferenceException.
    ''' </summary>
    Private collCardSystems As GCollectionGCardSystem

    'List of TAB in the form
    Private Const TABGLOBAL As Short = 0
    ''' <summary>
    ''' The tab values run from 0 (TABGLOBAL) to 7 with no gap, one per position. Inserting a page
    ''' ahead of an existing one means renumbering every constant after it.
    ''' </summary>
    Private Const TABFAMILY As Short = 1
    Private Const TABORDER As Short = 2
    Private Const TABINVOICE As Short = 3
    Private Const TABMOREINFO As Short = 4
    Private Const TABUI As Short = 5
    Private Const TABMF As Short = 6
    Private Const TABQUOTE As Short = 7

    'Tab More Info
    Private Z As New GXArray
    ''' <summary>
    ''' CMOREINFO, CCORRESP and CCODE are consecutive zero-based values, 0 to 2. If the grid's
    ''' column order changes, these must change together or reads and writes land in the wrong
    ''' column.
    ''' </summary>
    Private Const CMOREINFO As Short = 0 'more information column of the grid
    Private Const CCORRESP As Short = 1 'Value of the correspondence column of the grid
    Private Const CCODE As Short = 2    'Value of the code column of the grid
    Private Const CINFOCLIENT As Short = 3 'Value of the InfoClient information

    Private NbrMI As Integer    'Number of customer more info defined
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so string members such as Length can be called
    ''' on it before any code sets it.
    ''' </summary>
    Private _sourceInfoListCode As String = String.Empty

    ''' <summary>
    ''' Field initializers such as MyForm, MoreInfos, Z and _sourceInfoListCode run right after
    ''' MyBase.New and before InitializeComponent. They therefore already exist when the controls
    ''' are created. Every control field below stays Nothing until InitializeComponent has run, so
    ''' nothing may touch a control before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposing is True only on an explicit Dispose call. On the finalizer path other managed
    ''' objects may already have been collected, so components is left alone then.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' The container is only created when a component needs it, so it may still be Nothing
            ' here.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Called last and on both paths, so the base form always releases its own handle and child
        ' controls after this class's cleanup.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Holds components created with the form that are not part of the Controls tree. They are
    ''' released through Dispose, not through the child controls.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to these fields. Assigning a new instance to
    ''' one of them moves its handlers to that instance and detaches them from the old one.
    ''' </summary>
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents GComboIdentity As GXComboBox.GComboBox
    Public WithEvents GComboCountry As GXComboBox.GComboBox
    Public WithEvents GComboNationality As GXComboBox.GComboBox

End Class
