Option Strict Off
Option Explicit On

Namespace GSale

    ''' <summary>The sale library's shared object; the program uses none of its members.</summary>
    Public Class GSLGlobal
    End Class
End Namespace
