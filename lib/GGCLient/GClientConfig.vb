Option Strict Off
Option Explicit On
Imports GBasic
Imports GGCLient.GDeclaration

Namespace GGCLient

    ''' <summary>Which client fields are mandatory (columns MF_&lt;name&gt; of ClientConfig).</summary>
    Public Class GMandatoryFields
        ''' <summary>
        ''' Each property is found by reflection under the same name in MFCols and stored in column
        ''' MF_&lt;name&gt;, so renaming one here without renaming it there makes GRecord fail to
        ''' find the property.
        ''' </summary>
        Public Property Surname As Boolean
        Public Property BirthDate As Boolean
        Public Property Nationality As Boolean
        Public Property TelephonNumber As Boolean
        Public Property MobilNumber As Boolean
        Public Property FaxNumber As Boolean
        Public Property Mail As Boolean
        Public Property ClientType As Boolean
        Public Property Sex As Boolean
        Public Property Heading As Boolean
        Public Property Address1 As Boolean
        Public Property Address2 As Boolean
        Public Property Address3 As Boolean
        Public Property Address4 As Boolean
        Public Property PostCode As Boolean
        Public Property Town As Boolean
        Public Property Country As Boolean
        Public Property Picture As Boolean
    End Class

    ''' <summary>The client configuration of a company: one row of table ClientConfig.
    ''' Each info list or other list is a code and the company that owns it.</summary>
    Public Class GClientConfig
        Private Shared ReadOnly Cols() As String = {
            "CardSystemCode",
            "InfoListCountry", "ILCountry_CompanyCode", "InfoListNationality", "ILNationality_CompanyCode",
            "InfoListIdentity", "ILIdentity_CompanyCode", "InfoListCause", "ILCause_CompanyCode",
            "InfoListHeading", "ILHeading_CompanyCode",
            "SaleHisto", "IdClient", "CardQuantity", "NVCClientSelection", "WarnIfNotValid",
            "OrderEndPaymentType", "OEndPayment_CompanyCode", "OrderCreditPaymentType", "OCreditPayment_CompanyCode",
            "OrderCancelReasonList", "OCancelReason_CompanyCode", "OrderNbDaysBeforeSale", "OrderNbDaysBeforeSending",
            "OrderSourceList", "OSource_CompanyCode", "OSourceForQueue", "OrderStatusList", "OStatus_CompanyCode",
            "OrderPrintingSupport", "OPrintSupport_CompanyCode", "OrderInvoice", "SmallOrderInvoice", "BigOrderInvoice",
            "OrderInvoiceTitle", "QuoteInvoiceTitle", "OrderInvoiceCopyQuantity",
            "FamilyTypeList", "FamilyType_CompanyCode", "FamilyLinkList", "FamilyLink_CompanyCode",
            "QuoteValidityNumberOfRU", "QuoteValidityRefUnit", "QuoteBodyText"}
        ''' <summary>
        ''' Property names of GMandatoryFields. The MF_ prefix is added when reading and writing, so
        ''' "Mail" maps to column MF_Mail.
        ''' </summary>
        Private Shared ReadOnly MFCols() As String = {
            "Surname", "BirthDate", "Nationality", "TelephonNumber", "MobilNumber", "FaxNumber", "Mail", "ClientType", "Sex",
            "Heading", "Address1", "Address2", "Address3", "Address4", "PostCode", "Town", "Country", "Picture"}

        ''' <summary>Card-system code as the text of an integer, "" when none.</summary>
        Public Property CardSystemCode As New GBString
        ''' <summary>
        ''' Each list code and its owner's company code are separate text columns. A NULL column
        ''' loads as "".
        ''' </summary>
        Public Property InfoListCountry As New GBString
        Public Property ILCountry_CompanyCode As New GBString
        Public Property InfoListNationality As New GBString
        Public Property ILNationality_CompanyCode As New GBString
        Public Property InfoListIdentity As New GBString
        Public Property ILIdentity_CompanyCode As New GBString
        Public Property InfoListCause As New GBString
        Public Property ILCause_CompanyCode As New GBString
        Public Property InfoListHeading As New GBString
        Public Property ILHeading_CompanyCode As New GBString
        Public Property SaleHisto As New GBBoolean
        ''' <summary>
        ''' Enums are written as integers by DbValue and read back through Enum.ToObject. NULL loads
        ''' as 0, which gives BySearchingOrTyping and OneCard.
        ''' </summary>
        Public Property IdClient As EIDClient
        Public Property CardQuantity As ECardQuantity
        Public Property NVCClientSelection As New GBBoolean
        Public Property WarnIfNotValid As New GBBoolean
        Public Property OrderEndPaymentType As New GBString
        Public Property OEndPayment_CompanyCode As New GBString
        Public Property OrderCreditPaymentType As New GBString
        Public Property OCreditPayment_CompanyCode As New GBString
        Public Property OrderCancelReasonList As New GBString
        Public Property OCancelReason_CompanyCode As New GBString
        ''' <summary>
        ''' GBInteger columns are read with CShort, so stored values must fit a 16-bit signed
        ''' integer. NULL loads as 0.
        ''' </summary>
        Public Property OrderNbDaysBeforeSale As New GBInteger
        Public Property OrderNbDaysBeforeSending As New GBInteger
        Public Property OrderSourceList As New GBString
        Public Property OSource_CompanyCode As New GBString
        ''' <summary>An item of OrderSourceList (owned by OSource_CompanyCode).</summary>
        Public Property OSourceForQueue As New GBString
        Public Property OrderStatusList As New GBString
        Public Property OStatus_CompanyCode As New GBString
        Public Property OrderPrintingSupport As New GBString
        Public Property OPrintSupport_CompanyCode As New GBString
        ''' <summary>
        ''' NULL loads as 0, which is Noinvoice.
        ''' </summary>
        Public Property OrderInvoice As EOrderInvoice
        ''' <summary>Delivery-note flags of the small format; at most one of the two formats is non-zero.</summary>
        Public Property SmallOrderInvoice As GData.GDeclaration.EDeliveryNoteProperties
        Public Property BigOrderInvoice As GData.GDeclaration.EDeliveryNoteProperties
        Public Property OrderInvoiceTitle As New GBString
        Public Property QuoteInvoiceTitle As New GBString
        ''' <summary>
        ''' A plain Integer goes through the last branch of SetValue (Convert.ChangeType). A NULL
        ''' gives a new Integer, which is 0.
        ''' </summary>
        Public Property OrderInvoiceCopyQuantity As Integer
        Public Property FamilyTypeList As New GBString
        Public Property FamilyType_CompanyCode As New GBString
        Public Property FamilyLinkList As New GBString
        Public Property FamilyLink_CompanyCode As New GBString
        ''' <summary>Quote validity, in QuoteValidityRefUnit units.</summary>
        Public Property QuoteValidityNumberOfRU As Integer
        Public Property QuoteValidityRefUnit As GData.GDeclaration.ERefUnit
        Public Property QuoteBodyText As New GBString
        ''' <summary>
        ''' Read-only: Find refills this same instance in place, so callers holding a reference see
        ''' the new values.
        ''' </summary>
        Public ReadOnly Property MandatoryFields As New GMandatoryFields

        ''' <summary>Loads the company's configuration; without a row every value is empty.</summary>
        Public Function Find(ByVal CompanyCode As GBString) As Boolean
            Dim rs As GMDBResultSet = Nothing
            ' ok only says whether the query ran. A company with no row still returns True, with
            ' every value empty.
            Dim ok As Boolean = GGCGlobal.GGC.MDB.Query("SELECT * FROM ClientConfig WHERE CompanyCode=@p0", rs, CompanyCode.Value)
            ' Fill also runs when the query failed: with rs Nothing or at EOF every property is
            ' reset to "", False, 0 or Date.MinValue.
            GRecord.Fill(Me, Cols, rs)
            ' The prefix makes Fill read rs("MF_Surname") into MandatoryFields.Surname, and so on.
            GRecord.Fill(MandatoryFields, MFCols, rs, "MF_")
            Return ok
        End Function

        ''' <summary>Saves the company's configuration (inserted or replaced).</summary>
        Public Function Update(ByVal CompanyCode As GBString) As Boolean
            ' CompanyCode is the first value, so it binds to @p0 and the leading CompanyCode
            ' column.
            Dim values As New List(Of Object) From {CompanyCode.Value}
            values.AddRange(GRecord.Values(Me, Cols))
            values.AddRange(GRecord.Values(MandatoryFields, MFCols))
            ' 44 names from Cols plus 18 MF_ names give 62 columns. With CompanyCode that is 63
            ' values, bound to @p0 through @p62.
            Dim names() As String = Cols.Concat(MFCols.Select(Function(n) "MF_" & n)).ToArray()
            ' The upsert sets each column to the value just offered (EXCLUDED.<name>); CompanyCode
            ' is not in the SET list. ON CONFLICT needs a unique constraint or index on
            ' CompanyCode to act.
            Dim sql As String = "INSERT INTO ClientConfig (CompanyCode," & String.Join(",", names) & ") VALUES (" &
                GRecord.Placeholders(values.Count) & ") ON CONFLICT (CompanyCode) DO UPDATE SET " &
                String.Join(",", names.Select(Function(n) n & "=EXCLUDED." & n))
            ' commit False runs the statement without its own transaction, so it joins a
            ' transaction the caller opened with BeginTransaction.
            Return GGCGlobal.GGC.Run(False, sql, values.ToArray())
        End Function
    End Class
End Namespace
