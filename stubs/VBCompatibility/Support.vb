Option Strict Off
Option Explicit On

' Stand-in for the VB6 compatibility library, which is not on this machine: only the two calls
' that frmConfig.4.vb makes.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>VB6 Format. The "!@@@..." style gives the text left-aligned and padded with
        ''' spaces to one character per "@"; other styles go to Strings.Format.</summary>
        Public Function Format(ByVal expression As Object, Optional ByVal style As String = "") As String
            Dim text As String = If(expression Is Nothing OrElse IsDBNull(expression), "", CStr(expression))
            If style.StartsWith("!") AndAlso style.Substring(1).Trim("@"c) = "" Then
                Return text.PadRight(style.Length - 1)
            End If
            Return Strings.Format(expression, style)
        End Function

        ''' <summary>The text of item index of a list box or combo box.</summary>
        Public Function GetItemString(ByVal control As System.Windows.Forms.Control, ByVal index As Integer) As String
            If TypeOf control Is System.Windows.Forms.ListBox Then
                Return CType(control, System.Windows.Forms.ListBox).GetItemText(CType(control, System.Windows.Forms.ListBox).Items(index))
            End If
            Return CType(control, System.Windows.Forms.ComboBox).GetItemText(CType(control, System.Windows.Forms.ComboBox).Items(index))
        End Function
    End Module
End Namespace
