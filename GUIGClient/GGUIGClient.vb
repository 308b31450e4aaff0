' Brings up the client and holds its settings. Construction must come first, because it creates
' the shared Config, MMessage, MHelp and MDB objects in GGlobal. Init then starts each dependent
' library in order behind a splash screen and connects the shared database. It also reads message,
' date, report, picture and help settings from a local INI file. Save writes the date range back
' to that INI for the next Init, and GiveGrp compacts three grouping choices.
Option Strict Off
Option Explicit On
Imports GBasic
Imports GData
Imports GCard
Imports GDevice
Imports GUI
Imports GGCLient
Imports GGCardSystem
Imports GGGUISale
Imports GSafe
Imports GUIGeski
Imports GWGClient
Imports GWGCardSystem

Friend Class GGUIGClient
    Public Company As New GData.GCompany
    Public Cashier As New GData.GCashier
    Public MDataBaseName As String
    Public PictureName As String
    Public ReturnList As Boolean
    Private Const CGCOMPANY As String = "ADMIN"
    Public GCompany As String
    ''' <summary>
    ''' Set from the command line by main before Init passes it to the client library.
    ''' </summary>
    Public Query As Boolean
    Private DriverType As String
    Private PathFile As String
    Public MGUIGClient As GMGUIGClient
    Public StartDate As New GBasic.GBDate
    Public EndDate As New GBasic.GBDate
    Public ReportNameFromModel As Boolean

    Public Function Init() As Boolean
        Dim RetValue As Boolean
        Dim HelpFile As String = ""
        Dim vReturnList As Short
        Dim vReportName As Short
        RetValue = True
        ' Both of the first two inits always run, and either one failing fails startup; the splash
        ' is shown whatever they return.
        RetValue = UpgradeSupport.GGPLApplication_definst.Init
        RetValue = UpgradeSupport.GUIGUIGlobal_definst.GU.Init And RetValue
        UpgradeSupport.GUIGUIGlobal_definst.GU.ShowSplash(GPLApplication.ApplicationEnum.GUIGClient)
        If RetValue Then RetValue = UpgradeSupport.GUIGeskiGUIGlobal_definst.GUG.Init
        If RetValue Then RetValue = UpgradeSupport.GDataGDGlobal_definst.GD.Init
        If RetValue Then RetValue = UpgradeSupport.GCardGCGlobal_definst.GC.Init
        If RetValue Then RetValue = UpgradeSupport.GGCardSystemGCSGlobal_definst.GGCS.Init
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.Init(Query, "GUIGClient")
        ' And does not short-circuit, so IsConnected is queried even after an earlier failure; a
        ' disconnected client library fails startup.
        RetValue = RetValue And UpgradeSupport.GGCLientGGCGlobal_definst.GGC.IsConnected
        If RetValue Then RetValue = UpgradeSupport.GWGClientGWGCGlobal_definst.GWGC.Init
        If RetValue Then RetValue = UpgradeSupport.GGGUISaleGUISaleGlobal_definst.GGUISale.Init
        If RetValue Then RetValue = UpgradeSupport.GWGCardSystemGWGCSGlobal_definst.GWGCS.Init
        If RetValue And UpgradeSupport.GGCLientGGCGlobal_definst.GGC.IsConnected Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CopyUnitValues
        ' Uses the DSN held by the client library, so it must follow that library's Init.
        If RetValue Then RetValue = GGlobal.MDB.Connect(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.DSN)

        If RetValue Then Config.Init(UpgradeSupport.GBasicGBGlobal_definst.GB.GLocalPath & "\LocalINI\GUIGClient.ini")

        If RetValue Then
            RetValue = Config.ReadString("Database", "Message", "", MDataBaseName, False)
            MDataBaseName = UpgradeSupport.GBasicGBGlobal_definst.GB.G7Path & "\" & MDataBaseName
            If RetValue Then RetValue = GGlobal.MMessage.Init(MDataBaseName)
            If RetValue Then RetValue = Config.ReadInteger("Parameters", "ReturnList", 1, vReturnList)
            If RetValue Then
                ReturnList = (vReturnList = 1)
            End If
        End If

        Dim Tmp As Date

        If RetValue Then
            RetValue = Config.ReadDate("Parameters", "StartDate", Tmp)
            If RetValue Then
                StartDate.Value = Tmp
            Else
                ' A missing StartDate does not fail startup: RetValue is forced back to true (1
                ' converts under Option Strict Off) and the date falls back to now; EndDate below
                ' does the same.
                RetValue = 1
                StartDate.Value = Now()
            End If
        End If

        If RetValue Then
            RetValue = Config.ReadDate("Parameters", "EndDate", Tmp)
            If RetValue Then
                EndDate.Value = Tmp
            Else
                RetValue = 1
                EndDate.Value = Now()
            End If
        End If

        If RetValue Then
            RetValue = Config.ReadInteger("Report", "ReportName", 0, vReportName)
            If vReportName = 1 Then
                ReportNameFromModel = True
            Else
                ReportNameFromModel = False
            End If
        End If

        If RetValue Then
            RetValue = Config.ReadString("Parameters", "Picture", "", PictureName, False)
            ' Picture is optional: a failed read clears the name and startup continues.
            If Not RetValue Then
                PictureName = ""
                RetValue = True
            End If
        End If

        If RetValue Then
            RetValue = GGlobal.Config.ReadString("Help", "HelpFile", "", HelpFile, False)
            ' FileName is set whether or not the read succeeded, though a failed read still makes
            ' Init return False.
            GGlobal.MHelp.FileName = UpgradeSupport.GBasicGBGlobal_definst.GB.GHelpPath & "\" & HelpFile
        End If
        GCompany = CGCOMPANY
        ' Runs on every path, so the splash is removed even when Init fails.
        UpgradeSupport.GUIGUIGlobal_definst.GU.UnloadSplash()
        Init = RetValue
    End Function

    ''' <summary>
    ''' Reduces three grouping criteria to the count of distinct ones and leaves the distinct values
    ''' first. All equal gives 1. Any equal pair gives 2, and when grp1 = grp2, grp3 moves into
    ''' grp2, e.g. (A, A, B) becomes (A, B, B) with nbGrp 2. (A, B, A) and (A, B, B) already hold
    ''' both values in grp1 and grp2.
    ''' </summary>
    Public Sub GiveGrp(ByRef grp1 As GReportClient.GDeclaration.EJounalGrpCriteria, ByRef grp2 As GReportClient.GDeclaration.EJounalGrpCriteria, ByRef grp3 As GReportClient.GDeclaration.EJounalGrpCriteria, ByRef nbGrp As Short)
        If grp1 = grp2 And grp2 = grp3 And grp1 = grp3 Then
            nbGrp = 1
        ElseIf grp1 = grp2 Or grp2 = grp3 Or grp1 = grp3 Then
            nbGrp = 2
            If grp1 = grp2 Then grp2 = grp3
        Else
            nbGrp = 3
        End If
    End Sub

    Public Sub Save()
        ' Writes the dates of the shared UI instance to the INI opened by Init, so Init must have
        ' run first.
        Config.WriteDate("Parameters", "StartDate", UI.StartDate.Value)
        Config.WriteDate("Parameters", "EndDate", UI.EndDate.Value)
    End Sub

    Private Sub Class_Initialize()
        GGlobal.Config = New GBasic.GConfig
        GGlobal.MMessage = New GBasic.GMMessage
        MGUIGClient = New GMGUIGClient
        GGlobal.MHelp = New GBasic.GMHelp
        GGlobal.MDB = New GBasic.GMDB
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub
    Private Sub Class_Terminate()
        GGlobal.Config = Nothing
        GGlobal.MMessage = Nothing
        MGUIGClient = Nothing
        GGlobal.MHelp = Nothing
        StartDate = Nothing
        EndDate = Nothing
    End Sub

End Class
