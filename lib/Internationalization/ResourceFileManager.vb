Option Strict Off
Option Explicit On

Namespace Skidata.Internationalization

    ''' <summary>Manager of the translated resource files. The program only disposes of it at
    ''' exit; it holds no files here, so there is nothing to release.</summary>
    Public Class ResourceFileManager
        Implements IDisposable

        Public Shared ReadOnly Property MyInstance As New ResourceFileManager

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
