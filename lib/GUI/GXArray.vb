Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>A two-dimensional array (rows by columns) that a grid can show: grid row = array row,
    ''' grid column = array column. A cell never set, or set to Nothing (emptied), holds DBNull.</summary>
    Public Class GXArray
        Implements C1.Win.C1TrueDBGrid.IGridData

        Private ReadOnly mRows As New List(Of Object())
        Private mRow0 As Integer
        Private mCol0 As Integer
        Private mColN As Integer = -1

        ''' <summary>Reallocates the array, contents discarded; rowN = row0 - 1 gives no rows.</summary>
        Public Sub [ReDim](ByVal row0 As Integer, ByVal rowN As Integer, ByVal col0 As Integer, ByVal colN As Integer)
            mRow0 = row0
            mCol0 = col0
            mColN = colN
            mRows.Clear()
            For r As Integer = row0 To rowN
                mRows.Add(NewRow())
            Next
        End Sub

        Private Function NewRow() As Object()
            Dim row(mColN - mCol0) As Object
            For c As Integer = 0 To row.Length - 1
                row(c) = DBNull.Value
            Next
            Return row
        End Function

        ''' <summary>Inserts an empty row at index (only rows, dimension 1, are inserted).</summary>
        Public Sub Insert(ByVal dimension As Integer, ByVal index As Integer)
            mRows.Insert(index - mRow0, NewRow())
        End Sub

        ''' <summary>Removes the row at index (only rows, dimension 1, are removed).</summary>
        Public Sub Delete(ByVal dimension As Integer, ByVal index As Integer)
            mRows.RemoveAt(index - mRow0)
        End Sub

        Public Property Value(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return mRows(row - mRow0)(col - mCol0)
            End Get
            Set(ByVal value As Object)
                mRows(row - mRow0)(col - mCol0) = If(value, DBNull.Value)
            End Set
        End Property

        Public ReadOnly Property NumberOfRows As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        ''' <summary>Dimension 1 = rows, 2 = columns.</summary>
        Public Function UpperBound(ByVal dimension As Integer) As Integer
            Return If(dimension = 1, mRow0 + mRows.Count - 1, mColN)
        End Function

        Public Function LowerBound(ByVal dimension As Integer) As Integer
            Return If(dimension = 1, mRow0, mCol0)
        End Function

        ''' <summary>Shows the array in the grid. grid.Refresh re-reads it and grid.UpdateData writes
        ''' the edited cells back.</summary>
        Public Sub BindToGrid(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid)
            grid.GridData = Me
        End Sub

        Private ReadOnly Property GridRowCount As Integer Implements C1.Win.C1TrueDBGrid.IGridData.RowCount
            Get
                Return mRows.Count
            End Get
        End Property

        Private ReadOnly Property GridColumnCount As Integer Implements C1.Win.C1TrueDBGrid.IGridData.ColumnCount
            Get
                Return mColN - mCol0 + 1
            End Get
        End Property

        Private Property GridCell(ByVal row As Integer, ByVal col As Integer) As Object Implements C1.Win.C1TrueDBGrid.IGridData.Cell
            Get
                Return Value(row + mRow0, col + mCol0)
            End Get
            Set(ByVal value As Object)
                Me.Value(row + mRow0, col + mCol0) = value
            End Set
        End Property
    End Class
End Namespace
