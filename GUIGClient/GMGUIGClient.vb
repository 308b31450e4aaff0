Option Strict Off
Option Explicit On
Imports GUI
Imports GBasic
Imports GCard
Imports GData
Imports GUIGeski
Imports GGCLient

''' <summary>
''' Reads and writes the Report and ReportCriteria tables. With GCommit True, a method wraps its own
''' statements in a transaction and passes its success to EndTransaction. With GCommit False, the
''' caller owns the transaction.
''' </summary>
Friend Class GMGUIGClient

    ''' <summary>
    ''' EFindReport is the first member of the enum, so its value is 0; FindReport passes it to
    ''' GD.Error.Init as the error identifier when the lookup does not return exactly one row.
    ''' </summary>
    Private Enum EError
        EFindReport
    End Enum


    ''' <summary>
    ''' Starts False through Class_Initialize. It is public so that callers can set it, and none of
    ''' the methods shown here read it.
    ''' </summary>
    Public IsControlAllowed As Boolean

    ''' <summary>
    ''' Builds one INSERT statement from the report's members and runs it as a single query. It
    ''' returns True only if the transaction could be started (when GCommit is True) and the query
    ''' succeeded.
    ''' </summary>
    Public Function AddNewReport(ByVal Report As GUIReport, ByVal GCommit As Boolean) As Boolean
        Dim mySQL As String
        ' RetValue starts True so that, with GCommit False, the query still runs even though no
        ' BeginTransaction result is assigned.
        Dim RetValue As Boolean = True

        mySQL = "INSERT INTO Report (CompanyCode,RType,Code,Label,Detail,"
        ' Check goes through GReserveWord for the current BaseType. The same conversion is applied
        ' in UpdateReport and FindReport.
        mySQL = mySQL & UpgradeSupport.GBasicGBGlobal_definst.GB.SQLConverter.GReserveWord(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType, "Check")

        mySQL = mySQL & ",CumulType,CumulType2,CumulType3,CalendarCode)"
        ' Values must stay in the same order as the column list above.
        mySQL = mySQL & " VALUES (" & Report.CompanyCode.VBtoSQL
        ' Converting an enum with CType to String gives its numeric text, so the value goes into
        ' the statement unquoted; for example, an RType of 2 appends ",2".
        mySQL = mySQL & "," & CType(Report.RType, String)
        mySQL = mySQL & "," & Report.Code.VBtoSQL
        mySQL = mySQL & "," & Report.Label.VBtoSQL
        ' Detail and Check are converted with the database BaseType, the same way Check's column
        ' name is chosen, so their SQL form can differ between database types. The other text
        ' members use the plain VBtoSQL.
        mySQL = mySQL & "," & Report.detail.VBtoSQL(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType)
        mySQL = mySQL & "," & Report.Check.VBtoSQL(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType)
        ' The three cumulation types are written as their numeric text, and FindReport reads them
        ' back with CType to Byte.
        mySQL = mySQL & "," & CType(Report.CumulType, String)
        mySQL = mySQL & "," & CType(Report.CumulType2, String)
        mySQL = mySQL & "," & CType(Report.CumulType3, String)
        mySQL = mySQL & "," & Report.CalendarCode.VBtoSQL
        mySQL = mySQL & ")"
        If GCommit Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        ' EndTransaction receives the combined result. It is also called when BeginTransaction
        ' itself returned False, and then receives False.
        If GCommit Then UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(RetValue)
        If Not RetValue Then
            ' Error details are filled in only on failure, for the caller to report.
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "GMGUIGClient"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "AddNewReport"
            ' Info joins the company code and the report code with one space, which identifies the
            ' report whose write failed.
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = Report.CompanyCode.Value & " " & Report.Code.Value
        End If
        AddNewReport = RetValue
    End Function

    ''' <summary>
    ''' Inserts one ReportCriteria row that is tied to its report by the same three key values that
    ''' identify the Report row. CriteriaType decides which reader returns the row later:
    ''' LoadCriteria reads only ClientCriteria rows and LoadStatCode reads only StatCriteria rows.
    ''' </summary>
    Friend Function AddLinkCriteria(ByVal Report As GUIReport, ByVal Criteria As GUIGeski.GDeclaration.EReportCriteria, ByVal CVALUE As GReportClient.GCriteria, ByVal CriteriaType As GUIGeski.GDeclaration.ECriteriaType, ByVal GCommit As Boolean) As Boolean
        Dim mySQL As String
        Dim RetValue As Boolean = True
        Dim InternalRef As Double
        ' Each criterion row gets its InternalRef from GB.InternalRef at the time of the call.
        InternalRef = UpgradeSupport.GBasicGBGlobal_definst.GB.InternalRef

        mySQL = "INSERT INTO ReportCriteria (Report_CompanyCode,Report_Type,Report_Code,"
        mySQL = mySQL & "InternalRef,Criteria,Egality,CValue,CriteriaType,StatCode,Label)"
        mySQL = mySQL & " VALUES (" & Report.CompanyCode.VBtoSQL
        mySQL = mySQL & "," & CType(Report.RType, String)
        mySQL = mySQL & "," & Report.Code.VBtoSQL
        mySQL = mySQL & "," & CType(InternalRef, String)
        ' The criteria kind is stored as its numeric text, and LoadCriteria filters on that same
        ' numeric form.
        mySQL = mySQL & "," & CType(Criteria, String)
        ' Egality is converted with BaseType, like Detail and Check in the Report table.
        mySQL = mySQL & "," & CVALUE.Egality.VBtoSQL(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType)
        mySQL = mySQL & "," & CVALUE.Value.VBtoSQL
        mySQL = mySQL & "," & CType(CriteriaType, String)
        ' StatCode stores CVALUE.Criteria and Label stores CVALUE.Name. LoadStatCode reads them
        ' back into the same members.
        mySQL = mySQL & "," & CVALUE.Criteria.VBtoSQL
        mySQL = mySQL & "," & CVALUE.Name.VBtoSQL
        mySQL = mySQL & ")"
        If GCommit Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        ' This is the same transaction pattern as AddNewReport: with GCommit False, the caller's
        ' transaction decides whether this row is kept.
        If GCommit Then UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(RetValue)
        If Not RetValue Then
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "GMGUIGClient"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "AddLinkCriteria"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = Report.CompanyCode.Value & " " & Report.Code.Value
        End If
        AddLinkCriteria = RetValue
    End Function

    ''' <summary>
    ''' Rewrites every non-key column of one report. CompanyCode, RType and Code are used only to
    ''' find the row, so this method never changes them; changing a key means deleting the report
    ''' and adding it again.
    ''' </summary>
    Public Function UpdateReport(ByVal Report As GUIReport, ByVal GCommit As Boolean) As Boolean
        Dim mySQL As String
        Dim RetValue As Boolean = True

        mySQL = "UPDATE Report SET Label = " & Report.Label.VBtoSQL
        mySQL = mySQL & ", Detail = " & Report.detail.VBtoSQL(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType)
        ' The Check column name goes through GReserveWord here as well, so the SET clause uses the
        ' same column name as the INSERT.
        mySQL = mySQL & ", " & UpgradeSupport.GBasicGBGlobal_definst.GB.SQLConverter.GReserveWord(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType, "Check")
        mySQL = mySQL & " = " & Report.Check.VBtoSQL(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType)
        mySQL = mySQL & ", CumulType = " & CType(Report.CumulType, String)
        mySQL = mySQL & ", CumulType2 = " & CType(Report.CumulType2, String)
        mySQL = mySQL & ", CumulType3 = " & CType(Report.CumulType3, String)
        mySQL = mySQL & ", CalendarCode = " & Report.CalendarCode.VBtoSQL
        ' VBtoSQLEgal supplies both the comparison and the value, so there is no "=" before it.
        ' CompanyCode, RType and Code together identify one report.
        mySQL = mySQL & " WHERE CompanyCode" & Report.CompanyCode.VBtoSQLEgal
        mySQL = mySQL & " AND RType = " & CType(Report.RType, String)
        mySQL = mySQL & " AND Code" & Report.Code.VBtoSQLEgal
        If GCommit Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        If GCommit Then UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(RetValue)
        If Not RetValue Then
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "GMGUIGClient"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "UpdateReport"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = Report.CompanyCode.Value & " " & Report.Code.Value
        End If
        UpdateReport = RetValue
    End Function

    ''' <summary>
    ''' Criteria rows are deleted before the report row. The report delete runs only if the criteria
    ''' delete succeeded, and nothing runs if BeginTransaction fails.
    ''' </summary>
    Public Function DeleteReport(ByVal Report As GUIReport, ByVal GCommit As Boolean) As Boolean
        ' mySQL starts empty and is only run once a statement has been assigned, because each
        ' ExecuteQuery is guarded by RetValue.
        Dim mySQL As String = ""
        Dim RetValue As Boolean = True

        ' Both deletes run inside the one transaction started here, and EndTransaction receives
        ' their combined result.
        If GCommit Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        If RetValue Then
            mySQL = "DELETE FROM ReportCriteria"
            mySQL = mySQL & " WHERE Report_CompanyCode" & Report.CompanyCode.VBtoSQLEgal
            mySQL = mySQL & " AND Report_Type=" & CType(Report.RType, String)
            mySQL = mySQL & " AND Report_Code" & Report.Code.VBtoSQLEgal
        End If
        ' Each report's criteria rows share its three key values, so this one statement removes
        ' every kind of criteria row, client and stat.
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        If RetValue Then
            mySQL = "DELETE FROM Report"
            mySQL = mySQL & " WHERE CompanyCode" & Report.CompanyCode.VBtoSQLEgal
            mySQL = mySQL & " AND RType=" & CType(Report.RType, String)
            mySQL = mySQL & " AND Code" & Report.Code.VBtoSQLEgal
        End If
        ' Runs only if the criteria delete succeeded, so a failure there leaves the Report row in
        ' place.
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        If GCommit Then UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(RetValue)
        If Not RetValue Then
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "GMGUIGClient"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "DeleteReport"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = Report.CompanyCode.Value & " " & Report.Code.Value
        End If
        DeleteReport = RetValue
    End Function


    ''' <summary>
    ''' Removes only the report's criteria rows; the Report row itself stays.
    ''' </summary>
    Public Function DeleteAllCriteria(ByVal Report As GUIReport, ByVal GCommit As Boolean) As Boolean
        ' Runs the same criteria delete as the first step of DeleteReport, and uses the same
        ' transaction rule and the same error recording.
        Dim mySQL As String = ""
        Dim RetValue As Boolean = True

        If GCommit Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BeginTransaction()
        If RetValue Then
            mySQL = "DELETE FROM ReportCriteria"
            mySQL = mySQL & " WHERE Report_CompanyCode" & Report.CompanyCode.VBtoSQLEgal
            mySQL = mySQL & " AND Report_Type=" & CType(Report.RType, String)
            mySQL = mySQL & " AND Report_Code" & Report.Code.VBtoSQLEgal
        End If
        If RetValue Then RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQuery(mySQL)
        If GCommit Then UpgradeSupport.GGCLientGGCGlobal_definst.GGC.EndTransaction(RetValue)
        If Not RetValue Then
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Class = "GMGUIGClient"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Method = "DeleteReport"
            UpgradeSupport.GDataGDGlobal_definst.GD.Error.Info = Report.CompanyCode.Value & " " & Report.Code.Value
        End If
        DeleteAllCriteria = RetValue
    End Function


    ''' <summary>
    ''' Exactly one row must match. No rows, or more than one, records an error and returns False.
    ''' Report must already exist because its members are filled in place. The result set is closed
    ''' on every path.
    ''' </summary>
    Public Function FindReport(ByVal CompanyCode As GBasic.GBString, ByVal RType As GDeclaration.EReportType, ByVal Code As GBasic.GBString, ByRef Report As GUIReport) As Boolean
        Dim mySQL As String
        ' Starts as Nothing so that the close check at the end is skipped if the query fails
        ' before a result set is assigned.
        Dim MMDBResultSet As GBasic.GMDBResultSet = Nothing
        Dim NbRow As Integer
        Dim RetValue As Boolean = True

        mySQL = "SELECT CompanyCode,RType,Code,Label,Detail,"
        mySQL = mySQL & UpgradeSupport.GBasicGBGlobal_definst.GB.SQLConverter.GReserveWord(UpgradeSupport.GGCLientGGCGlobal_definst.GGC.BaseType, "Check")
        mySQL = mySQL & ",CumulType,CumulType2,CumulType3,CalendarCode"
        mySQL = mySQL & " FROM Report"
        mySQL = mySQL & " WHERE CompanyCode" & CompanyCode.VBtoSQLEgal
        mySQL = mySQL & " AND RType=" & CType(RType, String)
        mySQL = mySQL & " AND Code" & Code.VBtoSQLEgal
        ' NbRow receives the number of matching rows. Because the three key values are used in the
        ' filter, a correct table yields 0 or 1.
        RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQueryWithResult(mySQL, MMDBResultSet, NbRow)
        If RetValue Then
            If NbRow <> 1 Then
                ' MMessage is the shared message object that GGUIGClient.Init opens from the
                ' configured Message database. The error is raised at FatalError level.
                UpgradeSupport.GDataGDGlobal_definst.GD.Error.Init(MMessage, 6, EError.EFindReport, GBasic.GDeclaration.EErrorLevel.FatalError, "GMTicketReport", "FindReport", CompanyCode.Value & " " & Code.Value, "", 0, "")
                RetValue = False
            Else
                ' The row is read from the current position without MoveNext; with NbRow equal to
                ' 1 this is the only row.
                Report.CompanyCode.SQLToVB(MMDBResultSet.rdoColumns("CompanyCode").Value)
                Report.Code.SQLToVB(MMDBResultSet.rdoColumns("Code").Value)
                ' The numeric column value is converted back to the enum that AddNewReport wrote
                ' as numeric text.
                Report.RType = CType(MMDBResultSet.rdoColumns("RType").Value, GDeclaration.EReportType)
                Report.Label.SQLToVB(MMDBResultSet.rdoColumns("Label").Value)
                ' Detail and Check are assigned through Value directly, not through SQLToVB as the
                ' text members are.
                Report.detail.Value = MMDBResultSet.rdoColumns("Detail").Value
                Report.Check.Value = MMDBResultSet.rdoColumns("Check").Value
                ' CType to Byte throws an overflow exception for a stored value above 255 or below
                ' 0, so the cumulation types must stay within the Byte range.
                Report.CumulType = CType(MMDBResultSet.rdoColumns("CumulType").Value, Byte)
                Report.CumulType2 = CType(MMDBResultSet.rdoColumns("CumulType2").Value, Byte)
                Report.CumulType3 = CType(MMDBResultSet.rdoColumns("CumulType3").Value, Byte)
                Report.CalendarCode.SQLToVB(MMDBResultSet.rdoColumns("CalendarCode").Value)
            End If
        End If
        If Not MMDBResultSet Is Nothing Then MMDBResultSet.Close()
        FindReport = RetValue
    End Function


    ''' <summary>
    ''' Returns only ClientCriteria rows of the given criteria kind. They are appended to CValues,
    ''' and existing entries are kept. Row order is whatever the query returns.
    ''' </summary>
    Public Function LoadCriteria(ByVal Report As GUIReport, ByVal Criteria As GUIGeski.GDeclaration.EReportCriteria, ByVal CValues As GReportClient.GCollectionGCriteria) As Boolean
        ' Reads the criteria of one kind for one report, using the key values written by
        ' AddLinkCriteria, and builds one new GCriteria for each row.
        Dim MMDBResultSet As GBasic.GMDBResultSet = Nothing
        Dim NbRow As Integer
        Dim myCriteria As GReportClient.GCriteria
        Dim i As Short
        Dim RetValue As Boolean = True
        Dim mySQL As String
        ' Only CValue, Egality and Label are selected, so the Criteria member of each loaded item
        ' stays at whatever a new GCriteria holds.
        mySQL = "SELECT CValue,Egality,Label"
        mySQL = mySQL & " FROM ReportCriteria "
        mySQL = mySQL & " WHERE  Report_CompanyCode" & Report.CompanyCode.VBtoSQLEgal
        mySQL = mySQL & " AND Report_Type=" & CType(Report.RType, String)
        mySQL = mySQL & " AND Report_Code" & Report.Code.VBtoSQLEgal
        mySQL = mySQL & " AND Criteria=" & CType(Criteria, String)
        mySQL = mySQL & " AND CriteriaType=" & CType(GUIGeski.GDeclaration.ECriteriaType.ClientCriteria, String)
        RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQueryWithResult(mySQL, MMDBResultSet, NbRow)
        If RetValue Then
            ' i is Short, so more than 32767 rows would overflow.
            For i = 0 To NbRow - 1
                ' A new object is made for each row so that every collection entry is separate and
                ' later rows do not overwrite earlier ones.
                myCriteria = New GReportClient.GCriteria
                myCriteria.Value.SQLToVB(MMDBResultSet.rdoColumns("CValue").Value)
                myCriteria.Egality.Value = MMDBResultSet.rdoColumns("Egality").Value
                myCriteria.Name.SQLToVB(MMDBResultSet.rdoColumns("Label").Value)
                CValues.Add(myCriteria, Nothing, Nothing, Nothing)
                ' Moves to the next row only after all three columns are read. With NbRow at 0,
                ' the loop runs from 0 to -1 and adds nothing.
                MMDBResultSet.MoveNext()
            Next i
        End If
        If Not MMDBResultSet Is Nothing Then MMDBResultSet.Close()
        LoadCriteria = RetValue
    End Function

    ''' <summary>
    ''' Returns StatCriteria rows of every criteria kind and appends them without keys. StatCode
    ''' goes into Criteria.
    ''' </summary>
    Public Function LoadStatCode(ByVal Report As GUIReport, ByRef CValues As Collection) As Boolean
        ' CValues is a Visual Basic Collection, which is 1-based, so the first added criterion is
        ' item 1 after any entries already there.
        Dim MMDBResultSet As GBasic.GMDBResultSet = Nothing
        Dim NbRow As Integer
        Dim myCriteria As GReportClient.GCriteria
        Dim i As Short
        Dim RetValue As Boolean = True
        Dim mySQL As String
        ' No Criteria filter is applied, so stat rows of every criteria kind for the report are
        ' returned together.
        mySQL = "SELECT CValue,Egality, criteriaType,statCode,Label"
        mySQL = mySQL & " FROM ReportCriteria"
        mySQL = mySQL & " WHERE Report_CompanyCode" & Report.CompanyCode.VBtoSQLEgal
        mySQL = mySQL & " AND Report_Type=" & CType(Report.RType, String)
        mySQL = mySQL & " AND Report_Code" & Report.Code.VBtoSQLEgal
        mySQL = mySQL & " AND CriteriaType=" & CType(GUIGeski.GDeclaration.ECriteriaType.StatCriteria, String)
        RetValue = UpgradeSupport.GGCLientGGCGlobal_definst.GGC.ExecuteQueryWithResult(mySQL, MMDBResultSet, NbRow)
        If RetValue Then
            For i = 0 To NbRow - 1
                myCriteria = New GReportClient.GCriteria
                myCriteria.Value.SQLToVB(MMDBResultSet.rdoColumns("CValue").Value)
                myCriteria.Egality.Value = MMDBResultSet.rdoColumns("Egality").Value
                ' StatCode holds what AddLinkCriteria wrote from CVALUE.Criteria, so this restores
                ' the same member. Label goes back into Name the same way.
                myCriteria.Criteria.Value = MMDBResultSet.rdoColumns("StatCode").Value
                myCriteria.Name.Value = MMDBResultSet.rdoColumns("Label").Value
                ' Adding without a key places the item at the end, so duplicates of the same stat
                ' code are kept as separate entries.
                CValues.Add(myCriteria)
                MMDBResultSet.MoveNext()
            Next i
        End If
        If Not MMDBResultSet Is Nothing Then MMDBResultSet.Close()
        LoadStatCode = RetValue
    End Function

    ''' <summary>
    ''' Runs from New. It is the only place that sets IsControlAllowed, so every new instance starts
    ''' with it False.
    ''' </summary>
    Private Sub Class_Initialize()
        IsControlAllowed = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub
End Class
