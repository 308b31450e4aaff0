Option Strict Off
Option Explicit On
Imports GBasic
Imports GUIGeski.GDeclaration
Imports GReportClient.GDeclaration
Imports GUIGeski.GDeclaration.EReportCriteria
Imports GReportClient.GDeclaration.EPaymentHistoGrpCriteria
Imports Coll = GReportClient.GCollectionGCriteria
Imports Destination = GUI.GReportViewer.DestinationEnum

Namespace GReportClient

    ' The report classes. Every collection may be Nothing, meaning no filter. Make computes the
    ' rows, Header sets the header lines and Edit shows the report; GHisto does the work on the
    ' report's history table.

    ''' <summary>Sales history.</summary>
    Public Class GReportSaleHisto
        ''' <summary>
        ''' Sales rows come from SaleHisto, dated by SaleDate, and each one adds h.Amount to the
        ''' totals. The window title is entry 0 of message group 7, and the total column is entry 3
        ''' of group 225. No grouping codes are given, so the criteria serve as grouping codes: a
        ''' grp value of EReportCardValidity groups by CardValidity. The fourteen columns line up by
        ''' position with the fourteen criteria and with the collections that Make passes.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("SaleHisto", "SaleDate", "h.Amount", 7, 3, GData.EDomain.EDGeskiReportGroup,
            {"ClientCode", "Name", "Surname", "SaleType", "Badge", "Card", "Ticket", "Unit", "ProductType", "CustomerType", "CardValidity", "GroupCode", "CostCentre", "FamilyCard"},
            New Integer() {EReportCodeName, EReportFirstName, EReportSurname, EReportType, EReportBadge, EReportCard, EReportTicket, EReportGeskiUnit, EReportProduct, EReportCustomerType, EReportCardValidity, EReportPG, EReportCCS, EReportFamilyCard})

        Public Function Make(ByVal companyCode As GBString, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal badges As Coll, ByVal cards As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal families As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            ' Each collection filters the column at its position, from codes on ClientCode through
            ' families on FamilyCard. groups says how many of grp1 to grp3 count: groups = 2
            ' groups by grp1 then grp2 and drops grp3. The result is False when the query fails,
            ' with GError.Current filled.
            Return mHisto.Make(companyCode, {codes, names, surnames, types, badges, cards, tickets, units, productTypes, customerTypes, validities, pgs, ccs, families}, dateStart, dateEnd, calendar, grp1, grp2, grp3, groups, detail, detailGroup)
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal badges As Coll, ByVal cards As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            ' Only thirteen collections reach the header, ending with ccs, so there are lines for
            ' ClientCode through CostCentre and none for FamilyCard. The company line is built
            ' from company's code and name, not from companyText.
            mHisto.Header(company, {codes, names, surnames, types, badges, cards, tickets, units, productTypes, customerTypes, validities, pgs, ccs}, dateStart, dateEnd, calendar)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            ' Shows the rows of the last Make under the lines of the last Header, so both must run
            ' first. The grouping arguments here do not rebuild the rows; to regroup, call Make
            ' again. The heading is message group 7's entry 0, followed by " - " and title when
            ' title is not empty.
            mHisto.Edit(title)
        End Sub
    End Class

    ''' <summary>Payment history.</summary>
    Public Class GReportPaymentHisto
        ''' <summary>
        ''' Payment rows come from PaymentHisto by PaymentDate, grouped through list domain 18.
        ''' CustomerType and PaymentType have criterion 0, so they serve only for grouping and take
        ''' their captions from domain 18. The grouping codes send EPHCustomer to ClientCode,
        ''' EPHCostCentre to CostCentre, EPHCustomerType to CustomerType and EPHPaymentType to
        ''' PaymentType. NoGPaymentHistoGroup matches no column, so it adds no level.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("PaymentHisto", "PaymentDate", "h.Amount", GMessage.EcfcPaymentHisto, 3, EDomGPaymentHistoGroup,
            {"Country", "ClientCode", "Name", "Surname", "CardType", "CostCentre", "CustomerType", "PaymentType"},
            New Integer() {EGCRCountry, EGCRCode, EGCRName, EGCRSurname, ECardType, EGCRCCs, 0, 0},
            New Integer() {0, EPHCustomer, 0, 0, 0, EPHCostCentre, EPHCustomerType, EPHPaymentType})

        Public Function Make(ByVal companyCode As GBString, ByVal pays As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal ccs As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            ' By position, pays filters Country, codes ClientCode, names Name, surnames Surname,
            ' types CardType and ccs CostCentre. CustomerType and PaymentType lie past the sixth
            ' collection and are never filtered. Example: grp1 EPHCustomer, grp2 EPHPaymentType,
            ' groups 2 and detailGroup True give the levels ClientCode then PaymentType. The
            ' report then has a total per client and type, a total per client, and a grand total.
            Return mHisto.Make(companyCode, {pays, codes, names, surnames, types, ccs}, dateStart, dateEnd, calendar, grp1, grp2, grp3, groups, detail, detailGroup)
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal pays As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            ' The parameters come in a different order, but the array matches Make's, so each
            ' header line is captioned with the column its collection filtered.
            mHisto.Header(company, {pays, codes, names, surnames, types, ccs}, dateStart, dateEnd, calendar)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal strError As GBString, ByVal calendar As GBString)
            ' No title is passed, so the heading is only entry 0 of message group
            ' GMessage.EcfcPaymentHisto.
            mHisto.Edit(Nothing)
        End Sub
    End Class

    ''' <summary>Order history.</summary>
    Public Class GReportOrderHisto
        ''' <summary>
        ''' Order rows come from OrderHisto by OrderDate. The criteria double as grouping codes, so
        ''' any of the fifteen criteria can be a grouping level, and a code outside them adds none.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("OrderHisto", "OrderDate", "h.Amount", 14, 3, GData.EGTable.EGTGrp4,
            {"OrderCode", "ClientCode", "Name", "Surname", "OrderType", "Status", "Product", "Unit", "ProductType", "CustomerType", "Validity", "GroupCode", "CostCentre", "PartiallyProduced", "IsOrder"},
            New Integer() {ERCOrderCode, ERCCustomerCode, ERCCustomerName, ERCCustomerSurname, ERCOrderType, ERCOrderStatus, ERCProductCode, ERCCollection, ERCTypeCode, ERCCustomerTypeCode, ERCValidity, ERCGroupCode, ERCCostCenter, ERCOrderPartiallyProduced, ERCIsOrder})

        Public Function Make(ByVal companyCode As GBString, ByVal orders As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal partiallyProduced As Coll, ByVal orderType As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            ' By position, types filters OrderType, tickets Product, units Unit, pgs GroupCode,
            ' partiallyProduced PartiallyProduced and orderType IsOrder.
            Return mHisto.Make(companyCode, {orders, codes, names, surnames, types, status, tickets, units, productTypes, customerTypes, validities, pgs, ccs, partiallyProduced, orderType}, dateStart, dateEnd, calendar, grp1, grp2, grp3, groups, detail, detailGroup)
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal orders As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal partiallyProduced As Coll, ByVal orderType As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            ' The same fifteen collections in Make's order; a line appears only for each
            ' collection that is set and not empty.
            mHisto.Header(company, {orders, codes, names, surnames, types, status, tickets, units, productTypes, customerTypes, validities, pgs, ccs, partiallyProduced, orderType}, dateStart, dateEnd, calendar)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            ' The heading is message group 14's entry 0, plus title when it is set.
            mHisto.Edit(title)
        End Sub
    End Class

    ''' <summary>History of the payments on orders.</summary>
    Public Class GReportPaymentOrderHisto
        ''' <summary>
        ''' Payments on orders come from PaymentOrderHisto by PaymentDate and share grouping domain
        ''' 18 with the payment history. Only CustomerType has criterion 0, so it is grouping-only
        ''' and captioned from domain 18. The named grouping codes reach PaymentType, ClientCode,
        ''' CostCentre and CustomerType. No EPaymentHistoGrpCriteria member selects Name, Surname,
        ''' OrderType or Status.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("PaymentOrderHisto", "PaymentDate", "h.Amount", 16, 3, EDomGPaymentHistoGroup,
            {"PaymentType", "ClientCode", "Name", "Surname", "OrderType", "Status", "CostCentre", "CustomerType"},
            New Integer() {EPaymentTypeCode, EUserCode, EUserName, EUserSurname, EOrderTypeCode, EOrderStatus, ECCCode, 0},
            New Integer() {EPHPaymentType, EPHCustomer, 0, 0, 0, 0, EPHCostCentre, EPHCustomerType})

        Public Function Make(ByVal companyCode As GBString, ByVal paymentTypes As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal ccs As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            ' paymentTypes filters PaymentType, types OrderType, status Status and ccs CostCentre.
            ' With seven collections, CustomerType is never filtered.
            Return mHisto.Make(companyCode, {paymentTypes, codes, names, surnames, types, status, ccs}, dateStart, dateEnd, calendar, grp1, grp2, grp3, groups, detail, detailGroup)
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal paymentTypes As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            ' The parameter order differs from Make's, but the array is built in Make's order, so
            ' each line matches its column.
            mHisto.Header(company, {paymentTypes, codes, names, surnames, types, status, ccs}, dateStart, dateEnd, calendar)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal comments As GBString, ByVal calendar As GBString)
            ' The heading is always message group 16's entry 0 alone.
            mHisto.Edit(Nothing)
        End Sub
    End Class

    ''' <summary>Loyalty-miles history.</summary>
    Public Class GReportMileHisto
        ''' <summary>
        ''' Miles rows come from MilesHisto by OperationDate and total h.Miles, not an amount, with
        ''' grouping list domain 5. The criteria double as grouping codes, so a code outside these
        ''' nine adds no level.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("MilesHisto", "OperationDate", "h.Miles", 22, 4, GGCardSystem.GDeclaration.EListOfValues.ELVCriteriaGrp,
            {"ClientCode", "Name", "Surname", "CustomerType", "MilesCard", "Ticket", "GroupCode", "CostCentre", "OperationType"},
            New Integer() {ERCodes, ERNames, ERSurnames, ERCustomerTypes, ERMilesCards, ERTickets, ERPGs, ERCC, ERTypeOpe})

        Public Function Make(ByVal companyCode As GBString, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal milesCards As Coll, ByVal tickets As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal typeOpe As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            ' The nine collections line up with the nine columns; for example, typeOpe filters
            ' OperationType and pgs filters GroupCode.
            Return mHisto.Make(companyCode, {codes, names, surnames, types, milesCards, tickets, pgs, ccs, typeOpe}, dateStart, dateEnd, calendar, grp1, grp2, grp3, groups, detail, detailGroup)
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal milesCards As Coll, ByVal tickets As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal typeOpe As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            mHisto.Header(company, {codes, names, surnames, types, milesCards, tickets, pgs, ccs, typeOpe}, dateStart, dateEnd, calendar)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EJounalGrpCriteria, ByVal grp2 As EJounalGrpCriteria, ByVal grp3 As EJounalGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            ' The heading is message group 22's entry 0, plus title when it is set.
            mHisto.Edit(title)
        End Sub
    End Class

    ''' <summary>Cloned (duplicated) badges over a period.</summary>
    Public Class GReportDupBadge
        ''' <summary>
        ''' The total expression "1" makes each cloned-badge row count once, so every total is a
        ''' number of clones, captioned by entry 5 of group 225. There are two columns, Badge and
        ''' ClientCode, and no grouping codes.
        ''' </summary>
        Private ReadOnly mHisto As New GHisto("ClonedBadge", "CloneDate", "1", 19, 5, 0, {"Badge", "ClientCode"}, New Integer() {EReportBadge, EReportCodeName})
        ''' <summary>
        ''' Set by Header and read by Edit, so Header must run before Edit.
        ''' </summary>
        Private mCompanyCode As GBString

        Public Sub Header(ByVal company As GData.GCompany, ByVal dateStart As GBDate, ByVal dateEnd As GBDate)
            mCompanyCode = company.Code
            ' With no collections, the header holds only the company line and the period line.
            mHisto.Header(company, {}, dateStart, dateEnd, Nothing)
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal dateStart As GBDate, ByVal dateEnd As GBDate)
            ' This is an unfiltered, ungrouped query (no collections, no calendar, groups 0) with
            ' detail on. Three clones give three rows of date, Badge, ClientCode and 1, then one
            ' row with the word Total and 3. With no clones there are no rows at all.
            If mHisto.Make(mCompanyCode, {}, dateStart, dateEnd, Nothing, 0, 0, 0, 0, True, False) Then
                mHisto.Edit(Nothing)
            Else
                ' On failure, the shared error filled by the query is shown and no report opens.
                GUI.GErrorMessage.Display(GError.Current)
            End If
        End Sub
    End Class

    ''' <summary>Client follow-up; the program only creates it.</summary>
    Public Class GReportClientFollowup
    End Class
End Namespace
