Option Strict Off
Option Explicit On

' Stand-in for the third-party data grid (not available here): a DataGridView underneath, with
' only the members the program uses. The column layout that the designer's PropBag held is lost,
' so a column is created when first addressed or when bound data has more columns.
Namespace C1.Win.C1TrueDBGrid

    ''' <summary>A grid showing the rows of an IGridData; Bookmark and Row are row indexes.</summary>
    Public Class C1TrueDBGrid
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Friend WithEvents View As New DataGridView
        Private WithEvents mDrop As New ComboBox
        Private mData As IGridData
        Private mPos As Integer
        Private mFilling As Boolean
        ' Set while the enabled state changes: Mono then calls Refresh only to repaint.
        Private mRepaintOnly As Boolean
        ' Value of the cell being edited before the edit, and the column edited in the drop-down.
        Private mOldValue As Object
        Private mDropCol As Integer = -1
        ' Edited cells of one row not yet written to the data.
        Private mDirtyRow As Integer = -1
        Private ReadOnly mDirtyCols As New List(Of Integer)

        Public Event RowColChange(ByVal sender As Object, ByVal e As RowColChangeEventArgs)
        Public Event SelChange(ByVal sender As Object, ByVal e As CancelEventArgs)
        Public Event BeforeColUpdate(ByVal sender As Object, ByVal e As BeforeColUpdateEventArgs)
        Public Event AfterColUpdate(ByVal sender As Object, ByVal e As ColEventArgs)
        Public Event ComboSelect(ByVal sender As Object, ByVal e As ColEventArgs)
        Public Event FetchRowStyle(ByVal sender As Object, ByVal e As FetchRowStyleEventArgs)

        Public Sub New()
            _Columns = New C1DataColumnCollection(Me)
            _Splits = New List(Of GridSplit) From {New GridSplit(Me)}
            BorderStyle = BorderStyle.Fixed3D
            View.Dock = DockStyle.Fill
            View.BorderStyle = BorderStyle.None
            View.AllowUserToAddRows = False
            View.AllowUserToDeleteRows = False
            View.AllowUserToResizeRows = False
            View.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            mDrop.DropDownStyle = ComboBoxStyle.DropDownList
            mDrop.DisplayMember = "DisplayValue"
            mDrop.Visible = False
            View.Controls.Add(mDrop)
            Controls.Add(View)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

#Region "Designer settings that are accepted and not used"
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowFilter As Boolean
        Public Property AllowRowSelect As Boolean
        Public Property AllowRowSizing As RowSizingEnum
        Public Property AllowSort As Boolean
        Public Property CaptionHeight As Integer
        Public Property GroupByCaption As String
        Public ReadOnly Property Images As New List(Of Image)
        Public Property MarqueeStyle As MarqueeEnum
        Public ReadOnly Property PreviewInfo As New PreviewInfo
        Public ReadOnly Property PrintInfo As New PrintInfo
        ''' <summary>The serialized layout of the original grid; its content is missing, so it is ignored.</summary>
        Public Property PropBag As String
        Public Property RowHeight As Integer
#End Region

        Public ReadOnly Property Columns As C1DataColumnCollection
        Public ReadOnly Property Splits As List(Of GridSplit)

        ''' <summary>The last column fills the width left (applied when the rows are loaded).</summary>
        Public Property ExtendRightColumn As Boolean

        ''' <summary>When set, FetchRowStyle is raised for each row as the rows are loaded.</summary>
        Public Property FetchRowStyles As Boolean

        Public Property AllowUpdate As Boolean
            Get
                Return Not View.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                View.ReadOnly = Not value
            End Set
        End Property

        Public Property MultiSelect As MultiSelectEnum
            Get
                Return If(View.MultiSelect, MultiSelectEnum.Simple, MultiSelectEnum.None)
            End Get
            Set(ByVal value As MultiSelectEnum)
                View.MultiSelect = (value <> MultiSelectEnum.None)
            End Set
        End Property

        Public Property RecordSelectors As Boolean
            Get
                Return View.RowHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                View.RowHeadersVisible = value
            End Set
        End Property

        ''' <summary>Stand-in hook: the data shown. Setting it creates the missing columns and loads the rows.</summary>
        Public Property GridData As IGridData
            Get
                Return mData
            End Get
            Set(ByVal value As IGridData)
                mData = value
                Refresh()
            End Set
        End Property

        ''' <summary>Stand-in hook: the indexes of the selected rows, in order.</summary>
        Public ReadOnly Property SelectedRows As Integer()
            Get
                Return View.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray()
            End Get
        End Property

#Region "Position"
        ''' <summary>The current row index. It may be set past the last row (no current row then).</summary>
        Public Property Bookmark As Integer
            Get
                Return mPos
            End Get
            Set(ByVal value As Integer)
                mPos = value
                ShowPosition()
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return mPos
            End Get
        End Property

        Public ReadOnly Property VisibleRows As Integer
            Get
                Return View.RowCount
            End Get
        End Property

        Public Sub MoveFirst()
            Bookmark = 0
        End Sub

        ''' <summary>Moves one row on; past the last row there is no current row.</summary>
        Public Sub MoveNext()
            Bookmark = mPos + 1
        End Sub

        Public Sub MovePrevious()
            Bookmark = Math.Max(0, Math.Min(mPos, VisibleRows) - 1)
        End Sub

        ''' <summary>Goes to bookmark + offset; raises an error when that row does not exist.</summary>
        Public Sub MoveRelative(ByVal offset As Integer, ByVal bookmark As Object)
            Dim target As Integer = CInt(bookmark) + offset
            If target < 0 OrElse target >= VisibleRows Then Throw New ArgumentOutOfRangeException("bookmark")
            Me.Bookmark = target
        End Sub

        Private Sub ShowPosition()
            Dim col As DataGridViewColumn = If(View.CurrentCell Is Nothing, Nothing, View.Columns(View.CurrentCell.ColumnIndex))
            ' (Mono's Columns.GetFirstColumn does not see the Visible state.)
            If col Is Nothing OrElse Not col.Visible Then col = View.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.Visible)
            If mPos >= 0 AndAlso mPos < View.RowCount AndAlso col IsNot Nothing Then
                View.CurrentCell = View(col.Index, mPos)
            Else
                View.CurrentCell = Nothing
            End If
        End Sub

        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles View.CurrentCellChanged
            If mFilling OrElse View.CurrentCell Is Nothing Then Return
            If View.CurrentCell.RowIndex <> mDirtyRow Then WritePending()
            mPos = View.CurrentCell.RowIndex
            RaiseEvent RowColChange(Me, New RowColChangeEventArgs)
        End Sub
#End Region

#Region "Data"
        ''' <summary>Reloads every row from the data, keeping the current row index.</summary>
        Public Overrides Sub Refresh()
            If mRepaintOnly Then
                MyBase.Refresh()
                Return
            End If
            View.EndEdit()
            mDropCol = -1
            mDrop.Visible = False
            mFilling = True
            View.Rows.Clear()
            mDirtyRow = -1
            mDirtyCols.Clear()
            If mData IsNot Nothing Then
                Columns.Ensure(mData.ColumnCount)
                If ExtendRightColumn AndAlso View.ColumnCount > 0 Then View.Columns(View.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                For r As Integer = 0 To If(View.ColumnCount = 0, -1, mData.RowCount - 1)
                    Dim cells(View.ColumnCount - 1) As Object
                    For c As Integer = 0 To Math.Min(mData.ColumnCount, View.ColumnCount) - 1
                        cells(c) = mData.Cell(r, c)
                    Next
                    View.Rows.Add(cells)
                    If FetchRowStyles Then
                        Dim args As New FetchRowStyleEventArgs(r)
                        RaiseEvent FetchRowStyle(Me, args)
                        View.Rows(r).DefaultCellStyle.ForeColor = args.CellStyle.ForeColor
                    End If
                Next
            End If
            mFilling = False
            ShowPosition()
            MyBase.Refresh()
        End Sub

        ''' <summary>A modal window opening or closing changes the enabled state; the rows and the
        ''' selection stay.</summary>
        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            mRepaintOnly = True
            Try
                MyBase.OnEnabledChanged(e)
            Finally
                mRepaintOnly = False
            End Try
        End Sub

        ''' <summary>Commits the cell being edited and writes the row's edited cells into the data.</summary>
        Public Sub UpdateData()
            View.EndEdit()
            WritePending()
        End Sub

        Private Sub WritePending()
            If mData IsNot Nothing AndAlso mDirtyRow < mData.RowCount Then
                For Each c As Integer In mDirtyCols
                    If c < mData.ColumnCount Then mData.Cell(mDirtyRow, c) = View(c, mDirtyRow).Value
                Next
            End If
            mDirtyRow = -1
            mDirtyCols.Clear()
        End Sub

        ''' <summary>The value in a row of a column; Nothing when the row does not exist.</summary>
        Friend Function CellValue(ByVal col As Integer, ByVal row As Integer) As Object
            If row < 0 OrElse row >= View.RowCount Then Return Nothing
            Return View(col, row).Value
        End Function

        ''' <summary>Changes a cell of the current row; it is written to the data by UpdateData.</summary>
        Friend Sub SetCellValue(ByVal col As Integer, ByVal value As Object)
            If mPos < 0 OrElse mPos >= View.RowCount Then Return
            View(col, mPos).Value = value
            If mDirtyRow <> mPos Then WritePending()
            mDirtyRow = mPos
            If Not mDirtyCols.Contains(col) Then mDirtyCols.Add(col)
        End Sub

        ''' <summary>Values compared as text; an enum member counts as its number.</summary>
        Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
            Return Convert.ToString(Plain(a)) = Convert.ToString(Plain(b))
        End Function

        Private Shared Function Plain(ByVal value As Object) As Object
            Return If(TypeOf value Is [Enum], Convert.ToInt64(value), value)
        End Function

        Friend Shared Function FindItem(ByVal items As ValueItems, ByVal value As Object) As Integer
            Return items.Values.FindIndex(Function(v) SameValue(v.Value, value))
        End Function
#End Region

#Region "Editing"
        Private Sub View_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles View.CellBeginEdit
            mOldValue = View(e.ColumnIndex, e.RowIndex).Value
            Dim items As ValueItems = Columns(e.ColumnIndex).ValueItems
            If items.Values.Count = 0 Then Return
            ' Columns with value items are edited in a drop-down over the cell.
            e.Cancel = True
            mDropCol = e.ColumnIndex
            mDrop.Items.Clear()
            mDrop.Items.AddRange(items.Values.ToArray())
            mDrop.SelectedIndex = FindItem(items, mOldValue)
            mDrop.Bounds = View.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            mDrop.Visible = True
            mDrop.Focus()
            mDrop.DroppedDown = True
        End Sub

        Private Sub View_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles View.CellEndEdit
            EndColUpdate(e.ColumnIndex)
        End Sub

        Private Sub mDrop_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles mDrop.SelectionChangeCommitted
            If mDropCol < 0 OrElse mDrop.SelectedItem Is Nothing Then Return
            View(mDropCol, mPos).Value = CType(mDrop.SelectedItem, ValueItem).Value
            RaiseEvent ComboSelect(Me, New ColEventArgs(mDropCol))
        End Sub

        Private Sub mDrop_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles mDrop.DropDownClosed
            View.Focus()
        End Sub

        Private Sub mDrop_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles mDrop.Leave
            If mDropCol < 0 Then Return
            Dim col As Integer = mDropCol
            mDropCol = -1
            mDrop.Visible = False
            EndColUpdate(col)
        End Sub

        ''' <summary>Delete or Backspace empties a cell edited through value items (the drop-down has
        ''' no empty entry), through the same update as a pick.</summary>
        Private Sub View_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles View.KeyDown, mDrop.KeyDown
            If (e.KeyCode <> Keys.Delete AndAlso e.KeyCode <> Keys.Back) OrElse View.CurrentCell Is Nothing Then Return
            Dim col As Integer = View.CurrentCell.ColumnIndex
            If Columns(col).ValueItems.Values.Count = 0 OrElse View.CurrentCell.ReadOnly Then Return
            e.Handled = True
            If mDropCol >= 0 Then
                mDrop.DroppedDown = False
            Else
                mOldValue = View(col, mPos).Value
            End If
            mDropCol = -1
            mDrop.Visible = False
            View(col, mPos).Value = Nothing
            EndColUpdate(col)
        End Sub

        ''' <summary>After a cell of the current row was edited: BeforeColUpdate, then AfterColUpdate
        ''' unless cancelled (the old value then comes back).</summary>
        Private Sub EndColUpdate(ByVal col As Integer)
            If SameValue(CellValue(col, mPos), mOldValue) Then Return
            Dim before As New BeforeColUpdateEventArgs(col, mOldValue)
            RaiseEvent BeforeColUpdate(Me, before)
            If before.Cancel Then
                View(col, mPos).Value = mOldValue
            Else
                SetCellValue(col, View(col, mPos).Value)
                RaiseEvent AfterColUpdate(Me, New ColEventArgs(col))
            End If
        End Sub
#End Region

#Region "Display and events of the view"
        Private Sub View_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles View.CellFormatting
            If e.RowIndex < 0 Then Return
            e.Value = Columns(e.ColumnIndex).DisplayText(e.Value)
            e.FormattingApplied = True
        End Sub

        Private Sub View_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles View.SelectionChanged
            If Not mFilling Then RaiseEvent SelChange(Me, New CancelEventArgs)
        End Sub

        Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs) Handles View.Click
            OnClick(e)
        End Sub

        Private Sub View_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles View.DoubleClick
            OnDoubleClick(e)
        End Sub
#End Region
    End Class

    ''' <summary>The grid's columns; addressing a column that does not exist yet creates it.</summary>
    Public Class C1DataColumnCollection
        Private ReadOnly mGrid As C1TrueDBGrid
        Private ReadOnly mList As New List(Of C1DataColumn)

        Friend Sub New(ByVal grid As C1TrueDBGrid)
            mGrid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataColumn
            Get
                Ensure(index + 1)
                Return mList(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Friend Sub Ensure(ByVal count As Integer)
            While mList.Count < count
                Dim view As New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable}
                mGrid.View.Columns.Add(view)
                mList.Add(New C1DataColumn(mGrid, view))
            End While
        End Sub
    End Class

    ''' <summary>A column of the grid, with its display settings (the split's display column).</summary>
    Public Class C1DataColumn
        Private ReadOnly mGrid As C1TrueDBGrid
        Private ReadOnly mView As DataGridViewColumn

        Friend Sub New(ByVal grid As C1TrueDBGrid, ByVal view As DataGridViewColumn)
            mGrid = grid
            mView = view
        End Sub

        ''' <summary>The name of the query column shown here (used by the list helper).</summary>
        Public Property DataField As String = ""
        Public ReadOnly Property ValueItems As New ValueItems

        Public Property Caption As String
            Get
                Return mView.HeaderText
            End Get
            Set(ByVal value As String)
                mView.HeaderText = value
            End Set
        End Property

        ''' <summary>The value in the current row.</summary>
        Public Property Value As Object
            Get
                Return mGrid.CellValue(mView.Index, mGrid.Bookmark)
            End Get
            Set(ByVal value As Object)
                mGrid.SetCellValue(mView.Index, value)
            End Set
        End Property

        ''' <summary>The text shown in the current row.</summary>
        Public ReadOnly Property Text As String
            Get
                Return CellText(mGrid.Bookmark)
            End Get
        End Property

        ''' <summary>The text shown in a row ("" when the row does not exist).</summary>
        Public Function CellText(ByVal bookmark As Object) As String
            Return DisplayText(mGrid.CellValue(mView.Index, CInt(bookmark)))
        End Function

        Friend Function DisplayText(ByVal value As Object) As String
            Dim i As Integer = If(ValueItems.Translate, C1TrueDBGrid.FindItem(ValueItems, value), -1)
            Return Convert.ToString(If(i < 0, value, ValueItems.Values(i).DisplayValue))
        End Function

        Public Property Width As Integer
            Get
                Return mView.Width
            End Get
            Set(ByVal value As Integer)
                mView.Width = value
            End Set
        End Property

        Public Property AllowSizing As Boolean
            Get
                Return mView.Resizable <> DataGridViewTriState.False
            End Get
            Set(ByVal value As Boolean)
                mView.Resizable = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mView.Visible
            End Get
            Set(ByVal value As Boolean)
                mView.Visible = value
            End Set
        End Property
    End Class
End Namespace
