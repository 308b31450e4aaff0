Option Strict Off
Option Explicit On

Namespace GDevice

    ''' <summary>The device library's shared object; the program uses none of its members.</summary>
    Public Class GDevGlobal
    End Class

    ''' <summary>Stand-in for the background printing task: no printer device exists here, so
    ''' there is nothing to stop.</summary>
    Public Class GTskPrinting
        Public Shared Sub StopTskPrinting(ByVal flag As Boolean)
        End Sub
    End Class
End Namespace
