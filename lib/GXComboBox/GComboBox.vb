Option Strict Off
Option Explicit On
Imports GBasic
Imports GXEList

Namespace GXComboBox

    ''' <summary>Drop-down list of GItem (code, suffix, label), selected by code and suffix.</summary>
    Public Class GComboBox
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The selection changed, by the user or by code.</summary>
        Public Event Change As EventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Replaces the items by those of the list; the list itself is left unchanged.</summary>
        Public Sub SetItemList(ByVal list As GItemList)
            Items.Clear()
            For Each item As GItem In list
                Items.Add(item)
            Next
        End Sub

        ''' <summary>Selects the item with that code and suffix; no change when there is none.</summary>
        Public Sub SelectItemByCodeAndSuffix(ByVal code As String, ByVal suffix As String)
            For i As Integer = 0 To Items.Count - 1
                Dim item As GItem = Items(i)
                If item.Code = code AndAlso item.Suffix = suffix Then
                    SelectedIndex = i
                    Return
                End If
            Next
        End Sub

        Public Function GetSelectedCode() As String
            Return CodeOf(SelectedItem)
        End Function

        Public Function GetSelectedSuffix() As String
            Return If(SelectedItem Is Nothing, "", CType(SelectedItem, GItem).Suffix)
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent Change(Me, e)
        End Sub
    End Class
End Namespace
