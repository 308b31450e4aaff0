Option Strict Off
Option Explicit On
Imports GBasic
Imports GGCLient
Imports GGCLient.GDeclaration

Namespace GWGClient

    ''' <summary>Receives a status text for the caller's status bar.</summary>
    Public Delegate Sub GStatusCallback(ByVal msg As String)

    ''' <summary>Holds the client-UI library's one shared object.</summary>
    Public Class GWGCGlobal
        Public Shared ReadOnly Property GWGC As New GWGCLib
    End Class

    ''' <summary>Opens the client screens. The client-management screens are one stand-in list
    ''' window (frmGList); ShowWebLogin opens a small editor.</summary>
    Public Class GWGCLib
        ''' <summary>The cashier that the client screen works for.</summary>
        Public Property SCashier As GData.GCashier
        ''' <summary>Number of clients of the company, set by CalculateTotalClient.</summary>
        Public ReadOnly Property TotalClient As Integer

        Private ReadOnly Property GGC As GGCLib
            Get
                Return GGCGlobal.GGC
            End Get
        End Property

        ''' <summary>Needs the client library to be connected.</summary>
        Public Function Init() As Boolean
            Return GGC.IsConnected
        End Function

        Public Function CalculateTotalClient(ByVal CompanyCode As GBString) As Boolean
            Dim rs As GMDBResultSet = Nothing
            If Not GGC.MDB.Query("SELECT COUNT(*) AS n FROM Client WHERE CompanyCode=@p0", rs, CompanyCode.Value) Then Return False
            _TotalClient = CInt(rs("n").Value)
            Return True
        End Function

        ''' <summary>Lists the company's clients, only those with that phone number when one is given.
        ''' The rights and the last five parameters do not change a read-only list.</summary>
        Public Function ShowClient(ByVal StatusCallback As GStatusCallback, ByVal CompanyCode As GBString, ByVal AllowUpdate As Boolean, ByVal AllowUpdateLoyalty As Boolean, ByVal AllowBlockCard As Boolean, ByVal AllowDeleteCard As Boolean, ByVal AllowCloneCard As Boolean, ByVal AllowModeRight As Boolean, ByVal PhoneNumber As GBString, ByVal Mode As ECallMode, ByVal p11 As Object, ByVal p12 As String, ByVal p13 As Boolean, ByVal p14 As Integer, ByVal p15 As Object) As Boolean
            Dim columns() As String = {"Code", "Name", "SurName", "TelephonNumber", "MobilNumber", "Town"}
            Dim sql As String = "SELECT " & String.Join(",", columns) & " FROM Client WHERE CompanyCode=@p0"
            If PhoneNumber.Value = "" Then
                Return ShowList(StatusCallback, Mode, columns, sql & " ORDER BY Code", CompanyCode.Value)
            End If
            Return ShowList(StatusCallback, Mode, columns, sql & " AND (TelephonNumber=@p1 OR MobilNumber=@p1) ORDER BY Code", CompanyCode.Value, PhoneNumber.Value)
        End Function

        ''' <summary>Lists the company's families with their number of members.</summary>
        Public Function ShowFamily(ByVal StatusCallback As GStatusCallback, ByVal Mode As ECallMode, ByVal CompanyCode As GBString, ByVal Cashier As GData.GCashier, ByVal AllowUpdate As Boolean) As Boolean
            Return ShowList(StatusCallback, Mode, {"Code", "Label", "Members"},
                "SELECT f.Code, f.Label, COUNT(c.Code) AS Members FROM Family f LEFT JOIN Client c ON c.CompanyCode=f.CompanyCode AND c.FamilyCode=f.Code " &
                "WHERE f.CompanyCode=@p0 GROUP BY f.Code, f.Label ORDER BY f.Code", CompanyCode.Value)
        End Function

        ''' <summary>Lists the company's orders.</summary>
        Public Function ShowOrderList(ByVal StatusCallback As GStatusCallback, ByVal Mode As ECallMode, ByVal CompanyCode As GBString, ByVal PhoneNumber As GBString, ByVal Cashier As GData.GCashier, ByVal AllowUpdate As Boolean, ByVal p7 As String, ByVal p8 As Boolean) As Boolean
            Return ShowList(StatusCallback, Mode, {"Code", "ClientCode", "OrderDate", "Status", "Amount"},
                "SELECT Code, ClientCode, OrderDate, Status, Amount FROM Orders WHERE CompanyCode=@p0 ORDER BY Code", CompanyCode.Value)
        End Function

        ''' <summary>Lists the company's payment orders.</summary>
        Public Function ShowPayOrderList(ByVal StatusCallback As GStatusCallback, ByVal Mode As ECallMode, ByVal CompanyCode As GBString, ByVal PhoneNumber As GBString, ByVal Cashier As GData.GCashier, ByVal AllowUpdate As Boolean) As Boolean
            Return ShowList(StatusCallback, Mode, {"Code", "OrderCode", "DueDate", "PaymentTypeCode", "Amount"},
                "SELECT Code, OrderCode, DueDate, PaymentTypeCode, Amount FROM PaymentOrder WHERE CompanyCode=@p0 ORDER BY Code", CompanyCode.Value)
        End Function

        ''' <summary>Lists the company's limitation values of one criterion.</summary>
        Public Function ShowLimitList(ByVal CompanyCode As GBString, ByVal AllowUpdate As Boolean, ByVal CriteriaType As ERefCriteriaType) As Boolean
            ' The limitation captions follow the ten modes: 10 + the criterion.
            Return ShowList(Nothing, 10 + CInt(CriteriaType), {"Code", "Label"},
                "SELECT Code, Label FROM LimitValue WHERE CompanyCode=@p0 AND CriteriaType=@p1 ORDER BY Code", CompanyCode.Value, CInt(CriteriaType))
        End Function

        ''' <summary>Opens the editor of a web-service login. OK with a user saves it and leaves
        ''' Login.User filled; otherwise nothing is saved and Login.User is left empty.</summary>
        Public Sub ShowWebLogin(ByVal Login As GWebLogin)
            Using frm As New frmGWebLogin(Login)
                If frm.ShowDialog() = DialogResult.OK Then
                    Login.User.Value = frm.txtUser.Text.Trim()
                    Login.Password.Value = frm.txtPassword.Text
                    Login.CashDeskCode.Value = frm.txtCashDesk.Text.Trim()
                    If Login.User.Value <> "" Then
                        If Login.Save() Then Exit Sub
                        MsgBox(GError.Current.Message.Message, MsgBoxStyle.Exclamation, frm.Text)
                    End If
                End If
            End Using
            Login.User.Value = ""
        End Sub

        ''' <summary>Shows the rows of the query in a list window titled by the caption numbered
        ''' captionNumber, and hands the callback the number of rows.</summary>
        Private Function ShowList(ByVal callback As GStatusCallback, ByVal captionNumber As Integer, ByVal columns() As String, ByVal sql As String, ByVal ParamArray params() As Object) As Boolean
            Dim rs As GMDBResultSet = Nothing
            If Not GGC.MDB.Query(sql, rs, params) Then Return False
            Dim frm As New frmGList(GGC.Messages.FindMessage(GGCLib.MessageGroup, captionNumber), columns, rs)
            Dim status As String = frm.grdList.Rows.Count & " " & GGC.Messages.FindMessage(GGCLib.MessageGroup, 26)
            frm.stbStatus.Items.Add(status)
            frm.Show()
            If callback IsNot Nothing Then callback(status)
            Return True
        End Function
    End Class
End Namespace
