Option Strict Off
Option Explicit On
Imports GXEList

Namespace GXECombo

    ''' <summary>Drop-down list of the numbered entries of a message-catalogue group (the value domain).
    ''' BoundText is the selected entry's number; EmptyAllowed offers an empty entry first.</summary>
    Public Class GECombo
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private mDatabaseName As String = ""
        Private mDomain As String = ""
        Private mLoading As Boolean

        ''' <summary>The selection changed, by the user or by code.</summary>
        Public Event Change As EventHandler

        Public Property Language As String
        Public Property FontSize As Short
        Public Property EmptyAllowed As Boolean

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>The message catalogue file holding the domain.</summary>
        Public Property DatabaseName As String
            Get
                Return mDatabaseName
            End Get
            Set(ByVal value As String)
                mDatabaseName = value
                LoadDomain()
            End Set
        End Property

        ''' <summary>The catalogue group whose entries fill the list.</summary>
        Public Property Domain As String
            Get
                Return mDomain
            End Get
            Set(ByVal value As String)
                mDomain = value
                LoadDomain()
            End Set
        End Property

        Public Property BoundText As String
            Get
                Return CodeOf(SelectedItem)
            End Get
            Set(ByVal value As String)
                SelectedIndex = IndexOfCode(Items, value)
            End Set
        End Property

        Public Property GEnabled As Boolean
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not mLoading Then RaiseEvent Change(Me, e)
        End Sub

        ''' <summary>Refills the list, keeping the selected entry, without raising Change.</summary>
        Private Sub LoadDomain()
            mLoading = True
            SelectedIndex = Refill(Items, SelectedItem, DomainItems(mDatabaseName, mDomain, EmptyAllowed))
            mLoading = False
        End Sub
    End Class
End Namespace
