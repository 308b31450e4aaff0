Option Strict Off
Option Explicit On
Imports GBasic

Namespace GData

    ''' <summary>Members that the forms reach bare through Imports GData.</summary>
    Public Module GGData

        ''' <summary>The data library's shared object (GDGlobal.GD).</summary>
        Public ReadOnly Property GD As GDLib
            Get
                Return GDGlobal.GD
            End Get
        End Property

        ''' <summary>The layout of the new cash desk: [Parameters] NewCashDesk=1 in LocalINI\G7.ini.</summary>
        Public ReadOnly Property IsNewCashDesk As Boolean
            Get
                Return GBGlobal.GB.G7Setting("Parameters", "NewCashDesk") = "1"
            End Get
        End Property

        ''' <summary>Runs sql on GD's connection and makes one item per row: Code, Suffix and Label
        ''' from the columns named. flag is always True (meaning unknown); otherSuppliers tells that
        ''' codes may come from several companies, which the Suffix (company code) already tells apart.</summary>
        Public Function MakeItemList(ByVal flag As Boolean, ByVal otherSuppliers As Boolean, ByVal sql As String, ByVal codeField As String, ByVal suffixField As String, ByVal labelField As String) As GItemList
            Dim list As New GItemList
            Dim rs As GMDBResultSet = Nothing
            If Not GDGlobal.GD.MDB.Query(sql, rs) Then Return list
            While Not rs.EOF
                list.Add(New GItem With {.Code = ColumnText(rs, codeField), .Suffix = ColumnText(rs, suffixField), .Label = ColumnText(rs, labelField)})
                rs.MoveNext()
            End While
            Return list
        End Function

        Private Function ColumnText(ByVal rs As GMDBResultSet, ByVal name As String) As String
            Dim text As New GBString
            text.SQLToVB(rs(name))
            Return text.Value
        End Function
    End Module

    ''' <summary>Domain numbers of the grouping lists in the client lists file (LocalINI\GGCLient.tsv).</summary>
    Public Module GTableEnum
        Public Enum EGTable
            EGTGrp4 = 4
        End Enum

        Public Enum EDomain
            EDGeskiReportGroup = 1
        End Enum
    End Module
End Namespace
