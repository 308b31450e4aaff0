Option Strict Off
Option Explicit On

Namespace GData

    Public NotInheritable Class GDeclaration

        ''' <summary>What a delivery note shows; the check boxes of the configuration form add them up.</summary>
        <Flags>
        Public Enum EDeliveryNoteProperties
            Logo = 1
            Corporate = 2
            Address = 4
            CorpID = 8
            TVA = 16
            Addressee = 32
            KeycardNumber = 64
            OnCredit = 128
        End Enum

        ''' <summary>Units of the quote validity: the item numbers of message group 66.</summary>
        Public Enum ERefUnit
            Day = 1
            Week = 2
            Month = 3
        End Enum

        ''' <summary>Countries by two-letter code; each value is the number of the country's name in
        ''' message group GBasic.GMessage.EGDataMessage.InitList_CountyCode.</summary>
        Public Enum CountryCodeEnum
            AT = 1
            BE = 2
            CH = 3
            DE = 4
            ES = 5
            FR = 6
            GB = 7
            IT = 8
            NL = 9
            PT = 10
            US = 11
        End Enum
    End Class
End Namespace
