Option Strict Off
Option Explicit On

Namespace GXEList

    ''' <summary>List box of the numbered entries of a message-catalogue group (the value domain).
    ''' BoundText is the selected entry's number.</summary>
    Public Class GEList
        Inherits ListBox
        Implements System.ComponentModel.ISupportInitialize

        Private mDatabaseName As String = ""
        Private mDomain As String = ""

        Public Property Language As String
        Public Property FontSize As Short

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

        ''' <summary>Nothing to close: the catalogue is a file read once.</summary>
        Public Sub GConnectClose()
        End Sub

        Private Sub LoadDomain()
            SelectedIndex = Refill(Items, SelectedItem, DomainItems(mDatabaseName, mDomain, False))
        End Sub
    End Class
End Namespace
