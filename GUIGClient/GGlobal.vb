' Starts the program and holds state shared with the client class. main permits a single running
' instance, takes a direct or query mode from the command line and runs Init on the GGUIGClient
' kept in UI. After an OK from the connect dialog it passes the chosen cashier and company to the
' client library and runs the main form. The other routines build criteria collections with
' comma-separated display text, keep per-key row text in CurRows and copy criteria into GXArray
' rows.
Option Strict Off
Option Explicit On

Imports GBasic
Imports GData
Imports GUI
Imports GUIGeski
Imports GReportClient
Module GGlobal
    Private Const CDIRECT As String = "direct"
    Private Const CQUERY As String = "query"
    Public UI As GGUIGClient
    Public MGUIGClient As New GMGUIGClient
    Public MMessage As GBasic.GMMessage
    Public MHelp As GBasic.GMHelp
    Public MDB As GBasic.GMDB
    Public Config As GBasic.GConfig
    ''' <summary>
    ''' Keyed by the trimmed decimal text of a Short, e.g. Key 7 is stored under "7" because Trim
    ''' drops the leading space that Str adds.
    ''' </summary>
    Public CurRows As Collection

    <STAThread()>
    Public Sub main()
        GBasicCS.HandleException.ActivateExceptionHandler()
        UpgradeSupport.InitUpgradeSupport()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        Try
            ' Goes on only when at most one process has this name, so a second copy just returns.
            If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <= 0 Then

                UI = New GGUIGClient


                Dim SCommand As String
                SCommand = Trim(Command())
                UI.Query = False
                ' Any other argument, including none, keeps the direct mode set above.
                Select Case SCommand
                    Case CDIRECT
                        UI.Query = False
                    Case CQUERY
                        UI.Query = True
                End Select
                If UI.Init = False Then Exit Sub
                Dim frm As frmConnect
                frm = New frmConnect
                If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Only after an OK are the cashier and company codes held in UI copied into
                    ' the client library and used to load that company's configuration.
                    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.UserCode.Value = UI.Cashier.Code.Value
                    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CompanyCode.Value = UI.Company.Code.Value
                    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CConfig.Find(UI.Company.Code)
                    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.CopyInfolist(UI.Company.Code)
                    UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ClearEmptyFamilies(UI.Company.Code)
                    System.Windows.Forms.Application.Run(frmClient.DefInstance)
                End If
            End If
        Finally
            ' Runs on every exit path, including the early return after a failed Init and
            ' exceptions.
            Skidata.Internationalization.ResourceFileManager.MyInstance.Dispose()
        End Try
    End Sub

    Public Sub ChangeCurRows(ByRef Key As Short, ByRef v As String)
        ' Remove raises an error when the key is absent, so the entry must already exist;
        ' re-adding puts it at the end under the same key.
        CurRows.Remove(Trim(Str(Key)))
        CurRows.Add(v, Trim(Str(Key)))
    End Sub

    Public Function GetCurRows(ByRef Key As Short) As String
        GetCurRows = CurRows.Item(Trim(Str(Key)))
    End Function

    Public Sub SaveCurRows(ByRef Key As Short, ByRef nbr As Short, ByRef v As String)
        If (nbr > 0) Then
            ChangeCurRows(Key, v)
        Else
            ChangeCurRows(Key, "")
        End If
    End Sub

    Public Sub FillColCrit(ByVal XCrit As GUIGeski.GDeclaration.EReportCriteria, ByVal XEgality As GUIGeski.GDeclaration.EEgalCriteria, ByVal XValue As String, ByVal XName As String, ByVal RCrit As GUIGeski.GDeclaration.EReportCriteria, ByVal ColCrit As GReportClient.GCollectionGCriteria, ByRef SCrit As String)
        Dim myCrit As New GReportClient.GCriteria

        If RCrit = XCrit Then
            myCrit = New GReportClient.GCriteria
            myCrit.Value.Value = Trim(XValue)
            myCrit.Egality.Value = (XEgality = GUIGeski.GDeclaration.EEgalCriteria.Egality)
            myCrit.Name.Value = Trim(XName)

            ' e.g. SCrit "A" plus a non-equality value "B" becomes "A,(-)B".
            If Trim(SCrit) <> "" Then SCrit = SCrit & ","
            SCrit = SCrit & PrepareSColCrit((myCrit.Value.Value), (myCrit.Egality.Value))

            ColCrit.Add(myCrit, Nothing, Nothing, Nothing)
        End If
    End Sub

    Public Sub CheckColCrit(ByRef Limits As GReportClient.GCollectionGCriteria, ByRef SLimit As String)
        If Limits.Count = 0 Then
            ' ByRef, so an empty collection becomes Nothing for the caller and the text shows "*";
            ' otherwise the text is capped at 200 characters.
            Limits = Nothing
            SLimit = "*"
        Else
            SortCollection(Limits)
            SLimit = Left(SLimit, 200)
        End If
    End Sub

    Public Function PrepareSColCrit(ByRef Criteria As String, ByRef Egality As Boolean) As String
        Dim Prev As New GBasic.GBString
        Dim Cur As String = ""
        Dim Reste As String
        Dim Temp As String = ""

        Prev.Value = Trim(Criteria)

        ' A non-blank seed makes the loop run at least once; it ends when Separate leaves Reste
        ' blank.
        Reste = "A"

        Do While Trim(Reste) <> ""
            Prev.Separate(",", Cur, Reste, CompareMethod.Binary)
            ' When Egality is false each piece gets a (-) prefix, and commas go only between
            ' pieces, e.g. pieces X then Y give "(-)X,(-)Y".
            If Not Egality Then Temp = Temp & "(-)"
            Temp = Temp & Trim(Cur) & IIf(Trim(Reste) = "", "", ",")
            Prev.Value = Reste
        Loop

        PrepareSColCrit = Temp
    End Function

    Private Sub SortCollection(ByRef myCollec As GReportClient.GCollectionGCriteria)
        Dim myCrit As New GReportClient.GCriteria
        Dim i As Short
        For i = 2 To myCollec.Count 'We leave the first element with the regular egallity
            myCrit = myCollec.Item(i)
            If myCrit.Egality.Value Then
                ' Re-adding at position 1 shifts the items before i up by one and leaves the later
                ' items at their indexes, so the scan stays aligned; equality items end up at the
                ' front in reverse order of discovery.
                myCollec.Remove(i)
                myCollec.Add(myCrit, Nothing, 1, Nothing)
            End If
        Next i
    End Sub

    Public Sub LoadCriteria(ByRef X As GUI.GXArray, ByRef NbList As Short, ByVal CriteriaType As GUIGeski.GDeclaration.EReportCriteria, ByVal List As GReportClient.GCollectionGCriteria)
        Dim i As Integer
        For i = NbList To NbList + List.Count - 1
            X.Value(i, 0) = CType(CriteriaType, Long)

            If List.Item(i - NbList + 1).Egality.Value Then
                X.Value(i, 1) = CType(GUIGeski.GDeclaration.EEgalCriteria.Egality, Long)
            Else
                X.Value(i, 1) = CType(GUIGeski.GDeclaration.EEgalCriteria.NEgality, Long)
            End If

            X.Value(i, 2) = List.Item(i - NbList + 1).Value.Value
            X.Value(i, 3) = List.Item(i - NbList + 1).Name.Value
            If X.UpperBound(2) = 4 Then
                X.Value(i, 4) = ""
            End If
        Next i
        ' After the loop i is one past the last row written, so NbList moves to the next free row,
        ' e.g. NbList 2 with 3 items becomes 5; an empty list leaves it unchanged.
        NbList = i
    End Sub
End Module
