Option Strict Off
Option Explicit On

Namespace GReportClient

    ''' <summary>Grouping enums of the reports. The grouping lists of the client-lists file
    ''' (LocalINI\GGCLient.tsv) hold their values: domain 1 sales, 4 orders, 5 miles, 18 payments.</summary>
    Public NotInheritable Class GDeclaration
        ''' <summary>List domain of the payment and payment-order grouping lists.</summary>
        Public Const EDomGPaymentHistoGroup As Integer = 18

        ''' <summary>Journal grouping. The order grouping list (domain 4) holds the order criteria
        ''' numbers of GUIGeski.GDeclaration.EReportCriteria, which the order report reads.</summary>
        Public Enum EJounalGrpCriteria
            EJGCOrderCode = GUIGeski.GDeclaration.EReportCriteria.ERCOrderCode
        End Enum

        ''' <summary>Payment grouping (domain 18): 1 customer, 2 customer type, 3 cost centre,
        ''' 4 payment type, 12 none.</summary>
        Public Enum EPaymentHistoGrpCriteria
            EPHCustomer = 1
            EPHCustomerType = 2
            EPHCostCentre = 3
            EPHPaymentType = 4
            NoGPaymentHistoGroup = 12
        End Enum

        ''' <summary>Miles grouping (domain 5): 0 all (no grouping), otherwise the miles criteria
        ''' numbers of GUIGeski.GDeclaration.EReportCriteria.</summary>
        Public Enum EJounalMilesGrpCriteria
            EAll = 0
        End Enum
    End Class
End Namespace
