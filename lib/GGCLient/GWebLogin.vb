Option Strict Off
Option Explicit On
Imports GBasic

Namespace GGCLient

    ''' <summary>A web-service login: one row of table WebLogin.</summary>
    Public Class GWebLogin
        ''' <summary>
        ''' Fill reads the columns by name, so these entries must match the property names, not the
        ''' order of the SELECT list.
        ''' </summary>
        Private Shared ReadOnly Cols() As String = {"CompanyCode", "User", "Password", "CashDeskCode"}
        Private Const Key As String = " WHERE CompanyCode=@p0 AND ""User""=@p1"

        Public Property CompanyCode As New GBString
        Public Property User As New GBString
        Public Property Password As New GBString
        Public Property CashDeskCode As New GBString
        ''' <summary>True once the row was loaded or saved.</summary>
        Friend ReadOnly Property Exists As Boolean

        Public Function Load(ByVal CompanyCode As String, ByVal User As String) As Boolean
            Dim rs As GMDBResultSet = Nothing
            ' Reset first, so a failed or empty load makes a later Save insert rather than update.
            _Exists = False
            If Not GGCGlobal.GGC.MDB.Query("SELECT CompanyCode, ""User"", Password, CashDeskCode FROM WebLogin" & Key, rs, CompanyCode, User) Then Return False
            If rs.EOF Then
                ' With no row, message 30 of group 210 is recorded at fatal level, with the
                ' company and user as detail.
                GError.Current.Init(GGCGlobal.GGC.Messages, GGCLib.MessageGroup, 30, GBasic.GDeclaration.EErrorLevel.FatalError, "GWebLogin", "Load", CompanyCode & " " & User)
                Return False
            End If
            GRecord.Fill(Me, Cols, rs)
            _Exists = True
            Return True
        End Function

        ''' <summary>
        ''' Deletes by the current property values, not by the values given to Load. Exists is left
        ''' as it was.
        ''' </summary>
        Public Function Delete(ByVal GCommit As Boolean) As Boolean
            Return GGCGlobal.GGC.Run(GCommit, "DELETE FROM WebLogin" & Key, CompanyCode.Value, User.Value)
        End Function

        ''' <summary>Inserts a new login or updates the password and cash desk of a loaded one.</summary>
        Friend Function Save() As Boolean
            ' A loaded row is updated by its key. Exists stays True even if the update fails.
            If Exists Then
                Return GGCGlobal.GGC.Run(False, "UPDATE WebLogin SET Password=@p2, CashDeskCode=@p3" & Key, CompanyCode.Value, User.Value, Password.Value, CashDeskCode.Value)
            End If
            ' The insert result becomes Exists, so a second Save after a successful insert updates
            ' instead.
            _Exists = GGCGlobal.GGC.Run(False, "INSERT INTO WebLogin (CompanyCode, ""User"", Password, CashDeskCode) VALUES (@p0, @p1, @p2, @p3)", CompanyCode.Value, User.Value, Password.Value, CashDeskCode.Value)
            Return _Exists
        End Function
    End Class
End Namespace
