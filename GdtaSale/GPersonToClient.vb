''' <summary>
''' Turns a contact record into a stored client: it either finds an existing client and refreshes
''' it, or builds a new one, then saves it and writes the client code back onto the contact. The
''' client code is chosen in a fixed order: the code already on the contact, then the G7CRMCODE
''' attribute, then a lookup by the EXTERNALREF attribute, and finally a new code made from the
''' first two characters of ContactID plus the next 7-digit counter. A found client whose last name
''' differs from the contact's is never overwritten; a new client with a new code is built instead.
''' Warnings go to the shared GGlobal.Error, HistoryLog and trace objects.
''' </summary>
Public Class GPersonToClient
    '-----------------------------------------------------------------------------------------------
    ' Attention,
    ' when verifying client code, done in person2client and different of flexible code if we did not
    ' found corresponding person (by id) the client code is created by concatenating the two first
    ' letters of the Contact ID with  a 7 digits number computed by looking for the highest number 
    ' for this to letters ID and adding one to it, done the creation of a flexible code using the
    ' concatenation of the two letters counter 
    Shared Function person2Client(ByVal Contact As GDta.GB2CContact, ByRef Cli As GGCLient.GClient, ByVal OrderDate As GBasic.GBDate) As Boolean
        ' Filled by FindLastClientCodeInDB with the highest number used for a two-letter prefix,
        ' then incremented; e.g. prefix "AB" with highest 41 gives code "AB0000042".
        Dim MaxCode As Integer
        Dim Status As Boolean
        ' Decides at the end whether the client is saved with Update (existing) or AddNew (new).
        Dim Find As Boolean = False
        Dim Address As New GDta.GAddress
        Dim NoRegion As Boolean = False
        ' Set when EXTERNALREF was already read during code resolution, so it is not looked up a
        ' second time later.
        Dim ExternalRefRead As Boolean = False
        Cli = New GGCLient.GClient()
        Dim CAttrib As GDta.GContactAttribute
        ' The contact is already linked to a client code.
        If Not String.IsNullOrEmpty(Contact.ClientCode.Value) Then
            ' With no update requested and the client found, the method returns True at once,
            ' without copying any contact data or updating the contact.
            If Not Contact.UpdateNeeded.Value Then
                Status = GGlobal.GGC.FindClient(Contact.CompanyCode, Contact.ClientCode, Cli)
                If Status Then
                    Return True
                End If
                ' The code is known but no client exists under it, so a new client is created with
                ' that same code.
                Find = False
                Cli.Code.Value = Contact.ClientCode.Value
            Else
                ' An update was requested, so an existing client is refreshed with the contact's
                ' data and keeps its code.
                Find = GGlobal.GGC.FindClient(Contact.CompanyCode, Contact.ClientCode, Cli)
                Cli.Code.Value = Contact.ClientCode.Value
            End If
        Else
            '---------------------------------- Fext for Flexible Code
            CAttrib = New GDta.GContactAttribute
            Status = CAttrib.Find(Contact, New GBasic.GBString("G7CRMCODE"))
            If Status Then
                ' Only a 9-character value is accepted, the same length as a generated code (2
                ' letters plus 7 digits); any other length is logged and replaced by a generated
                ' code.
                If (CAttrib.StringValue.Value.Length <> 9) Then
                    GGlobal.Error.Class = "Person2Client"
                    GGlobal.Error.Method = System.Reflection.MethodBase.GetCurrentMethod().Name
                    GGlobal.Error.Info = CAttrib.StringValue.Value
                    GGlobal.Error.message.Message = "Wrong Flexible client code length:" & CAttrib.StringValue.Value
                    GGlobal.Error.Level = GBasic.GDeclaration.EErrorLevel.Warning
                    GGlobal.HistoryLog.Log(GGlobal.Error.message.Message, True, True)
                    GGlobal.trace.Print(GBasicCS.TraceLevel.Warning, GGlobal.Error.message.Message)
                    ' ContactID must have at least two characters here, or Substring throws.
                    GGlobal.GGC.FindLastClientCodeInDB(New GBasic.GBString(Contact.ContactID.Value.Substring(0, 2)), MaxCode)
                    MaxCode = MaxCode + 1
                    Cli.Code.Value = Contact.ContactID.Value.Substring(0, 2) & MaxCode.ToString("0000000")
                    Find = False
                Else
                    ' A valid flexible code becomes the client code whether or not a client with
                    ' it exists yet.
                    Find = GGlobal.GGC.FindClient(Contact.CompanyCode, CAttrib.StringValue, Cli)
                    Cli.Code.Value = CAttrib.StringValue.Value
                End If
            Else
                '---------------------------- External ref
                Status = CAttrib.Find(Contact, New GBasic.GBString("EXTERNALREF"))
                If Status Then
                    ExternalRefRead = True
                    ' A client found by external reference keeps its own stored code.
                    Find = GGlobal.GGC.FindClientFromRef(Contact.CompanyCode, CAttrib.StringValue, Cli)
                    If Not Find Then
                        GGlobal.GGC.FindLastClientCodeInDB(New GBasic.GBString(Contact.ContactID.Value.Substring(0, 2)), MaxCode)
                        MaxCode = MaxCode + 1
                        Cli.Code.Value = Contact.ContactID.Value.Substring(0, 2) & MaxCode.ToString("0000000")
                        ' The reference is stored on the new client so later lookups by
                        ' EXTERNALREF find it.
                        Cli.CExternalRef.Value = CAttrib.StringValue.Value
                    End If
                Else
                    ' With no code and no external reference, a new code is generated.
                    GGlobal.GGC.FindLastClientCodeInDB(New GBasic.GBString(Contact.ContactID.Value.Substring(0, 2)), MaxCode)
                    MaxCode = MaxCode + 1
                    Cli.Code.Value = Contact.ContactID.Value.Substring(0, 2) & MaxCode.ToString("0000000")
                    Find = False
                End If
            End If
        End If
        Dim Newcode As String
        ' Last names are compared without regard to case, so "DUPONT" and "dupont" match; on a
        ' mismatch the found client is left untouched and a new one is made.
        If (Find And (Cli.Name.Value.ToUpper <> Contact.LastName.Value.ToUpper)) Then
            GGlobal.GGC.FindLastClientCodeInDB(New GBasic.GBString(Contact.ContactID.Value.Substring(0, 2)), MaxCode)
            MaxCode = MaxCode + 1
            Newcode = Contact.ContactID.Value.Substring(0, 2) & MaxCode.ToString("0000000")
            Find = False
            GGlobal.Error.Class = "Person2Client"
            GGlobal.Error.Method = System.Reflection.MethodBase.GetCurrentMethod().Name
            GGlobal.Error.Info = Cli.Code.Value
            GGlobal.Error.message.Message = "Clients with same Id but different names, creation of new client ==> old : [" & Cli.Name.Value & "-" & Cli.Code.Value & "], new [" & Contact.LastName.Value & "-" & Newcode & "]"
            GGlobal.Error.Level = GBasic.GDeclaration.EErrorLevel.Warning
            ' A fresh object drops every field loaded from the mismatched client, so only contact
            ' data is saved under the new code.
            Cli = New GGCLient.GClient
            Cli.Code.Value = Newcode
            GGlobal.trace.Print(GBasicCS.TraceLevel.Warning, GGlobal.Error.message.Message)
            GGlobal.HistoryLog.Log(GGlobal.Error.message.Message, True, True)
            GGlobal.trace.Print(GBasicCS.TraceLevel.Warning, GGlobal.Error.message.Message)
        End If
        ' From here, contact fields overwrite the client's fields for found and new clients alike.
        Cli.CardQuantity = GGlobal.GGC.CConfig.CardQuantity
        Cli.CompanyCode.Value = Contact.CompanyCode.Value
        Cli.SurName.Value = Contact.FirstName.Value
        Cli.Name.Value = Contact.LastName.Value
        ' A "." placeholder is stored when the contact has no last name.
        If String.IsNullOrEmpty(Cli.Name.Value) Then
            Cli.Name.Value = "."
        End If
        ' Any gender other than Female is stored as "M".
        Cli.Sex.Value = If(Contact.Gender = GDta.GDeclaration.EGender.Female, "F", "M")
        If (Not String.IsNullOrEmpty(Contact.MobilePhone.Value)) Then
            ' The phone is cut to 20 characters on the contact itself, so the shortened value is
            ' also saved by Contact.Update at the end.
            If (Contact.MobilePhone.Value.Length > 19) Then
                Contact.MobilePhone.Value = Contact.MobilePhone.Value.Substring(0, 20)
            End If
        End If
        Cli.MobilNumber.Value = Contact.MobilePhone.Value
        Cli.Mail.Value = Contact.EMail.Value

        Cli.Mailing.Value = Contact.AcceptsMailing.Value
        Cli.BirthDate.Value = Contact.BirthDate.Value
        If (Not String.IsNullOrEmpty(Contact.Phone.Value)) Then
            If (Contact.Phone.Value.Length > 19) Then
                Contact.Phone.Value = Contact.Phone.Value.Substring(0, 20)
            End If
        End If
        Cli.TelephonNumber.Value = Contact.Phone.Value
        Cli.NPAI.Value = False
        ' When the external reference was not used to find the client, it is still copied onto it
        ' if the contact has one.
        If (Not ExternalRefRead) Then
            CAttrib = New GDta.GContactAttribute
            Status = CAttrib.Find(Contact, New GBasic.GBString("EXTERNALREF"))
            If Status Then
                Cli.CExternalRef.Value = CAttrib.StringValue.Value
            End If
        End If
        If (String.IsNullOrEmpty(Cli.CExternalRef.Value)) Then
            ' in case the client has been created by Payment server with no Ext ref
            Cli.CExternalRef.Value = Contact.DTAContactID.Value
        End If
        ' Only the contact's last address is used; with none, the address fields keep whatever
        ' values Cli already holds.
        Status = Contact.FindLastAddress(Address)
        If Status Then
            ' things to write in client
            NoRegion = (String.IsNullOrEmpty(Address.Region.Value))
            Cli.Address1.Value = Address.FirstAddress.Value
            If Not String.IsNullOrEmpty(Address.SecondAddress.Value) Then
                Cli.Address2.Value = Address.SecondAddress.Value
            End If
            If (Not String.IsNullOrEmpty(Address.ThirdAddress.Value)) Then
                Cli.Address3.Value = Address.ThirdAddress.Value
            Else
                If (Not NoRegion) Then
                    Cli.Address3.Value = Address.Region.Value
                    NoRegion = True
                End If
            End If
            If (Not String.IsNullOrEmpty(Address.FourthAddress.Value)) Then
                Cli.Address4.Value = Address.FourthAddress.Value
            Else
                If (Not NoRegion) Then
                    Cli.Address4.Value = Address.Region.Value
                    NoRegion = True
                End If
            End If
            If Not String.IsNullOrEmpty(Address.City.Value) Then
                Cli.Town.Value = Address.City.Value
            End If
            Cli.PostCode.Value = Address.PostalCode.Value
            If (Not String.IsNullOrEmpty(Address.Country.Value)) Then
                Dim FT As New GGCLient.GFlexTranslater
                ' The country is translated through the "COUNT" list; an unknown country is logged
                ' and leaves Country_ListCode unchanged.
                If FT.Find(New GBasic.GBString("COUNT"), Address.Country) Then
                    Cli.Country_ListCode.Value = FT.FCode.Value
                Else
                    GGlobal.Error.Class = "Person2Client"
                    GGlobal.Error.Method = System.Reflection.MethodBase.GetCurrentMethod().Name
                    GGlobal.Error.Info = Address.Country.Value
                    GGlobal.Error.message.Message = "No corresponding Flexible code to DTA Country code:" & Address.Country.Value
                    GGlobal.Error.Level = GBasic.GDeclaration.EErrorLevel.Warning
                    GGlobal.HistoryLog.Log(GGlobal.Error.message.Message, True, True)
                    GGlobal.trace.Print(GBasicCS.TraceLevel.Warning, GGlobal.Error.message.Message)
                End If
            End If
        End If
        Dim TypeAttrib As New GDta.GContactAttribute
        Status = TypeAttrib.Find(Contact, New GBasic.GBString("G7CLIENTTYPE"))
        If Status Then
            If (Not String.IsNullOrEmpty(TypeAttrib.StringValue.Value)) Then
                Dim XInfo As New GData.GInfoListItem
                ' The client type is set only when the value exists in the company's CTYPE info
                ' list.
                If (GGlobal.GD.FindInfoListItem(Cli.CompanyCode, New GBasic.GBString("CTYPE"), TypeAttrib.StringValue, XInfo)) Then
                    Cli.ClientType.Value = TypeAttrib.StringValue.Value
                End If
            End If
        End If

        ' New clients are added with OrderDate.
        If (Find) Then
            Status = Cli.Update(False)
        Else
            Status = Cli.AddNew(False, OrderDate)
        End If
        ' The photo is written only after a successful save, as a JPEG named after the client
        ' code; a failure is traced but does not change Status.
        If (Status And Not Contact.Photo Is Nothing) Then
            If (Contact.Photo.Length > 0) Then
                Try
                    Dim StrImgFile As String = GGlobal.GGC.PathPhoto & IO.Path.DirectorySeparatorChar & Cli.Code.Value & ".jpg"
                    Using Img As System.Drawing.Bitmap = GBasicCS.Tool.BitmapFromByteArray(Contact.Photo)
                        Img.Save(StrImgFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                    End Using
                Catch ex As Exception
                    GGlobal.trace.Print(GBasicCS.TraceLevel.Error, ex.ToString)
                End Try
            End If
        End If
        ' Without an update request the contact receives the client code; with one, only the flag
        ' is cleared. In both cases the contact is saved only if the client save succeeded.
        If Not Contact.UpdateNeeded.Value Then
            Contact.ClientCode.Value = Cli.Code.Value
            If Status Then
                Status = Contact.Update(True)
            End If
        Else
            Contact.UpdateNeeded.Value = False
            If Status Then
                Status = Contact.Update(True)
            End If
        End If
        ' False if the client save or the contact update failed.
        Return Status
    End Function
End Class
