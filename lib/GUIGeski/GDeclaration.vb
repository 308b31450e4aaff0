Option Strict Off
Option Explicit On

Namespace GUIGeski

    ''' <summary>Enums of the report criteria. Criterion names are in catalogue group 201 and the
    ''' equality names in group 204, numbered by value.</summary>
    Public NotInheritable Class GDeclaration
        ''' <summary>Criterion kinds, one block per report screen; every value is distinct. The
        ''' grouping lists of the client-lists file (LocalINI\GGCLient.tsv) store these values, and 0
        ''' there means "no grouping".</summary>
        Public Enum EReportCriteria
            ' Payment history
            EGCRCompany = 1
            EGCRCode = 2
            EGCRName = 3
            EGCRSurname = 4
            ECardType = 5
            EGCRCountry = 6
            EGCRCCs = 7
            EGCRLastModification = 8
            ' Sales history; a new sales criterion starts as 38
            EReportCompany = 37
            EReportCodeName = 38
            EReportFirstName = 39
            EReportSurname = 40
            EReportType = 41
            EReportBadge = 42
            EReportCard = 43
            EReportTicket = 44
            EReportGeskiUnit = 45
            EReportProduct = 46
            EReportCustomerType = 47
            EReportCardValidity = 48
            EReportPG = 49
            EReportCCS = 50
            EReportFamilyCard = 51
            ' Order history
            ERCCompanyCode = 60
            ERCOrderCode = 61
            ERCCustomerCode = 62
            ERCCustomerName = 63
            ERCCustomerSurname = 64
            ERCOrderType = 65
            ERCOrderStatus = 66
            ERCProductCode = 67
            ERCCollection = 68
            ERCTypeCode = 69
            ERCCustomerTypeCode = 70
            ERCValidity = 71
            ERCGroupCode = 72
            ERCCostCenter = 73
            ERCOrderPartiallyProduced = 74
            ERCIsOrder = 75
            ' Payment-order history
            ECompanyCode = 80
            EUserCode = 81
            EUserName = 82
            EUserSurname = 83
            EOrderTypeCode = 84
            EOrderStatus = 85
            EPaymentTypeCode = 86
            ECCCode = 87
            ' Miles history
            ERCompanys = 90
            ERCodes = 91
            ERNames = 92
            ERSurnames = 93
            ERCustomerTypes = 94
            ERMilesCards = 95
            ERTickets = 96
            ERPGs = 97
            ERCC = 98
            ERTypeOpe = 99
        End Enum

        ''' <summary>Equal (0) or not equal (1); each screen uses its own pair of names.</summary>
        Public Enum EEgalCriteria
            Egality = 0
            EEgal = 0
            Egal = 0
            ECEgal = 0
            CriteriaEgal = 0
            NEgality = 1
            ENotEgal = 1
            Diff = 1
            ECDiff = 1
            CriteriaNotEgal = 1
        End Enum

        ''' <summary>Kind of a saved criterion row; the saving names are all ClientCriteria, the only
        ''' kind that is reloaded.</summary>
        Public Enum ECriteriaType
            ClientCriteria = 0
            ECTPersonal = 0
            ECString = 0
            eGroup = 0
            StatCriteria = 1
        End Enum
    End Class
End Namespace
