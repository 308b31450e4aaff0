Option Strict Off
Option Explicit On
Imports GBasic

Namespace GData

    ''' <summary>The database kinds that the SQL helpers are given (GD.BaseType, GGC.BaseType).</summary>
    Public Enum EBaseType
        PostgreSQL
    End Enum

    Public Class GDGlobal
        Private Shared ReadOnly mGD As New GDLib

        ''' <summary>The data library's shared object.</summary>
        Public Shared ReadOnly Property GD As GDLib
            Get
                Return mGD
            End Get
        End Property
    End Class

    ''' <summary>A library that needs only the data connection and keeps nothing per cashier
    ''' (the card, card-system, card-system windows and sale windows libraries).</summary>
    Public Class GConnectedLib
        ''' <summary>True when the data connection is up; otherwise records why.</summary>
        Public Function Init() As Boolean
            If GDGlobal.GD.IsConnected Then Return True
            GError.Current.Fail(Me.GetType().Name, "Init", GBGlobal.GB.Text(4))
            Return False
        End Function

        Public Sub InitAfterConnect(ByVal cashier As GCashier)
        End Sub
    End Class

    ''' <summary>A library with its own connection: the data and client libraries.</summary>
    Public Class GDBLib
        Protected ReadOnly mMDB As New GMDB

        Public ReadOnly Property [Error] As GError
            Get
                Return GError.Current
            End Get
        End Property

        Public ReadOnly Property DSN As String
            Get
                Return mMDB.DSN
            End Get
        End Property

        ''' <summary>The database kind, for GReserveWord and GBBoolean.VBtoSQL.</summary>
        Public ReadOnly Property BaseType As EBaseType = EBaseType.PostgreSQL

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mMDB.IsConnected
            End Get
        End Property

        ''' <summary>The connection, for the other libraries of this assembly.</summary>
        Friend ReadOnly Property MDB As GMDB
            Get
                Return mMDB
            End Get
        End Property

        Public Function ExecuteQueryWithResult(ByVal sql As String, ByRef rs As GMDBResultSet, Optional ByRef nbRow As Integer = 0) As Boolean
            Return mMDB.ExecuteQueryWithResult(sql, rs, nbRow)
        End Function
    End Class

    ''' <summary>The data library: its own connection, companies, cashiers and info lists.</summary>
    Public Class GDLib
        Inherits GDBLib
        Private mItemCursor As GMDBResultSet

        Public ReadOnly Property MMessage As New GMMessage
        Public ReadOnly Property NumberOfCompany As Integer
        Public ReadOnly Property CompanyCode As New GBString

        ''' <summary>Connects to the database of LocalINI\G7.ini and loads the companies and the message catalogue.</summary>
        Public Function Init() As Boolean
            Dim dsn As String = GBGlobal.GB.G7Setting("Database", "ConnectionString")
            Dim rs As GMDBResultSet = Nothing
            If dsn = "" Then
                GError.Current.Fail("GDLib", "Init", "No connection string: [Database] ConnectionString is missing in LocalINI\G7.ini.")
                Return False
            End If
            If Not mMDB.Connect(dsn) Then Return False
            If Not mMDB.Query("SELECT Code FROM Company ORDER BY Code", rs) Then Return False
            _NumberOfCompany = rs.RowCount
            CompanyCode.SQLToVB(rs("Code")) ' the first company; "" when there is none
            Return MMessage.Init(GBGlobal.GB.LocalFile(GBGlobal.GB.G7Setting("Database", "Message")))
        End Function

        ''' <summary>Loads the company of that code into company.</summary>
        Public Function FindCompany(ByVal code As GBString, ByVal company As GCompany) As Boolean
            Dim rs As GMDBResultSet = Nothing
            If Not mMDB.Query("SELECT Code, Name, WithDongle FROM Company WHERE Code=@p0", rs, Trim(code.Value)) Then Return False
            If rs.EOF Then
                GError.Current.Fail("GDLib", "FindCompany", GBGlobal.GB.Text(2, code.Value), code.Value)
                Return False
            End If
            company.Code.SQLToVB(rs("Code"))
            company.Name.SQLToVB(rs("Name"))
            company.WithDongle.Value = CBool(rs("WithDongle").Value)
            Return True
        End Function

        ''' <summary>Signs the cashier in: checks the code and password for the company, then fills the
        ''' cashier (with its rights). flag is always True; its meaning is unknown. cashDesk is left as given:
        ''' nothing reads it.</summary>
        Public Function Connect(ByVal companyCode As GBString, ByVal userCode As GBString, ByVal password As GBString, ByVal flag As Boolean, ByVal cashier As GCashier, ByVal cashDesk As GCashDesk) As Boolean
            Dim rs As GMDBResultSet = Nothing
            Dim sql As String = "SELECT Code, Name, Surname, CompanyCode, IsAdmin FROM Cashier WHERE CompanyCode=@p0 AND Code=@p1 AND Password=@p2"
            If Not mMDB.Query(sql, rs, companyCode.Value, userCode.Value, password.Value) Then Return False
            If rs.EOF Then
                GError.Current.Fail("GDLib", "Connect", GBGlobal.GB.Text(1), userCode.Value)
                Return False
            End If
            cashier.Disconnect()
            cashier.Code.SQLToVB(rs("Code"))
            cashier.Name.SQLToVB(rs("Name"))
            cashier.Surname.SQLToVB(rs("Surname"))
            cashier.CompanyCode.SQLToVB(rs("CompanyCode"))
            cashier.mIsAdmin = CBool(rs("IsAdmin").Value)

            sql = "SELECT RightCode FROM CashierRight WHERE CompanyCode=@p0 AND Cashier_Code=@p1"
            If Not mMDB.Query(sql, rs, cashier.CompanyCode.Value, cashier.Code.Value) Then Return False
            While Not rs.EOF
                cashier.mRights.Add(CStr(rs("RightCode").Value))
                rs.MoveNext()
            End While
            Return True
        End Function

        ''' <summary>True when the item exists in that company's info list; fills item.</summary>
        Public Function FindInfoListItem(ByVal companyCode As GBString, ByVal infoListCode As GBString, ByVal itemCode As GBString, ByVal item As GInfoListItem) As Boolean
            Dim rs As GMDBResultSet = Nothing
            Dim sql As String = "SELECT Code, Label FROM InfoListItem WHERE CompanyCode=@p0 AND InfoList_Code=@p1 AND Code=@p2"
            If Not mMDB.Query(sql, rs, companyCode.Value, infoListCode.Value, itemCode.Value) Then Return False
            Return FillItem(rs, item)
        End Function

        ''' <summary>Opens a cursor on the items of the list and fills item with the first one.</summary>
        Public Function FindFirstInfoListItem(ByVal list As GInfoList, ByVal item As GInfoListItem) As Boolean
            Dim sql As String = "SELECT Code, Label FROM InfoListItem WHERE CompanyCode=@p0 AND InfoList_Code=@p1 ORDER BY Code"
            mItemCursor = Nothing
            If Not mMDB.Query(sql, mItemCursor, list.CompanyCode.Value, list.Code.Value) Then Return False
            Return FillItem(mItemCursor, item)
        End Function

        ''' <summary>Moves the cursor of FindFirstInfoListItem on; False at the end.</summary>
        Public Function FindNextInfoListItem(ByVal item As GInfoListItem) As Boolean
            If mItemCursor Is Nothing Then Return False
            mItemCursor.MoveNext()
            Return FillItem(mItemCursor, item)
        End Function

        Private Shared Function FillItem(ByVal rs As GMDBResultSet, ByVal item As GInfoListItem) As Boolean
            If rs.EOF Then Return False
            item.Code.SQLToVB(rs("Code"))
            item.Label.SQLToVB(rs("Label"))
            Return True
        End Function
    End Class
End Namespace
