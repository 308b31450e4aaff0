Option Strict Off
Option Explicit On
Imports GBasic

Namespace GXEList

    ''' <summary>Helpers shared by the list controls, whose items are GItem (Code = bound value, Label = text).</summary>
    Friend Module GXItems

        ''' <summary>The entries of a message-catalogue group as items (Code = entry number), an empty
        ''' item first when withEmpty. None while the catalogue or the group is not given.</summary>
        Function DomainItems(ByVal databaseName As String, ByVal domain As String, ByVal withEmpty As Boolean) As GItem()
            Dim items As New List(Of GItem)
            If withEmpty Then items.Add(New GItem)
            If databaseName <> "" AndAlso IsNumeric(domain) Then
                For Each entry As KeyValuePair(Of Integer, String) In GMMessage.Open(databaseName).Domain(CInt(domain))
                    items.Add(New GItem With {.Code = CStr(entry.Key), .Label = entry.Value})
                Next
            End If
            Return items.ToArray()
        End Function

        ''' <summary>Replaces the items of a list by newItems and returns the index of the item with
        ''' the code of selected (-1 when there is none), for the list to select it again.</summary>
        Function Refill(ByVal items As IList, ByVal selected As Object, ByVal newItems As IEnumerable(Of GItem)) As Integer
            Dim code As String = CodeOf(selected)
            items.Clear()
            For Each item As GItem In newItems
                items.Add(item)
            Next
            Return IndexOfCode(items, code)
        End Function

        ''' <summary>Index of the first item with that code, -1 when none.</summary>
        Function IndexOfCode(ByVal items As IList, ByVal code As String) As Integer
            For i As Integer = 0 To items.Count - 1
                If CType(items(i), GItem).Code = code Then Return i
            Next
            Return -1
        End Function

        ''' <summary>The code of an item, "" for none.</summary>
        Function CodeOf(ByVal item As Object) As String
            Return If(item Is Nothing, "", CType(item, GItem).Code)
        End Function
    End Module
End Namespace
