Option Strict Off
Option Explicit On
Imports GBasic

Namespace GDta

    ''' <summary>
    ''' Separate from GData.GDeclaration; here it holds only the gender values.
    ''' </summary>
    Public NotInheritable Class GDeclaration
        ''' <summary>
        ''' Female is 0 and Male is 1: Load casts the stored number straight to this enum and Update
        ''' writes CShort(Gender), so reordering the members would change what stored rows mean.
        ''' </summary>
        Public Enum EGender
            Female
            Male
        End Enum
    End Class

    ''' <summary>A contact of table Contact: the fields common to every kind of contact.</summary>
    Public Class GContact
        Public ReadOnly Property UpdateNeeded As New GBBoolean
        Public ReadOnly Property CompanyCode As New GBString
        Public ReadOnly Property ContactID As New GBString
        Public ReadOnly Property MobilePhone As New GBString
        Public ReadOnly Property EMail As New GBString
        Public ReadOnly Property Phone As New GBString
        Public ReadOnly Property DTAContactID As New GBString

        ''' <summary>Fills address with the contact's latest address; False when it has none.</summary>
        Public Function FindLastAddress(ByVal address As GAddress) As Boolean
            Dim rs As GMDBResultSet = Nothing
            ' "Latest" means the highest Id; LIMIT 1 keeps only that row.
            Dim sql As String = "SELECT FirstAddress, SecondAddress, ThirdAddress, FourthAddress, Region, City, PostalCode, Country FROM Address WHERE ContactID=@p0 ORDER BY Id DESC LIMIT 1"
            ' OrElse skips rs.EOF when Query fails and rs is still Nothing; only that failure is
            ' recorded in GError, while a contact with no address returns False silently and
            ' leaves address untouched.
            If Not GData.GDGlobal.GD.MDB.Query(sql, rs, ContactID.Value) OrElse rs.EOF Then Return False
            address.FirstAddress.SQLToVB(rs("FirstAddress"))
            address.SecondAddress.SQLToVB(rs("SecondAddress"))
            address.ThirdAddress.SQLToVB(rs("ThirdAddress"))
            address.FourthAddress.SQLToVB(rs("FourthAddress"))
            address.Region.SQLToVB(rs("Region"))
            address.City.SQLToVB(rs("City"))
            address.PostalCode.SQLToVB(rs("PostalCode"))
            address.Country.SQLToVB(rs("Country"))
            Return True
        End Function
    End Class

    ''' <summary>A person contact (business to consumer).</summary>
    Public Class GB2CContact
        Inherits GContact

        Public ReadOnly Property ClientCode As New GBString
        Public ReadOnly Property LastName As New GBString
        Public ReadOnly Property FirstName As New GBString
        Public Property Gender As GDeclaration.EGender
        Public ReadOnly Property AcceptsMailing As New GBBoolean
        Public ReadOnly Property BirthDate As New GBDate
        ''' <summary>
        ''' Raw bytes of column Photo; Nothing when the column is NULL, and Update sends Nothing
        ''' back as NULL.
        ''' </summary>
        Public Property Photo As Byte()

        ''' <summary>Loads the contact of that id; records an error when there is none.</summary>
        Public Function Load(ByVal id As String) As Boolean
            Dim rs As GMDBResultSet = Nothing
            Dim sql As String = "SELECT ContactID, CompanyCode, ClientCode, UpdateNeeded, LastName, FirstName, Gender, MobilePhone, Phone, EMail, AcceptsMailing, BirthDate, Photo, DTAContactID FROM Contact WHERE ContactID=@p0"
            ' A query failure is already recorded by GMDB; only a missing contact adds its own
            ' message.
            If Not GData.GDGlobal.GD.MDB.Query(sql, rs, id) Then Return False
            If rs.EOF Then
                GError.Current.Fail("GB2CContact", "Load", GBGlobal.GB.Text(6, id), id)
                Return False
            End If
            ContactID.SQLToVB(rs("ContactID"))
            CompanyCode.SQLToVB(rs("CompanyCode"))
            ClientCode.SQLToVB(rs("ClientCode"))
            ' CBool on a NULL column throws InvalidCastException instead of returning False, so
            ' UpdateNeeded and AcceptsMailing must hold a value.
            UpdateNeeded.Value = CBool(rs("UpdateNeeded").Value)
            LastName.SQLToVB(rs("LastName"))
            FirstName.SQLToVB(rs("FirstName"))
            ' The stored number is cast straight to EGender: 1 gives Male.
            Gender = CType(rs("Gender").Value, GDeclaration.EGender)
            MobilePhone.SQLToVB(rs("MobilePhone"))
            Phone.SQLToVB(rs("Phone"))
            EMail.SQLToVB(rs("EMail"))
            AcceptsMailing.Value = CBool(rs("AcceptsMailing").Value)
            ' A NULL birth date leaves Value as Nothing; Update sends NULL when Value equals
            ' Date.MinValue, so a missing date stays missing through Load and Update.
            BirthDate.Value = If(IsDBNull(rs("BirthDate").Value), Nothing, CDate(rs("BirthDate").Value))
            Photo = If(IsDBNull(rs("Photo").Value), Nothing, CType(rs("Photo").Value, Byte()))
            DTAContactID.SQLToVB(rs("DTAContactID"))
            Return True
        End Function

        ''' <summary>Saves the contact. commit: one statement is its own unit of work, so there is
        ''' nothing more to commit.</summary>
        Public Function Update(ByVal commit As Boolean) As Boolean
            ' ContactID is @p0 although it comes last in the SQL, because each @pN is numbered by
            ' its place in Execute's argument list.
            Dim sql As String = "UPDATE Contact SET CompanyCode=@p1, ClientCode=@p2, UpdateNeeded=@p3, LastName=@p4, FirstName=@p5, Gender=@p6, MobilePhone=@p7, Phone=@p8, EMail=@p9, AcceptsMailing=@p10, BirthDate=@p11, Photo=@p12, DTAContactID=@p13 WHERE ContactID=@p0"
            ' Gender goes as a Short (Male gives 1); Date.MinValue and a Nothing photo reach the
            ' database as NULL through MakeCommand's Nothing-to-DBNull rule.
            Return GData.GDGlobal.GD.MDB.Execute(sql, ContactID.Value, CompanyCode.Value, ClientCode.Value, UpdateNeeded.Value, LastName.Value, FirstName.Value, CShort(Gender),
                MobilePhone.Value, Phone.Value, EMail.Value, AcceptsMailing.Value, If(BirthDate.Value = Date.MinValue, Nothing, CObj(BirthDate.Value)), Photo, DTAContactID.Value)
        End Function
    End Class

    ''' <summary>A named attribute of a contact (table ContactAttribute).</summary>
    Public Class GContactAttribute
        Public ReadOnly Property StringValue As New GBString

        ''' <summary>Loads the attribute of that code; False when the contact has none.</summary>
        Public Function Find(ByVal contact As GContact, ByVal attributeCode As GBString) As Boolean
            Dim rs As GMDBResultSet = Nothing
            ' Returns False both on a query failure (recorded) and on no row (not recorded); with
            ' several rows for one code the first one returned is taken, and StringValue is left
            ' unchanged on False.
            If Not GData.GDGlobal.GD.MDB.Query("SELECT StringValue FROM ContactAttribute WHERE ContactID=@p0 AND Code=@p1", rs, contact.ContactID.Value, attributeCode.Value) OrElse rs.EOF Then Return False
            StringValue.SQLToVB(rs("StringValue"))
            Return True
        End Function
    End Class

    ''' <summary>An address of a contact (table Address).</summary>
    Public Class GAddress
        ''' <summary>
        ''' Filled by GContact.FindLastAddress; each field takes the column of the same name in
        ''' table Address.
        ''' </summary>
        Public ReadOnly Property FirstAddress As New GBString
        Public ReadOnly Property SecondAddress As New GBString
        Public ReadOnly Property ThirdAddress As New GBString
        Public ReadOnly Property FourthAddress As New GBString
        Public ReadOnly Property Region As New GBString
        Public ReadOnly Property City As New GBString
        Public ReadOnly Property PostalCode As New GBString
        Public ReadOnly Property Country As New GBString
    End Class
End Namespace
