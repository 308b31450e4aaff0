Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Fills a grid with the rows of a query (Req), read through its own connection. Each grid
    ''' column shows the query column named by its DataField (case ignored).</summary>
    Public Class GTDBGrid
        Private ReadOnly mDB As New GBasic.GMDB
        Private ReadOnly mRows As New GXArray

        Public Property List As C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Public Property Req As String = ""
        ''' <summary>The number of rows loaded by the last Init or Refresh.</summary>
        Public Property RowCount As Integer

        Public WriteOnly Property MultipleSelect As Boolean
            Set(ByVal value As Boolean)
                List.MultiSelect = If(value, C1.Win.C1TrueDBGrid.MultiSelectEnum.Simple, C1.Win.C1TrueDBGrid.MultiSelectEnum.None)
            End Set
        End Property

        ''' <summary>The selected rows' bookmarks, read from the grid's selection on each call.</summary>
        Public ReadOnly Property SelBookmarks As Collection
            Get
                Dim marks As New Collection
                For Each row As Integer In List.SelectedRows
                    marks.Add(row)
                Next
                Return marks
            End Get
        End Property

        ''' <summary>Opens a connection to dsn and loads Req. The list is read-only. n and ratio are not used.</summary>
        Public Sub Init(ByVal dsn As String, ByVal n As Integer, ByVal ratio As Double)
            SetFlatStyle(List)
            List.AllowUpdate = False
            If mDB.Connect(dsn) Then Refresh()
        End Sub

        ''' <summary>Runs Req again and reloads the grid (no rows when the query fails; the error is in GError.Current).</summary>
        Public Sub Refresh()
            Dim rs As GBasic.GMDBResultSet = Nothing
            Dim cols As Integer = List.Columns.Count
            If Not mDB.Query(Req, rs) Then
                mRows.ReDim(0, -1, 0, cols - 1)
            Else
                mRows.ReDim(0, rs.RowCount - 1, 0, cols - 1)
                For r As Integer = 0 To rs.RowCount - 1
                    For c As Integer = 0 To cols - 1
                        Dim field As String = List.Columns(c).DataField
                        If field <> "" Then mRows.Value(r, c) = rs.rdoColumns(field).Value
                    Next
                    rs.MoveNext()
                Next
                rs.Close()
            End If
            RowCount = mRows.NumberOfRows
            mRows.BindToGrid(List)
        End Sub

        Public Shared Sub SetFlatStyle(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid)
            grid.BorderStyle = BorderStyle.FixedSingle
        End Sub
    End Class
End Namespace
