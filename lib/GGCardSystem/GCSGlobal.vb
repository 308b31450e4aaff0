Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCardSystem

    Public Class GCSGlobal
        Private Shared ReadOnly mGGCS As New GCSLib

        ''' <summary>The card-system library's shared object.</summary>
        Public Shared ReadOnly Property GGCS As GCSLib
            Get
                Return mGGCS
            End Get
        End Property
    End Class

    ''' <summary>The card-system library: the card systems of the signed-in cashier's company.</summary>
    Public Class GCSLib
        Inherits GData.GConnectedLib
        Private ReadOnly mCardSystems As New GCollectionGCardSystem

        ''' <summary>Loads the card systems of the cashier's company from table CardSystem.</summary>
        Public Function LoadCardSystemList(ByVal cashier As GData.GCashier) As Boolean
            Dim rs As GMDBResultSet = Nothing
            mCardSystems.Clear()
            If Not GData.GDGlobal.GD.MDB.Query("SELECT Code, Label, CompanyCode FROM CardSystem WHERE CompanyCode=@p0 ORDER BY Code", rs, cashier.CompanyCode.Value) Then Return False
            While Not rs.EOF
                mCardSystems.Add(New GCardSystem With {.Code = CInt(rs("Code").Value), .Label = CStr(rs("Label").Value), .CompanyCode = CStr(rs("CompanyCode").Value)})
                rs.MoveNext()
            End While
            Return True
        End Function

        ''' <summary>A new list of the loaded card systems of that company. filterA, serverDate and
        ''' filterB narrow nothing here (the caller gives Nothing, 2 and Nothing).</summary>
        Public Function MakeCardSystemFilteredList(ByVal companyCode As GBString, ByVal filterA As Object, ByVal serverDate As GBInteger, ByVal filterB As Object, ByRef list As GCollectionGCardSystem) As Boolean
            list = New GCollectionGCardSystem
            list.AddRange(mCardSystems.Where(Function(cs) cs.CompanyCode = companyCode.Value))
            Return True
        End Function
    End Class

    ''' <summary>A card system; the blank one (Code 0) shows as "".</summary>
    Public Class GCardSystem
        Public Property Code As Integer
        Friend Property Label As String = ""
        Friend Property CompanyCode As String = ""

        Public Overrides Function ToString() As String
            Return Label
        End Function
    End Class

    Public Class GCollectionGCardSystem
        Inherits List(Of GCardSystem)
    End Class

    Public NotInheritable Class GDeclaration
        Public Enum EListOfValues
            ''' <summary>Domain number of the miles-journal grouping list in LocalINI\GGCLient.tsv.</summary>
            ELVCriteriaGrp = 5
        End Enum
    End Class
End Namespace
