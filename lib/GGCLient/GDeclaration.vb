Option Strict Off
Option Explicit On

Namespace GGCLient

    ''' <summary>Enums of the client library.</summary>
    Public Class GDeclaration

        ''' <summary>The mode a client-UI screen opens in. The value is also the number of its
        ''' caption in message group 210.</summary>
        Public Enum ECallMode
            EeALL = 0
            EeFollup = 1
            EeMailing = 2
            EeArchive = 3
            EeMilesCredit = 4
            EeMilesDebit = 5
            EeMilesReset = 6
            EeFamilyCreate = 7
            EeOrderList = 8
            EeOrderPayList = 9
        End Enum

        ''' <summary>Which limitation list to show; stored in LimitValue.CriteriaType.</summary>
        Public Enum ERefCriteriaType
            EeRCTClientState = 0
            EeRCTOrderState = 1
            EeRCTPaymentOrderDueDate = 2
        End Enum

        ''' <summary>The client field an extra info corresponds to. Each value other than NoInfo is
        ''' an entry of message group 18.</summary>
        Public Enum EInfoClient
            NoInfo = 0
            Name = 1
            SurName = 2
            Sex = 3
            BirthDate = 4
            TelephonNumber = 5
            MobilNumber = 6
            Mail = 7
            Address1 = 8
            Address2 = 9
            Address3 = 10
            Address4 = 11
            PostCode = 12
            Town = 13
            Country = 14
            ClientType = 15
        End Enum

        ''' <summary>Delivery-note mode of orders; the values are the entries of message group 12.</summary>
        Public Enum EOrderInvoice
            Noinvoice = 0
            Invoice = 1
        End Enum

        ''' <summary>How the client is identified at sale. Badge is the name the loading code reads
        ''' for ByReading.</summary>
        Public Enum EIDClient
            BySearchingOrTyping = 0
            ByReading = 1
            Badge = ByReading
        End Enum

        ''' <summary>Cards per client. One is the name the loading code reads for OneCard.</summary>
        Public Enum ECardQuantity
            OneCard = 0
            MoreCard = 1
            One = OneCard
        End Enum
    End Class
End Namespace
