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

    Namespace My.Resources
        ''' <summary>The settings form imports this namespace but uses none of its names.</summary>
        Public NotInheritable Class ResourceNames
        End Class
    End Namespace
End Namespace
