Option Strict Off
Option Explicit On

Namespace GXMask

    ''' <summary>Text box with an optional input mask: "#" takes a digit, "A" a letter or digit, any other
    ''' mask character is a literal put in as the user types (e.g. "##/##/####" for a date).</summary>
    Public Class GMask
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Private mMask As String = ""
        Private mMaxLength As Short

        ''' <summary>The text changed, by the user or by code.</summary>
        Public Event Change As EventHandler

#Region "Designer settings that are accepted and not used"
        Public Property FontSize As Short
        Public Property FontBold As Boolean
        Public Property PromptInclude As Boolean
#End Region

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Mask As String
            Get
                Return mMask
            End Get
            Set(ByVal value As String)
                mMask = If(value, "")
                SetLength()
            End Set
        End Property

        ''' <summary>The most characters that can be typed; 0 = no limit other than the mask.</summary>
        Public Shadows Property MaxLength As Short
            Get
                Return mMaxLength
            End Get
            Set(ByVal value As Short)
                mMaxLength = value
                SetLength()
            End Set
        End Property

        Private Sub SetLength()
            MyBase.MaxLength = If(mMaxLength > 0, mMaxLength, If(mMask <> "", mMask.Length, 32767))
        End Sub

        ''' <summary>The echo character as text ("" or Nothing for none).</summary>
        Public Shadows Property PasswordChar As String
            Get
                Return If(MyBase.PasswordChar = ChrW(0), "", CStr(MyBase.PasswordChar))
            End Get
            Set(ByVal value As String)
                MyBase.PasswordChar = If(String.IsNullOrEmpty(value), ChrW(0), value(0))
            End Set
        End Property

        ''' <summary>False forces upper case.</summary>
        Public Property UpperLower As Boolean
            Get
                Return CharacterCasing <> CharacterCasing.Upper
            End Get
            Set(ByVal value As Boolean)
                CharacterCasing = If(value, CharacterCasing.Normal, CharacterCasing.Upper)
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

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent Change(Me, e)
        End Sub

        ''' <summary>Puts in the mask literals that come next, then accepts the key only if it fits its
        ''' place in the mask.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If mMask <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not [ReadOnly] Then
                Dim pos As Integer = SelectionStart
                While pos < mMask.Length AndAlso mMask(pos) <> "#"c AndAlso mMask(pos) <> "A"c AndAlso mMask(pos) <> e.KeyChar
                    SelectedText = mMask(pos)
                    pos += 1
                End While
                e.Handled = Not (pos < mMask.Length AndAlso (mMask(pos) = e.KeyChar OrElse
                    (mMask(pos) = "#"c AndAlso Char.IsDigit(e.KeyChar)) OrElse
                    (mMask(pos) = "A"c AndAlso Char.IsLetterOrDigit(e.KeyChar))))
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace
