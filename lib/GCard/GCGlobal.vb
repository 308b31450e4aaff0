Option Strict Off
Option Explicit On

Namespace GCard

    Public Class GCGlobal
        ''' <summary>
        ''' Created once when the class is first used; GC always hands back this same instance.
        ''' </summary>
        Private Shared ReadOnly mGC As New GCLib

        ''' <summary>The card library's shared object.</summary>
        Public Shared ReadOnly Property GC As GCLib
            Get
                Return mGC
            End Get
        End Property
    End Class

    ''' <summary>The card library.</summary>
    Partial Public Class GCLib
        Inherits GData.GConnectedLib
    End Class
End Namespace
