Option Strict Off
Option Explicit On

' Stand-in for the VB6 compatibility library, which is not on this machine: only the two calls
' that frmConfig.Lists.vb makes.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>VB6 Format with the one style the program passes, "!" and then one "@" per
        ''' character: the text left-aligned and padded with spaces to that width.</summary>
        Public Function Format(ByVal expression As Object, ByVal style As String) As String
            Return Convert.ToString(expression).PadRight(style.Length - 1)
        End Function

        ''' <summary>The text of item index of a list box.</summary>
        Public Function GetItemString(ByVal list As System.Windows.Forms.ListBox, ByVal index As Integer) As String
            Return list.GetItemText(list.Items(index))
        End Function
    End Module
End Namespace
