' Holds shared state for the client. One module keeps a default instance of each library's global
' class, and InitUpgradeSupport builds all of them together. A second module holds a print
' selection, a message constant and the enums used to pick reports, criteria and UI domains. Every
' instance field stays Nothing until InitUpgradeSupport runs, so it must be called before any code
' reads them.
Option Strict Off
Option Explicit On
Module UpgradeSupport
    Friend GWGCardSystemGWGCSGlobal_definst As GWGCardSystem.GWGCSGlobal
    Friend GGGUISaleGUISaleGlobal_definst As GGGUISale.GUISaleGlobal
    Friend GBasicGBGlobal_definst As GBasic.GBGlobal
    Friend GDataGDGlobal_definst As GData.GDGlobal
    Friend GReportClientGRCGlobal_definst As GReportClient.GRCGlobal
    Friend GUIGUIGlobal_definst As GUI.GUIGlobal
    Friend GCardGCGlobal_definst As GCard.GCGlobal
    Friend GGCardSystemGCSGlobal_definst As GGCardSystem.GCSGlobal
    Friend GGCLientGGCGlobal_definst As GGCLient.GGCGlobal
    Friend GWGClientGWGCGlobal_definst As GWGClient.GWGCGlobal
    Friend GUIGeskiGUIGlobal_definst As GUIGeski.GUIGlobal
    Friend GSafeGSGlobal_definst As GSafe.GSGlobal
    Friend GDeviceGDevGlobal_definst As GDevice.GDevGlobal
    Friend GSaleGSLGlobal_definst As GSale.GSLGlobal
    Friend GGPLApplication_definst As GPLApplication.GGPLApplication
    ''' <summary>
    ''' Each call replaces all fifteen instances with new ones, so state in earlier instances can no
    ''' longer be reached through these fields.
    ''' </summary>
    Public Sub InitUpgradeSupport()
        GWGCardSystemGWGCSGlobal_definst = New GWGCardSystem.GWGCSGlobal()
        GGGUISaleGUISaleGlobal_definst = New GGGUISale.GUISaleGlobal()
        GBasicGBGlobal_definst = New GBasic.GBGlobal()
        GDataGDGlobal_definst = New GData.GDGlobal()
        GReportClientGRCGlobal_definst = New GReportClient.GRCGlobal()
        GUIGUIGlobal_definst = New GUI.GUIGlobal()
        GCardGCGlobal_definst = New GCard.GCGlobal()
        GGCardSystemGCSGlobal_definst = New GGCardSystem.GCSGlobal()
        GGCLientGGCGlobal_definst = New GGCLient.GGCGlobal()
        GWGClientGWGCGlobal_definst = New GWGClient.GWGCGlobal()
        GUIGeskiGUIGlobal_definst = New GUIGeski.GUIGlobal()
        GSafeGSGlobal_definst = New GSafe.GSGlobal()
        GDeviceGDevGlobal_definst = New GDevice.GDevGlobal()
        GSaleGSLGlobal_definst = New GSale.GSLGlobal()
        GGPLApplication_definst = New GPLApplication.GGPLApplication()
    End Sub
End Module

Module GDeclaration
    ''' <summary>
    ''' Until assigned, it holds 0, which matches no named member of EPrintReport.
    ''' </summary>
    Public PrintList As EPrintReport
    Public Const ES_MESSAGE As Short = 1

#Region "Enums"
    Public Enum ECalendarType
        ''' <summary>
        ''' Takes its value from GBasic's EPeriodType, so the two stay equal if that enum changes.
        ''' </summary>
        EWeekly = GBasic.EPeriodType.EPTCalendar
    End Enum

    Public Enum EPrintReport
        EPRClientList = 15
    End Enum

    Public Enum EReportType
        ''' <summary>
        ''' Members carry implicit values 0 through 5 in declared order, so inserting one shifts
        ''' every later value.
        ''' </summary>
        ERTSaleHisto
        ERTPaymentHisto
        ERTOrderHisto
        ERTPayOrderHisto
        ERTClientFollow
        ERTMilesHisto
    End Enum

    Public Enum ECriteriaList
        ''' <summary>
        ''' Implicit values run 0 through 5, so ECLEgal is 4 and ECLDiff is 5.
        ''' </summary>
        ECLInf
        ECLInfEgal
        ECLSup
        ECLSupEgal
        ECLEgal
        ECLDiff
    End Enum

    Public Enum EUIClientDomain
        ''' <summary>
        ''' The 25 members run 0 through 24, so EUICDWebLogins is 24, and adding one anywhere but
        ''' the end shifts every later value.
        ''' </summary>
        EUICDUIClient
        EUICDClient
        EUICDConfig
        EUICDConnect
        EUICDGUIReport
        EUICDCodeCli
        EUICDMGUIGClient
        EUICDSaleHisto
        EUICDSaleHistoList
        EUICDfrmNewModel
        EUICDPaymentHistoList
        EUICDPaymentHisto
        EUICDOrderInvoice
        EUICDOrderHistoList
        EUICDOrderHisto
        EUICDPaymentOrderHistoList
        EUICDPaymentOrderHisto
        EUICDfrmInfoClient
        EUICDInfoClient
        EUICDDupBadge
        EUICDOrderInvoiceFormat
        EUICDDTATranslation
        EUICDMilesHisto
        EUICDMilesHistoList
        EUICDWebLogins
    End Enum


#End Region

End Module
