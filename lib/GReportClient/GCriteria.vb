Option Strict Off
Option Explicit On

Namespace GReportClient

    ''' <summary>One criterion as stored and passed to the reports.</summary>
    Public Class GCriteria
        ''' <summary>The value text: a comma-separated list; "" or "*" means no filter.</summary>
        Public ReadOnly Property Value As New GBasic.GBString
        ''' <summary>True for "equal".</summary>
        Public ReadOnly Property Egality As New GBasic.GBBoolean
        Public ReadOnly Property Name As New GBasic.GBString
        ''' <summary>The statistics code.</summary>
        Public ReadOnly Property Criteria As New GBasic.GBString
    End Class

    ''' <summary>A 1-based list of criteria.</summary>
    Public Class GCollectionGCriteria
        Implements IEnumerable(Of GCriteria)
        Private ReadOnly mItems As New List(Of GCriteria)

        ''' <summary>Appends the item, or inserts it before the 1-based position before. No caller
        ''' passes key or after.</summary>
        Public Sub Add(ByVal item As GCriteria, Optional ByVal key As Object = Nothing, Optional ByVal before As Object = Nothing, Optional ByVal after As Object = Nothing)
            If before Is Nothing Then mItems.Add(item) Else mItems.Insert(CInt(before) - 1, item)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As GCriteria
            Get
                Return mItems(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Sub Remove(ByVal index As Integer)
            mItems.RemoveAt(index - 1)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GCriteria) Implements IEnumerable(Of GCriteria).GetEnumerator
            Return mItems.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.GetEnumerator()
        End Function
    End Class
End Namespace
