Option Strict Off
Option Explicit On
Imports GBasic
Imports Coll = GReportClient.GCollectionGCriteria

Namespace GReportClient

    ''' <summary>The work of the history reports on one history table (db/schema.sql). Make selects
    ''' the company's rows in the date range, or in the periods of the chosen calendar, that every
    ''' criteria collection allows, and lists them by the grouping levels with a total per group;
    ''' Header keeps the lines printed above the rows; Edit shows both in the report viewer.
    ''' Texts: catalogue group 225, criterion names group 201.</summary>
    Friend Class GHisto
        Private Const Texts As Integer = 225
        Private Const TTotal As Integer = 1
        Private Const TDate As Integer = 2
        Private Const TCalendar As Integer = 6

        Private ReadOnly mTable As String
        Private ReadOnly mDateColumn As String
        Private ReadOnly mTotal As String
        Private ReadOnly mTitle As Integer
        Private ReadOnly mTotalCaption As Integer
        Private ReadOnly mDomain As Integer
        Private ReadOnly mColumns() As String
        Private ReadOnly mCrits() As Integer
        Private ReadOnly mGrpCodes() As Integer

        ''' <summary>The rows that Make computed; the column names are the captions.</summary>
        Public ReadOnly Property Rows As New DataTable
        Public ReadOnly Property HeaderLines As New List(Of String)

        ''' <summary>columns: the table's criteria columns, in the order of the collections given to
        ''' Make and Header, then any column used only for grouping; crits: the criterion of each
        ''' (0 for a grouping-only column); grpCodes: the code of the grouping list (domain) that
        ''' groups by each column, Nothing when the codes are the criteria. total: the SQL of the
        ''' value totalled; title: the message group of the journal's window, whose entry 0 is its
        ''' title; totalCaption: an entry of group 225.</summary>
        Public Sub New(ByVal table As String, ByVal dateColumn As String, ByVal total As String, ByVal title As Integer, ByVal totalCaption As Integer, ByVal domain As Integer,
                       ByVal columns() As String, ByVal crits() As Integer, Optional ByVal grpCodes() As Integer = Nothing)
            mTable = table
            mDateColumn = dateColumn
            mTotal = total
            mTitle = title
            mTotalCaption = totalCaption
            mDomain = domain
            mColumns = columns
            mCrits = crits
            mGrpCodes = If(grpCodes, crits)
        End Sub

        Private Function Caption(ByVal i As Integer) As String
            If mCrits(i) > 0 Then Return GUI.GCatalogue.Text(GUI.GCatalogue.CriterionNames, mCrits(i))
            Return GMMessage.Open(GGCLient.GGCGlobal.GGC.MDataBaseName).Domain(mDomain)(mGrpCodes(i))
        End Function

        ''' <summary>colls(i) filters mColumns(i); Nothing or an empty collection is no filter. The
        ''' value of an item is a comma list ("" and "*" mean no value): a row must have one of the
        ''' values of the equal items and none of the values of the not-equal items. groups is the
        ''' number of distinct levels among grp1 to grp3 (GiveGrp); codes that name no column (no
        ''' grouping) are skipped, and there is no level when detailGroup is False. A calendar
        ''' replaces the dates and adds its period as the first level. Detail lists the rows under
        ''' their group. False with the shared error filled when the query fails.</summary>
        Public Function Make(ByVal companyCode As GBString, ByVal colls() As Coll, ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString,
                             ByVal grp1 As Integer, ByVal grp2 As Integer, ByVal grp3 As Integer, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean) As Boolean
            Dim params As New List(Of Object) From {companyCode.Value}
            Dim levels As New List(Of Integer) ' column index per level; -1 is the calendar period
            Dim sql As String = "SELECT h." & String.Join(", h.", mColumns) & ", h." & mDateColumn & " AS HDate, " & mTotal & " AS HTotal"
            Dim order As String = ""
            Dim rs As GMDBResultSet = Nothing

            If calendar Is Nothing Then
                sql = sql & " FROM " & mTable & " h WHERE h.CompanyCode = @p0 AND h." & mDateColumn & " >= @p1 AND h." & mDateColumn & " < @p2"
                params.Add(dateStart.Value)
                params.Add(dateEnd.Value.Date.AddDays(1))
            Else
                sql = sql & ", p.StartDate AS PStart, p.EndDate AS PEnd FROM " & mTable & " h JOIN CalendarPeriod p ON p.CompanyCode = h.CompanyCode AND p.Calendar_Code = @p1"
                sql = sql & " AND h." & mDateColumn & " >= p.StartDate AND h." & mDateColumn & " < p.EndDate + 1 WHERE h.CompanyCode = @p0"
                params.Add(calendar.Value)
                levels.Add(-1)
                order = "p.StartDate, "
            End If
            For i As Integer = 0 To colls.Length - 1
                For Each egal As Boolean In {True, False}
                    Dim values() As String = If(colls(i), New Coll).Where(Function(c) c.Egality.Value = egal).SelectMany(Function(c) c.Value.Value.Split(","c)).
                        Select(Function(v) Trim(v)).Where(Function(v) v <> "" And v <> "*").ToArray()
                    If values.Length > 0 Then
                        sql = sql & " AND " & If(egal, "", "NOT ") & "COALESCE(h." & mColumns(i) & ", '') = ANY(@p" & params.Count & ")"
                        params.Add(values)
                    End If
                Next
            Next
            If detailGroup Then
                For Each code As Integer In {grp1, grp2, grp3}.Take(groups)
                    Dim i As Integer = Array.IndexOf(mGrpCodes, code)
                    If i >= 0 AndAlso Not levels.Contains(i) Then levels.Add(i)
                Next
            End If
            For Each i As Integer In levels.Where(Function(l) l >= 0)
                order = order & "COALESCE(h." & mColumns(i) & ", ''), "
            Next
            If Not GData.GDGlobal.GD.MDB.Query(sql & " ORDER BY " & order & "h." & mDateColumn, rs, params.ToArray()) Then Return False

            _Rows = New DataTable
            For Each i As Integer In levels
                Rows.Columns.Add(If(i < 0, GUI.GCatalogue.Text(GUI.GCatalogue.Captions, GUI.GCatalogue.CaptionPeriod), Caption(i)), GetType(String))
            Next
            Dim others = Enumerable.Range(0, mColumns.Length).Where(Function(i) Not levels.Contains(i)).ToList()
            If detail Then
                Rows.Columns.Add(GUI.GCatalogue.Text(Texts, TDate), GetType(String))
                For Each i As Integer In others
                    Rows.Columns.Add(Caption(i), GetType(String))
                Next
            End If
            Rows.Columns.Add(GUI.GCatalogue.Text(Texts, mTotalCaption), GetType(Decimal))

            Dim n As Integer = levels.Count
            Dim sums(n) As Decimal
            Dim prev() As String = Nothing
            Do While Not rs.EOF
                Dim keys() As String = levels.Select(Function(l) If(l < 0, New GBDate(rs("PStart").Value).DateFormatString & " - " & New GBDate(rs("PEnd").Value).DateFormatString, Text(rs, l))).ToArray()
                If prev IsNot Nothing Then
                    Dim j As Integer = 0
                    Do While j < n AndAlso keys(j) = prev(j)
                        j = j + 1
                    Loop
                    For k As Integer = n To j + 1 Step -1
                        AddTotal(prev, k, sums(k))
                    Next
                End If
                If detail Then
                    Dim d As Date = rs("HDate").Value
                    Rows.Rows.Add(keys.Concat({New GBDate(d).DateFormatString & Format(d, " HH:mm")}).Concat(others.Select(Function(i) Text(rs, i))).Concat({CDec(rs("HTotal").Value)}).ToArray())
                End If
                For k As Integer = 0 To n
                    sums(k) = sums(k) + CDec(rs("HTotal").Value)
                Next
                prev = keys
                rs.MoveNext()
            Loop
            If prev IsNot Nothing Then
                For k As Integer = n To 0 Step -1
                    AddTotal(prev, k, sums(k))
                Next
            End If
            Return True
        End Function

        Private Function Text(ByVal rs As GMDBResultSet, ByVal i As Integer) As String
            Dim v As Object = rs(mColumns(i)).Value
            Return If(IsDBNull(v), "", CStr(v))
        End Function

        ''' <summary>The total of level k (0 is the whole report) under the keys of its group; the
        ''' word Total goes in the column after them, when that column is not the total's. The sum
        ''' is then cleared for the next group.</summary>
        Private Sub AddTotal(ByVal keys() As String, ByVal k As Integer, ByRef sum As Decimal)
            Dim row As DataRow = Rows.NewRow()
            For i As Integer = 0 To k - 1
                row(i) = keys(i)
            Next
            If k < Rows.Columns.Count - 1 Then row(k) = GUI.GCatalogue.Text(Texts, TTotal)
            row(Rows.Columns.Count - 1) = sum
            Rows.Rows.Add(row)
            sum = 0
        End Sub

        ''' <summary>The company, the period or the calendar, then one line per collection given
        ''' (colls(i) is the criterion of mColumns(i)): its values as the journal windows summarise
        ''' them, "(-)" before each value of a not-equal item.</summary>
        Public Sub Header(ByVal company As GData.GCompany, ByVal colls() As Coll, ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Dim rs As GMDBResultSet = Nothing
            HeaderLines.Clear()
            HeaderLines.Add(GUI.GCatalogue.Text(GUI.GCatalogue.CriterionNames, GUIGeski.GDeclaration.EReportCriteria.EGCRCompany) & ": " & company.Code.Value & " " & company.Name.Value)
            If calendar Is Nothing Then
                HeaderLines.Add(GUI.GCatalogue.Text(GUI.GCatalogue.Captions, GUI.GCatalogue.CaptionPeriod) & ": " & dateStart.DateFormatString & " - " & dateEnd.DateFormatString)
            Else
                GData.GDGlobal.GD.MDB.Query("SELECT Label FROM Calendar WHERE CompanyCode = @p0 AND Code = @p1", rs, company.Code.Value, calendar.Value)
                HeaderLines.Add(GUI.GCatalogue.Text(Texts, TCalendar) & ": " & calendar.Value & If(rs Is Nothing OrElse rs.EOF, "", " " & rs("Label").Value))
            End If
            For i As Integer = 0 To colls.Length - 1
                If colls(i) IsNot Nothing AndAlso colls(i).Count > 0 Then
                    HeaderLines.Add(Caption(i) & ": " & String.Join(",", colls(i).Select(Function(c) String.Join(",", c.Value.Value.Split(","c).Select(Function(v) If(c.Egality.Value, "", "(-)") & Trim(v))))))
                End If
            Next
        End Sub

        ''' <summary>Shows the report on screen, titled as the journal's window and by the given
        ''' title (the model's name) when there is one.</summary>
        Public Sub Edit(ByVal title As GBString)
            Dim heading As String = GUI.GCatalogue.Text(mTitle, 0)
            If title IsNot Nothing AndAlso title.Value <> "" Then heading = heading & " - " & title.Value
            GUI.GReportViewer.Show(heading, HeaderLines, Rows)
        End Sub
    End Class
End Namespace
