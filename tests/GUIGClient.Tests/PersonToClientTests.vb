Option Strict Off
Option Explicit On
Imports Xunit

''' <summary>GdtaSale: a contact turned into a client by GPersonToClient.person2Client. Each test
''' uses its own two-letter ContactID prefix, which is also the prefix of the generated codes.</summary>
Public Class PersonToClientTests
    Private Shared ReadOnly OrderDate As New GBasic.GBDate(#3/1/2024#)

    ''' <summary>Removes the rows of earlier runs for the prefix.</summary>
    Private Shared Sub Clean(ByVal prefix As String)
        Exec("DELETE FROM Client WHERE Code LIKE @p0", prefix & "%")
        For Each table In {"ContactAttribute", "Address", "Contact"}
            Exec("DELETE FROM " & table & " WHERE ContactID LIKE @p0", prefix & "%")
        Next
    End Sub

    ''' <summary>Writes a contact of company 1 and its attributes, given as code, value pairs.</summary>
    Private Shared Sub AddContact(ByVal id As String, ByVal lastName As String, ByVal ParamArray attributes() As String)
        Exec("INSERT INTO Contact (ContactID, CompanyCode, LastName, FirstName, DTAContactID) VALUES (@p0, '1', @p1, 'Anne', @p2)", id, lastName, "DTA-" & id)
        For i = 0 To attributes.Length - 1 Step 2
            Exec("INSERT INTO ContactAttribute (ContactID, Code, StringValue) VALUES (@p0, @p1, @p2)", id, attributes(i), attributes(i + 1))
        Next
    End Sub

    Private Shared Sub AddClient(ByVal code As String, ByVal name As String, Optional ByVal externalRef As String = "")
        Exec("INSERT INTO Client (CompanyCode, Code, Name, CExternalRef, Address2, Address3, Town) VALUES ('1', @p0, @p1, @p2, 'Old 2', 'Old 3', 'Old town')", code, name, externalRef)
    End Sub

    ''' <summary>Loads the contact and turns it into a client: the client's code, "" when it failed.</summary>
    Private Shared Function ToClient(ByVal id As String) As String
        Dim Contact As New GDta.GB2CContact
        Dim Cli As GGCLient.GClient = Nothing
        Assert.True(Contact.Load(id))
        Return If(GdtaSale.GPersonToClient.person2Client(Contact, Cli, OrderDate), Cli.Code.Value, "")
    End Function

    ''' <summary>Client columns joined with "|".</summary>
    Private Shared Function Client(ByVal code As String, ByVal columns As String) As String
        Return CStr(Scalar("SELECT concat_ws('|', " & columns & ") AS v FROM Client WHERE CompanyCode='1' AND Code=@p0", code))
    End Function

    Private Shared Function History() As String
        Return IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GHistory.log"))
    End Function

    ''' <summary>A new contact gets the next code and keeps it, its photo is written; a stored code
    ''' returns the client unchanged until the update flag is set; a missing client is added again
    ''' under the stored code.</summary>
    <Fact>
    Public Sub NewContactBecomesClientThenUpdatesOnlyWhenFlagged()
        Clean("Pa")
        AddClient("Pa0000041", "Other")
        AddContact("Pa-1", "Martin")
        Dim photo As New IO.MemoryStream
        Using bmp As New Bitmap(4, 4)
            bmp.Save(photo, Imaging.ImageFormat.Png)
        End Using
        Exec("UPDATE Contact SET Gender=0, MobilePhone='+33 6 11 22 33 44 55 66', Phone='0144556677', EMail='a@b.fr', AcceptsMailing=true, BirthDate='1980-05-04', Photo=@p1 WHERE ContactID=@p0", "Pa-1", photo.ToArray())
        Dim file As String = IO.Path.Combine(GGCLient.GGCGlobal.GGC.PathPhoto, "Pa0000042.jpg")
        IO.File.Delete(file)

        Assert.Equal("Pa0000042", ToClient("Pa-1"))
        Assert.Equal("Pa0000042|+33 6 11 22 33 44 55", Scalar("SELECT ClientCode || '|' || MobilePhone AS v FROM Contact WHERE ContactID='Pa-1'"))
        Assert.Equal("Martin|Anne|F|+33 6 11 22 33 44 55|0144556677|a@b.fr|t|1980-05-04|f|DTA-Pa-1|2024-03-01",
                     Client("Pa0000042", "Name, SurName, Sex, MobilNumber, TelephonNumber, Mail, Mailing, BirthDate, NPAI, CExternalRef, CreationDate"))
        Using img As Image = Image.FromFile(file)
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
        End Using

        Exec("UPDATE Client SET Town='Lyon' WHERE Code='Pa0000042'")
        Exec("UPDATE Contact SET FirstName='Anna' WHERE ContactID='Pa-1'")
        Assert.Equal("Pa0000042", ToClient("Pa-1"))
        Assert.Equal("Anne|Lyon", Client("Pa0000042", "SurName, Town"))

        Exec("UPDATE Contact SET UpdateNeeded=true WHERE ContactID='Pa-1'")
        Assert.Equal("Pa0000042", ToClient("Pa-1"))
        Assert.Equal("Anna|Lyon", Client("Pa0000042", "SurName, Town"))
        Assert.False(CBool(Scalar("SELECT UpdateNeeded AS v FROM Contact WHERE ContactID='Pa-1'")))

        Exec("DELETE FROM Client WHERE Code='Pa0000042'")
        Assert.Equal("Pa0000042", ToClient("Pa-1"))
        Assert.Equal("Martin", Client("Pa0000042", "Name"))
    End Sub

    ''' <summary>G7CRMCODE goes before EXTERNALREF; one of 9 characters is the code, another length
    ''' logs a warning and a code is generated.</summary>
    <Fact>
    Public Sub FlexibleCodeOfNineCharactersIsUsed()
        Clean("Pb")
        AddClient("Pb0000001", "Moreau", "REF-Pb")
        AddContact("Pb-1", "Moreau", "G7CRMCODE", "Pb1234567", "EXTERNALREF", "REF-Pb")
        Assert.Equal("Pb1234567", ToClient("Pb-1"))
        Assert.Equal("REF-Pb", Client("Pb1234567", "CExternalRef"))

        AddContact("Pb-2", "Moreau", "G7CRMCODE", "Pb12")
        Assert.Equal("Pb1234568", ToClient("Pb-2"))
        Assert.Contains("Wrong Flexible client code length:Pb12", History())
    End Sub

    ''' <summary>EXTERNALREF finds the client (last names compared ignoring case); a new client keeps
    ''' the reference; a found client with another last name is left alone and a new code is made.</summary>
    <Fact>
    Public Sub ExternalRefFindsTheClientOrIsKept()
        Clean("Pc")
        AddClient("Pc0000007", "Petit", "REF-Pc")
        AddContact("Pc-1", "PETIT", "EXTERNALREF", "REF-Pc")
        Assert.Equal("Pc0000007", ToClient("Pc-1"))
        Assert.Equal("PETIT|Anne", Client("Pc0000007", "Name, SurName"))

        AddContact("Pc-2", "Roux", "EXTERNALREF", "REF-Pc2")
        Assert.Equal("Pc0000008", ToClient("Pc-2"))
        Assert.Equal("REF-Pc2", Client("Pc0000008", "CExternalRef"))

        AddContact("Pc-3", "Blanc", "EXTERNALREF", "REF-Pc")
        Assert.Equal("Pc0000009", ToClient("Pc-3"))
        Assert.Equal("PETIT", Client("Pc0000007", "Name"))
        Assert.Equal("Blanc|", Client("Pc0000009", "Name, Town"))
        Assert.Contains("[PETIT-Pc0000007], new [Blanc-Pc0000009]", History())
    End Sub

    ''' <summary>The latest address; the region fills the first empty of Address3 and Address4; an
    ''' existing client keeps Address2, Address3 and Town when the new ones are empty; the country is
    ''' translated through COUNT, an unknown one logs a warning.</summary>
    <Fact>
    Public Sub AddressRegionAndCountry()
        Clean("Pd")
        Exec("DELETE FROM DTA2FlexTranslation WHERE DCode LIKE 'Pd%'")
        Exec("INSERT INTO DTA2FlexTranslation (DListType, DCode, FCompanyCode, FListCode, FCode) VALUES ('COUNT', 'PdLAND', '1', 'COUNTRY', 'PD')")
        AddClient("Pd0000050", "Dumas")
        ' Contact, third address, fourth address, region, country; expected Address3|Address4|Town|Country_ListCode.
        For Each c In {({"Pd-1", "", "", "Reg", "PdLAND", "Reg||City|PD"}), ({"Pd-2", "T3", "", "Reg", "PdNOWHERE", "T3|Reg|City|"}),
                       ({"Pd-3", "T3", "T4", "Reg", "", "T3|T4|City|"}), ({"Pd-4", "", "", "", "", "||City|"})}
            AddContact(c(0), "Dumas")
            Exec("INSERT INTO Address (ContactID, FirstAddress) VALUES (@p0, 'old')", c(0))
            Exec("INSERT INTO Address (ContactID, FirstAddress, SecondAddress, ThirdAddress, FourthAddress, Region, City, Country) VALUES (@p0, '1 rue', '2', @p1, @p2, @p3, 'City', @p4)", c(0), c(1), c(2), c(3), c(4))
            Assert.Equal("1 rue|2|" & c(5), Client(ToClient(c(0)), "Address1, Address2, Address3, Address4, Town, Country_ListCode"))
        Next
        Assert.Contains("No corresponding Flexible code to DTA Country code:PdNOWHERE", History())

        AddContact("Pd-5", "Dumas")
        Exec("UPDATE Contact SET ClientCode='Pd0000050', UpdateNeeded=true WHERE ContactID='Pd-5'")
        Exec("INSERT INTO Address (ContactID, FirstAddress) VALUES ('Pd-5', 'New 1')")
        Assert.Equal("Pd0000050", ToClient("Pd-5"))
        Assert.Equal("New 1|Old 2|Old 3||Old town", Client("Pd0000050", "Address1, Address2, Address3, Address4, Town"))
    End Sub
End Class
