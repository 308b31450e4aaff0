Option Strict Off
Option Explicit On

Namespace GUI
    Public Module GPicBrowser
        ''' <summary>Lets the user choose a picture file; path starts the dialog and receives the
        ''' choice (it is left as it was on Cancel).</summary>
        Public Sub PicBrowser(ByRef path As String)
            Using dlg As New OpenFileDialog With {.Filter = GCatalogue.Text(GCatalogue.Captions, GCatalogue.CaptionPictures) & "|*.bmp;*.jpg;*.jpeg;*.gif;*.png|*.*|*.*", .FileName = path}
                If path <> "" AndAlso IO.File.Exists(path) Then dlg.InitialDirectory = IO.Path.GetDirectoryName(path)
                If dlg.ShowDialog() = DialogResult.OK Then path = dlg.FileName
            End Using
        End Sub
    End Module
End Namespace
