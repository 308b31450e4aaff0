Option Strict Off
Option Explicit On
Imports Npgsql

Namespace GBasic

    ''' <summary>
    ''' A value copied from the current row at lookup time; later MoveNext calls don't change it,
    ''' and it is Nothing when the cursor was already past the end.
    ''' </summary>
    Public Class GMDBColumn
        Public Property Value As Object
    End Class

    ''' <summary>The rows of one query, read in full; column names are matched ignoring case.</summary>
    Public Class GMDBResultSet
        Private ReadOnly mNames As New List(Of String)
        ''' <summary>
        ''' Every row, copied in full by the constructor, so the reader can be closed right after.
        ''' </summary>
        Private ReadOnly mRows As New List(Of Object())
        ''' <summary>
        ''' Index of the current row, so the first row is current as soon as the set is built. With
        ''' 2 rows, two MoveNext calls reach 2 and EOF turns True.
        ''' </summary>
        Private mPos As Integer

        Friend Sub New(ByVal reader As Data.Common.DbDataReader)
            For i As Integer = 0 To reader.FieldCount - 1
                mNames.Add(reader.GetName(i))
            Next
            ' Names are taken before any row is read, so a query with no rows still knows its
            ' columns.
            While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                ' A SQL NULL stays DBNull.Value in the row, and callers that read the column see
                ' it as such.
                reader.GetValues(row)
                mRows.Add(row)
            End While
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mPos >= mRows.Count
            End Get
        End Property

        Public ReadOnly Property rdoColumns(ByVal name As String) As GMDBColumn
            Get
                ' Matching ignores case and takes the first column of that name when two share it.
                Dim i As Integer = mNames.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New ArgumentException("Unknown column " & name)
                Return New GMDBColumn With {.Value = If(EOF, Nothing, mRows(mPos)(i))}
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As GMDBColumn
            Get
                Return rdoColumns(name)
            End Get
        End Property

        ''' <summary>
        ''' There is no bound check: moving past the end only keeps EOF True and makes columns read
        ''' Nothing.
        ''' </summary>
        Public Sub MoveNext()
            mPos += 1
        End Sub

        Public Sub Close()
            mRows.Clear()
        End Sub
    End Class

    ''' <summary>One PostgreSQL connection. Failures return False and are recorded in the shared error.</summary>
    Public Class GMDB
        Private mConnection As NpgsqlConnection
        ''' <summary>
        ''' When set by BeginTransaction, every command MakeCommand builds joins it; Nothing means
        ''' each statement commits on its own.
        ''' </summary>
        Private mTransaction As NpgsqlTransaction

        Public ReadOnly Property DSN As String

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mConnection IsNot Nothing AndAlso mConnection.State = ConnectionState.Open
            End Get
        End Property

        Public Function Connect(ByVal dsn As String) As Boolean
            Try
                ' Kept before opening, so DSN shows the string tried even when Open fails.
                _DSN = dsn
                mConnection = New NpgsqlConnection(dsn)
                mConnection.Open()
                Return True
            Catch ex As Exception
                GError.Current.Fail("GMDB", "Connect", ex.Message)
                Return False
            End Try
        End Function

        Public Sub Disconnect()
            If mConnection IsNot Nothing Then mConnection.Dispose()
            mConnection = Nothing
        End Sub

        Private Function MakeCommand(ByVal sql As String, ByVal params() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, mConnection, mTransaction)
            For i As Integer = 0 To params.Length - 1
                ' Values become @p0, @p1 ... by position, and Nothing becomes SQL NULL:
                ' Execute(sql, "A", Nothing) sends "A" and NULL.
                cmd.Parameters.AddWithValue("p" & i, If(params(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>Runs a SELECT; values are given as @p0, @p1 ... parameters.</summary>
        Public Function Query(ByVal sql As String, ByRef rs As GMDBResultSet, ByVal ParamArray params() As Object) As Boolean
            Try
                ' The reader is disposed when Using ends, which is fine because GMDBResultSet has
                ' already copied every row.
                Using cmd = MakeCommand(sql, params), reader = cmd.ExecuteReader()
                    rs = New GMDBResultSet(reader)
                End Using
                Return True
            Catch ex As Exception
                ' On failure rs is left as the caller passed it, and the SQL goes into the error's
                ' Info.
                GError.Current.Fail("GMDB", "Query", ex.Message, sql)
                Return False
            End Try
        End Function

        ''' <summary>Runs a statement that returns no rows; values are given as @p0, @p1 ... parameters.</summary>
        Public Function Execute(ByVal sql As String, ByVal ParamArray params() As Object) As Boolean
            Try
                Using cmd = MakeCommand(sql, params)
                    ' Success only means no exception: a statement that matches no row still
                    ' returns True.
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                GError.Current.Fail("GMDB", "Execute", ex.Message, sql)
                Return False
            End Try
        End Function

        Public Function ExecuteQueryWithResult(ByVal sql As String, ByRef rs As GMDBResultSet, Optional ByRef rowCount As Integer = 0) As Boolean
            ' No parameters are passed, so any value must already be written into sql; rowCount is
            ' 0 when the query fails.
            Dim ok As Boolean = Query(sql, rs)
            rowCount = If(ok, rs.RowCount, 0)
            Return ok
        End Function

        Public Function BeginTransaction() As Boolean
            Try
                mTransaction = mConnection.BeginTransaction()
                Return True
            Catch ex As Exception
                GError.Current.Fail("GMDB", "BeginTransaction", ex.Message)
                Return False
            End Try
        End Function

        Public Sub EndTransaction(ByVal commit As Boolean)
            ' Without an open transaction this does nothing; afterwards the transaction is
            ' cleared, so later commands commit on their own again.
            If mTransaction Is Nothing Then Exit Sub
            If commit Then mTransaction.Commit() Else mTransaction.Rollback()
            mTransaction.Dispose()
            mTransaction = Nothing
        End Sub
    End Class
End Namespace
