Option Strict Off
Option Explicit On

Namespace GUIGeski

    ''' <summary>One criterion row as edited in the criterion dialog.</summary>
    Public Class GCriteria
        ''' <summary>The criterion number (GDeclaration.EReportCriteria).</summary>
        Public ReadOnly Property Criteria As New GBasic.GBInteger
        ''' <summary>True for "equal".</summary>
        Public ReadOnly Property Egality As New GBasic.GBBoolean
        Public ReadOnly Property Value As New GBasic.GBString
        Public ReadOnly Property Name As New GBasic.GBString
        ''' <summary>Set by ShowCriteria when the user confirmed the dialog.</summary>
        Public ReadOnly Property Label As New GBasic.GBBoolean
    End Class
End Namespace
