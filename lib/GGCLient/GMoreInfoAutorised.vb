Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCLient

    ''' <summary>An extra client info authorised for the company: one row of table MoreInfoAutorised.</summary>
    Public Class GMoreInfoAutorised
        Private Shared ReadOnly Cols() As String = {"CompanyCode", "Code", "Label", "InfoClient"}

        Public Property CompanyCode As New GBString
        Public Property Code As New GBString
        Public Property Label As New GBString
        ''' <summary>The client field this info corresponds to.</summary>
        Public Property InfoClient As GDeclaration.EInfoClient

        Public Function AddNew(ByVal GCommit As Boolean) As Boolean
            Return GRecord.Insert(GCommit, "MoreInfoAutorised", Me, Cols)
        End Function
    End Class
End Namespace
