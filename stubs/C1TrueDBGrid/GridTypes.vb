Option Strict Off
Option Explicit On

' Stand-in for the third-party grid library (not available here): the small types that go with
' the grid control. Only the members the program uses.
Namespace C1.Win.C1TrueDBGrid

    ''' <summary>Stand-in hook: the table a grid shows, rows and columns counted from 0.</summary>
    Public Interface IGridData
        ReadOnly Property RowCount As Integer
        ReadOnly Property ColumnCount As Integer
        Property Cell(ByVal row As Integer, ByVal col As Integer) As Object
    End Interface

    Public Enum MarqueeEnum
        FloatingEditor
    End Enum

    Public Enum MultiSelectEnum
        None
        Simple
    End Enum

    Public Enum RowSizingEnum
        None
    End Enum

    Public Class RowColChangeEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Arguments of SelChange.</summary>
    Public Class CancelEventArgs
        Inherits EventArgs
    End Class

    Public Class ColEventArgs
        Inherits EventArgs
        Public ReadOnly Property ColIndex As Integer

        Public Sub New(ByVal colIndex As Integer)
            _ColIndex = colIndex
        End Sub
    End Class

    ''' <summary>Raised before an edited cell is committed; the handler may cancel or change Value.</summary>
    Public Class BeforeColUpdateEventArgs
        Inherits ColEventArgs
        Public ReadOnly Property OldValue As Object
        Public Property Cancel As Boolean

        Public Sub New(ByVal colIndex As Integer, ByVal oldValue As Object)
            MyBase.New(colIndex)
            _OldValue = oldValue
        End Sub
    End Class

    ''' <summary>The style a FetchRowStyle handler sets for one row.</summary>
    Public Class CellStyle
        Public Property ForeColor As Color
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property CellStyle As New CellStyle

        Public Sub New(ByVal row As Integer)
            _Row = row
        End Sub
    End Class

    ''' <summary>One stored value of a column and the text shown for it.</summary>
    Public Class ValueItem
        Public Property Value As Object
        Public Property DisplayValue As Object
    End Class

    ''' <summary>The value items of a column. With Translate the cells show DisplayValue; an
    ''' editable column with values offers them in a drop-down.</summary>
    Public Class ValueItems
        Public ReadOnly Property Values As New List(Of ValueItem)
        Public Property Translate As Boolean
    End Class

    ''' <summary>Print preview settings: accepted, not used.</summary>
    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    ''' <summary>Print settings: accepted, not used.</summary>
    Public Class PrintInfo
        Public Property PageSettings As Printing.PageSettings
    End Class

    ''' <summary>The one split (view) of the grid.</summary>
    Public Class GridSplit
        Private ReadOnly mGrid As C1TrueDBGrid

        Friend Sub New(ByVal grid As C1TrueDBGrid)
            mGrid = grid
        End Sub

        ''' <summary>The display settings of a column (Width, AllowSizing, Visible).</summary>
        Public ReadOnly Property DisplayColumns(ByVal index As Integer) As C1DataColumn
            Get
                Return mGrid.Columns(index)
            End Get
        End Property

        Public Property FetchRowStyles As Boolean
            Get
                Return mGrid.FetchRowStyles
            End Get
            Set(ByVal value As Boolean)
                mGrid.FetchRowStyles = value
            End Set
        End Property
    End Class
End Namespace
