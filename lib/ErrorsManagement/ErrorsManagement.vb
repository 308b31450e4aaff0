Option Strict Off
Option Explicit On

Namespace ErrorsManagement
    ''' <summary>Error kinds of the error-management namespace that frmCodeCli imports.</summary>
    Public Enum EErrorKind
        None
    End Enum
End Namespace
