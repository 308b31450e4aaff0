Option Strict Off
Option Explicit On

Namespace GSale

    ''' <summary>The sale library's shared object; the program uses none of its members.</summary>
    Public Class GSLGlobal
    End Class

    ''' <summary>Imported by the logins form; the program uses none of its members.</summary>
    Public Class GSGlobal
    End Class
End Namespace
