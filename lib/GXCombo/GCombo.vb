Option Strict Off
Option Explicit On
Imports GBasic
Imports GXEList

Namespace GXCombo

    ''' <summary>Drop-down list filled by a query through its own connection: BoundColumn gives each
    ''' row's code (BoundText), ListField its text (defText). The list is (re)loaded whenever DSN, SQL,
    ''' BoundColumn or ListField is set and all four are given; an empty entry first means no choice.</summary>
    Public Class GCombo
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mDB As New GMDB
        Private mDSN As String = ""
        Private mSQL As String = ""
        Private mBoundColumn As String = ""
        Private mListField As String = ""
        Private mLoading As Boolean

        ''' <summary>The selection changed, by the user or by code.</summary>
        Public Event Change As EventHandler

#Region "Designer settings that are accepted and not used"
        Public Property FontSize As Short
        Public Property Mask As String
        Public Property Tabul As Boolean
        Public Property TextProportion As Double
        Public Property UpperLower As Boolean
        Public Property VisibleText As Boolean
#End Region

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property DSN As String
            Get
                Return mDSN
            End Get
            Set(ByVal value As String)
                mDSN = value
                LoadList()
            End Set
        End Property

        Public Property SQL As String
            Get
                Return mSQL
            End Get
            Set(ByVal value As String)
                mSQL = value
                LoadList()
            End Set
        End Property

        Public Property BoundColumn As String
            Get
                Return mBoundColumn
            End Get
            Set(ByVal value As String)
                mBoundColumn = value
                LoadList()
            End Set
        End Property

        Public Property ListField As String
            Get
                Return mListField
            End Get
            Set(ByVal value As String)
                mListField = value
                LoadList()
            End Set
        End Property

        ''' <summary>The bound value of the selection ("" for none); setting it selects the matching row.</summary>
        Public Property BoundText As String
            Get
                Return CodeOf(SelectedItem)
            End Get
            Set(ByVal value As String)
                SelectedIndex = IndexOfCode(Items, value)
            End Set
        End Property

        ''' <summary>The code of the selection, as BoundText.</summary>
        Public Shadows ReadOnly Property Text As String
            Get
                Return BoundText
            End Get
        End Property

        ''' <summary>The shown (ListField) text of the selection.</summary>
        Public ReadOnly Property defText As String
            Get
                Return If(SelectedItem Is Nothing, "", CType(SelectedItem, GItem).Label)
            End Get
        End Property

        Public Property GEnabled As Boolean
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Public Sub GConnectClose()
            mDB.Disconnect()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not mLoading Then RaiseEvent Change(Me, e)
        End Sub

        ''' <summary>Refills the list from the query, keeping the selected code, without raising Change.
        ''' On a failure the list is left as it was (the error is in GError.Current).</summary>
        Private Sub LoadList()
            Dim rs As GMDBResultSet = Nothing
            If mDSN = "" OrElse mSQL = "" OrElse mBoundColumn = "" OrElse mListField = "" Then Return
            If Not (mDB.IsConnected AndAlso mDB.DSN = mDSN) AndAlso Not mDB.Connect(mDSN) Then Return
            If Not mDB.Query(mSQL, rs) Then Return
            Dim rows As New List(Of GItem) From {New GItem}
            While Not rs.EOF
                rows.Add(New GItem With {.Code = Convert.ToString(rs(mBoundColumn).Value), .Label = Convert.ToString(rs(mListField).Value)})
                rs.MoveNext()
            End While
            rs.Close()
            mLoading = True
            SelectedIndex = Refill(Items, SelectedItem, rows)
            mLoading = False
        End Sub
    End Class
End Namespace
