Option Strict Off
Option Explicit On

Namespace GSafe

    ''' <summary>The safe library's shared object; the program uses none of its members.</summary>
    Public Class GSGlobal
    End Class
End Namespace
