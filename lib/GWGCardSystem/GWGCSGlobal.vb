Option Strict Off
Option Explicit On

Namespace GWGCardSystem

    Public Class GWGCSGlobal
        Private Shared ReadOnly mGWGCS As New GWGCSLib

        ''' <summary>The card-system windows library's shared object.</summary>
        Public Shared ReadOnly Property GWGCS As GWGCSLib
            Get
                Return mGWGCS
            End Get
        End Property
    End Class

    ''' <summary>The card-system windows library.</summary>
    Public Class GWGCSLib
        Inherits GData.GConnectedLib
    End Class
End Namespace
