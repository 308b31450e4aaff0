Option Strict Off
Option Explicit On
Imports GBasic

Namespace GData

    ''' <summary>A company, filled by GD.FindCompany.</summary>
    Partial Public Class GCompany
        Public ReadOnly Property Code As New GBString
        Public ReadOnly Property Name As New GBString
        Public ReadOnly Property WithDongle As New GBBoolean

        ''' <summary>No company supplies configuration lists to another here: each company supplies
        ''' its own, so there is nothing to collect.</summary>
        Public Sub BuildCollection()
        End Sub

        ''' <summary>The comparison to append after "CompanyCode": the companies that supply the
        ''' configuration lists, which is the company itself. flag is always True.</summary>
        Public Function ConfigCodeToSQLEgal(ByVal flag As Boolean) As String
            Return Code.VBtoSQLEgal()
        End Function

        ''' <summary>False: no other company supplies configuration lists (see BuildCollection).</summary>
        Public ReadOnly Property IsOtherConfigSuppliers As Boolean
            Get
                Return False
            End Get
        End Property

    End Class

    ''' <summary>The cash desk that the sign-in dialog hands GD.Connect; nothing reads it.</summary>
    Public Class GCashDesk
    End Class

    ''' <summary>The signed-in cashier, filled by GD.Connect.</summary>
    Public Class GCashier
        Friend mIsAdmin As Boolean
        Friend ReadOnly mRights As New HashSet(Of String)

        Public ReadOnly Property Code As New GBString
        Public ReadOnly Property Name As New GBString
        Public ReadOnly Property Surname As New GBString
        Public ReadOnly Property CompanyCode As New GBString

        Public ReadOnly Property IsAdmin As Boolean
            Get
                Return mIsAdmin
            End Get
        End Property

        ''' <summary>True for an admin or when the cashier holds the right; otherwise records why.</summary>
        Public Function Allow(ByVal right As String) As Boolean
            If mIsAdmin OrElse mRights.Contains(right) Then Return True
            GError.Current.Fail("GCashier", "Allow", GBGlobal.GB.Text(3, Code.Value, right), right)
            Return False
        End Function

        ''' <summary>Ends the session opened by GD.Connect.</summary>
        Public Sub Disconnect()
            Code.Value = ""
            Name.Value = ""
            Surname.Value = ""
            CompanyCode.Value = ""
            mIsAdmin = False
            mRights.Clear()
        End Sub
    End Class

    ''' <summary>An info list of a company.</summary>
    Public Class GInfoList
        Public ReadOnly Property CompanyCode As New GBString
        Public ReadOnly Property Code As New GBString
    End Class

    ''' <summary>An item of an info list.</summary>
    Public Class GInfoListItem
        Public ReadOnly Property Code As New GBString
        Public ReadOnly Property Label As New GBString
    End Class
End Namespace
