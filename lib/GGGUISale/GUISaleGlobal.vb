Option Strict Off
Option Explicit On

Namespace GGGUISale

    Public Class GUISaleGlobal
        Private Shared ReadOnly mGGUISale As New GUISaleLib

        ''' <summary>The sale windows library's shared object.</summary>
        Public Shared ReadOnly Property GGUISale As GUISaleLib
            Get
                Return mGGUISale
            End Get
        End Property
    End Class

    ''' <summary>The sale windows library.</summary>
    Public Class GUISaleLib
        Inherits GData.GConnectedLib
    End Class
End Namespace
