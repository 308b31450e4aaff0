Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCLient

    ''' <summary>Holds the client library's one shared object.</summary>
    Public Class GGCGlobal
        Public Shared ReadOnly Property GGC As New GGCLib
    End Class

    ''' <summary>The client library: its own connection, the session's codes, the client
    ''' configuration and the operations on clients, families and translations.</summary>
    Public Class GGCLib
        Inherits GData.GDBLib
        ''' <summary>Message group of the client libraries' texts.</summary>
        Friend Const MessageGroup As Integer = 210

        Public ReadOnly Property CConfig As New GClientConfig
        Public ReadOnly Property UserCode As New GBString
        Public ReadOnly Property CompanyCode As New GBString
        Public ReadOnly Property CashDeskCode As New GBString
        ''' <summary>The last number used for generated client codes.</summary>
        Public Property LastClientCode As Integer
        Public Property DelPrintClient As Boolean
        Public Property DelPrintOrder As Boolean
        Public Property DelPrintPay As Boolean
        ''' <summary>The value lists of the report grouping lists.</summary>
        Public ReadOnly Property MDataBaseName As String = ""
        ''' <summary>Folder of the client photos, without a trailing separator.</summary>
        Public ReadOnly Property PathPhoto As String = ""
        Friend ReadOnly Property Messages As New GMMessage

        ''' <summary>Reads the settings of LocalINI\G7.ini and connects.</summary>
        Public Function Init(ByVal Query As Boolean, ByVal AppName As String) As Boolean
            Dim gb As GBLib = GBGlobal.GB
            _MDataBaseName = gb.LocalFile(gb.G7Setting("Database", "ClientLists"))
            _PathPhoto = gb.LocalFile(gb.G7Setting("Database", "PathPhoto"))
            IO.Directory.CreateDirectory(_PathPhoto) ' person2Client writes the photos into it
            Messages.Init(gb.LocalFile(gb.G7Setting("Database", "Message")))
            Return mMDB.Connect(gb.G7Setting("Database", "ConnectionString"))
        End Function

        ''' <summary>Runs one statement; with commit True inside its own transaction.</summary>
        Friend Function Run(ByVal commit As Boolean, ByVal sql As String, ByVal ParamArray params() As Object) As Boolean
            If commit AndAlso Not mMDB.BeginTransaction() Then Return False
            Dim ok As Boolean = mMDB.Execute(sql, params)
            If commit Then mMDB.EndTransaction(ok)
            Return ok
        End Function

        Public Function BeginTransaction() As Boolean
            Return mMDB.BeginTransaction()
        End Function

        Public Sub EndTransaction(ByVal Commit As Boolean)
            mMDB.EndTransaction(Commit)
        End Sub

        Public Function ExecuteQuery(ByVal SQL As String) As Boolean
            Return mMDB.Execute(SQL)
        End Function

        ''' <summary>Turns the bracket quoting [Name] into this database's "Name".</summary>
        Public Function MakeQueryUnicode(ByVal SQL As String) As String
            Return Text.RegularExpressions.Regex.Replace(SQL, "\[([^\]]*)\]", """$1""")
        End Function

        ''' <summary>Nothing to copy: no unit values exist in this database.</summary>
        Public Function CopyUnitValues() As Boolean
            Return True
        End Function

        ''' <summary>Nothing to copy: the screens here read the info lists that CConfig refers to
        ''' straight from the database.</summary>
        Public Function CopyInfolist(ByVal CompanyCode As GBString) As Boolean
            Return True
        End Function

        ''' <summary>Nothing to forget: CopyInfolist keeps no copy.</summary>
        Public Sub ResetInfoListItemIsEmpty()
        End Sub

        ''' <summary>Deletes the company's families that have no member.</summary>
        Public Function ClearEmptyFamilies(ByVal CompanyCode As GBString) As Boolean
            Return mMDB.Execute("DELETE FROM Family f WHERE f.CompanyCode=@p0 AND NOT EXISTS (SELECT 1 FROM Client c WHERE c.CompanyCode=f.CompanyCode AND c.FamilyCode=f.Code)", CompanyCode.Value)
        End Function

        ''' <summary>Gives the clients of CompanyCode, in code order, the codes CashDeskCode + 0000001,
        ''' 0000002 ...; orders follow. LastClientCode becomes the last number given. Selects is left as given.</summary>
        Public Function RenumClient(ByVal Selects As Collection) As Boolean
            Dim rs As GMDBResultSet = Nothing
            If Not mMDB.BeginTransaction() Then Return False
            ' The first step moves every code out of the way, so that no new code meets an old one.
            Dim ok As Boolean = mMDB.Execute("UPDATE Client SET Code='~' || Code WHERE CompanyCode=@p0", CompanyCode.Value)
            If ok Then ok = mMDB.Execute("UPDATE Client c SET Code=@p1 || lpad(CAST(r.n AS text), 7, '0') FROM " &
                                        "(SELECT Code, row_number() OVER (ORDER BY Code) AS n FROM Client WHERE CompanyCode=@p0) r " &
                                        "WHERE c.CompanyCode=@p0 AND c.Code=r.Code", CompanyCode.Value, CashDeskCode.Value)
            If ok Then ok = mMDB.Query("SELECT COUNT(*) AS n FROM Client WHERE CompanyCode=@p0", rs, CompanyCode.Value)
            mMDB.EndTransaction(ok)
            If ok Then LastClientCode = CInt(rs("n").Value)
            Return ok
        End Function

        Public Function FindClient(ByVal CompanyCode As GBString, ByVal Code As GBString, ByRef Cli As GClient) As Boolean
            Cli = New GClient
            Return Cli.Load("Code", CompanyCode.Value, Code.Value)
        End Function

        Public Function FindClientFromRef(ByVal CompanyCode As GBString, ByVal ExternalRef As GBString, ByRef Cli As GClient) As Boolean
            Cli = New GClient
            Return Cli.Load("CExternalRef", CompanyCode.Value, ExternalRef.Value)
        End Function

        ''' <summary>MaxCode gets the highest number after the prefix among the codes made of the prefix
        ''' and 7 digits (8 or 9 once the numbers pass 9999999), 0 when there is none.</summary>
        Public Function FindLastClientCodeInDB(ByVal Prefix As GBString, ByRef MaxCode As Integer) As Boolean
            Dim rs As GMDBResultSet = Nothing
            MaxCode = 0
            If Not mMDB.Query("SELECT COALESCE(MAX(CAST(substr(Code, 3) AS integer)), 0) AS n FROM Client WHERE left(Code, 2)=@p0 AND Code ~ '^..[0-9]{7,9}$'", rs, Prefix.Value) Then Return False
            MaxCode = CInt(rs("n").Value)
            Return True
        End Function

        ''' <summary>Deletes the company's configured-list to DTA links, inside the caller's transaction.</summary>
        Public Function DeleteAllFlex2DTATranslation(ByVal FCompanyCode As GBString) As Boolean
            Return mMDB.Execute("DELETE FROM Flex2DTATranslation WHERE FCompanyCode=@p0", FCompanyCode.Value)
        End Function

        ''' <summary>Deletes the DTA to configured-list links of a list type, inside the caller's transaction.</summary>
        Public Function DeleteAllDTA2FlexTranslation(ByVal DListType As GBString) As Boolean
            Return mMDB.Execute("DELETE FROM DTA2FlexTranslation WHERE DListType=@p0", DListType.Value)
        End Function

        Public Function DeleteAllMoreInfoAutorised(ByVal CompanyCode As GBString, ByVal GCommit As Boolean) As Boolean
            Return Run(GCommit, "DELETE FROM MoreInfoAutorised WHERE CompanyCode=@p0", CompanyCode.Value)
        End Function
    End Class
End Namespace
