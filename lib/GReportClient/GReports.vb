Option Strict Off
Option Explicit On
Imports GBasic
Imports GUIGeski.GDeclaration
Imports GReportClient.GDeclaration
Imports Coll = GReportClient.GCollectionGCriteria
Imports Destination = GUI.GReportViewer.DestinationEnum

Namespace GReportClient

    ' The report classes. Every collection may be Nothing, meaning no filter. Make computes the
    ' rows, Header sets the header lines and Edit shows the report (bodies come with the reports).

    ''' <summary>Sales history.</summary>
    Public Class GReportSaleHisto
        Public Function Make(ByVal companyCode As GBString, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal badges As Coll, ByVal cards As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal families As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal badges As Coll, ByVal cards As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Payment history.</summary>
    Public Class GReportPaymentHisto
        Public Function Make(ByVal companyCode As GBString, ByVal pays As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal ccs As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal pays As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal strError As GBString, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Order history.</summary>
    Public Class GReportOrderHisto
        Public Function Make(ByVal companyCode As GBString, ByVal orders As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal partiallyProduced As Coll, ByVal orderType As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal orders As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal tickets As Coll, ByVal units As Coll, ByVal productTypes As Coll, ByVal customerTypes As Coll, ByVal validities As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal partiallyProduced As Coll, ByVal orderType As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>History of the payments on orders.</summary>
    Public Class GReportPaymentOrderHisto
        Public Function Make(ByVal companyCode As GBString, ByVal paymentTypes As Coll, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal ccs As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal status As Coll, ByVal paymentTypes As Coll, ByVal ccs As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EPaymentHistoGrpCriteria, ByVal grp2 As EPaymentHistoGrpCriteria, ByVal grp3 As EPaymentHistoGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal comments As GBString, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Loyalty-miles history.</summary>
    Public Class GReportMileHisto
        Public Function Make(ByVal companyCode As GBString, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal milesCards As Coll, ByVal tickets As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal typeOpe As Coll,
                             ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString, ByVal grp1 As EReportCriteria, ByVal grp2 As EReportCriteria, ByVal grp3 As EReportCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal bar As GUI.GStatusBar) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Header(ByVal company As GData.GCompany, ByVal companyText As String, ByVal codes As Coll, ByVal names As Coll, ByVal surnames As Coll, ByVal types As Coll, ByVal milesCards As Coll, ByVal tickets As Coll, ByVal pgs As Coll, ByVal ccs As Coll, ByVal typeOpe As Coll,
                          ByVal dateStart As GBDate, ByVal dateEnd As GBDate, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal grp1 As EJounalGrpCriteria, ByVal grp2 As EJounalGrpCriteria, ByVal grp3 As EJounalGrpCriteria, ByVal groups As Short, ByVal detail As Boolean, ByVal detailGroup As Boolean, ByVal title As GBString, ByVal calendar As GBString)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Cloned (duplicated) badges over a period.</summary>
    Public Class GReportDupBadge
        Public Sub Header(ByVal company As GData.GCompany, ByVal dateStart As GBDate, ByVal dateEnd As GBDate)
            Throw New NotImplementedException()
        End Sub

        Public Sub Edit(ByVal dest As Destination, ByVal dateStart As GBDate, ByVal dateEnd As GBDate)
            Throw New NotImplementedException()
        End Sub
    End Class

    ''' <summary>Client follow-up; the program only creates it.</summary>
    Public Class GReportClientFollowup
    End Class
End Namespace
