Option Strict Off
Option Explicit On
Imports GBasic
Imports GGCLient.GDeclaration

Namespace GGCLient

    ''' <summary>A client: one row of table Client.</summary>
    Public Class GClient
        Private Shared ReadOnly Cols() As String = {
            "Code", "CompanyCode", "Name", "SurName", "CExternalRef", "CardQuantity", "Sex", "MobilNumber", "TelephonNumber",
            "Mail", "Mailing", "BirthDate", "NPAI", "Address1", "Address2", "Address3", "Address4", "Town", "PostCode",
            "Country_ListCode", "ClientType"}

        Public Property Code As New GBString
        Public Property CompanyCode As New GBString
        ''' <summary>Last name.</summary>
        Public Property Name As New GBString
        ''' <summary>First name.</summary>
        Public Property SurName As New GBString
        ''' <summary>External reference (FindClientFromRef).</summary>
        Public Property CExternalRef As New GBString
        Public Property CardQuantity As ECardQuantity
        ''' <summary>"F" or "M".</summary>
        Public Property Sex As New GBString
        Public Property MobilNumber As New GBString
        Public Property TelephonNumber As New GBString
        Public Property Mail As New GBString
        ''' <summary>Accepts mailings.</summary>
        Public Property Mailing As New GBBoolean
        Public Property BirthDate As New GBDate
        ''' <summary>The address is undeliverable.</summary>
        Public Property NPAI As New GBBoolean
        Public Property Address1 As New GBString
        Public Property Address2 As New GBString
        Public Property Address3 As New GBString
        Public Property Address4 As New GBString
        Public Property Town As New GBString
        Public Property PostCode As New GBString
        ''' <summary>Country code in the configured country list.</summary>
        Public Property Country_ListCode As New GBString
        ''' <summary>An item of info list CTYPE.</summary>
        Public Property ClientType As New GBString

        ''' <summary>Loads the company's client whose column (Code or CExternalRef) has the value.</summary>
        Friend Function Load(ByVal column As String, ByVal companyCode As String, ByVal value As String) As Boolean
            Return GRecord.Load(Me, Cols, "SELECT * FROM Client WHERE CompanyCode=@p0 AND " & column & "=@p1 ORDER BY Code LIMIT 1", companyCode, value)
        End Function

        ''' <summary>Inserts the client; OrderDate is stored as its creation date.</summary>
        Public Function AddNew(ByVal GCommit As Boolean, ByVal OrderDate As GBDate) As Boolean
            Dim values As List(Of Object) = GRecord.Values(Me, Cols)
            values.Add(OrderDate.Value)
            Dim sql As String = "INSERT INTO Client (" & GRecord.Columns(Cols) & ",CreationDate) VALUES (" & GRecord.Placeholders(values.Count) & ")"
            Return GGCGlobal.GGC.Run(GCommit, sql, values.ToArray())
        End Function

        ''' <summary>Saves the fields of the existing client with this company and code.</summary>
        Public Function Update(ByVal GCommit As Boolean) As Boolean
            Dim names() As String = Cols.Skip(2).ToArray()
            Dim values As List(Of Object) = GRecord.Values(Me, names)
            Dim sql As String = "UPDATE Client SET " & String.Join(",", names.Select(Function(n, i) n & "=@p" & i)) &
                " WHERE CompanyCode=@p" & values.Count & " AND Code=@p" & (values.Count + 1)
            values.Add(CompanyCode.Value)
            values.Add(Code.Value)
            Return GGCGlobal.GGC.Run(GCommit, sql, values.ToArray())
        End Function
    End Class
End Namespace
