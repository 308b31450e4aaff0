Option Strict Off
Option Explicit On

Namespace GBasic

    Public Class GBGlobal
        Private Shared ReadOnly mGB As New GBLib

        Public Shared ReadOnly Property GB As GBLib
            Get
                Return mGB
            End Get
        End Property
    End Class

    Public Class GSQLConverter
        ''' <summary>Quotes a reserved column name for PostgreSQL.</summary>
        Public Function GReserveWord(ByVal baseType As Object, ByVal word As String) As String
            Return """" & word & """"
        End Function
    End Class

    ''' <summary>The basic library's shared object: paths, error, SQL helpers.</summary>
    Public Class GBLib
        Private mLastRef As Double
        Public ReadOnly Property SQLConverter As New GSQLConverter
        Public ReadOnly Property Dongle As New GDongle
        Public Property Language As String = "EN"

        Public ReadOnly Property GLocalPath As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        Public ReadOnly Property G7Path As String
            Get
                Return GLocalPath
            End Get
        End Property

        Public ReadOnly Property GHelpPath As String
            Get
                Return GLocalPath
            End Get
        End Property

        Public ReadOnly Property [Error] As GError
            Get
                Return GError.Current
            End Get
        End Property

        ''' <summary>A new unique key on each read, from the clock in milliseconds.</summary>
        Public ReadOnly Property InternalRef As Double
            Get
                SyncLock Me
                    mLastRef = Math.Max(mLastRef + 1, Math.Floor((Date.UtcNow - New Date(2000, 1, 1)).TotalMilliseconds))
                    Return mLastRef
                End SyncLock
            End Get
        End Property

        ''' <summary>A setting of LocalINI\G7.ini, the file that all the libraries share ("" when missing).</summary>
        Public Function G7Setting(ByVal section As String, ByVal key As String) As String
            Dim ini As New GConfig
            Dim value As String = ""
            ini.Init(GLocalPath & "\LocalINI\G7.ini")
            ini.ReadString(section, key, "", value, False)
            Return value
        End Function

        ''' <summary>A text of the libraries' messages (catalogue group 101), with {0}, {1} ... filled.</summary>
        Public Function Text(ByVal number As Integer, ByVal ParamArray args() As Object) As String
            Return String.Format(GMMessage.Open(LocalFile(G7Setting("Database", "Message"))).FindMessage(101, number), args)
        End Function

        ''' <summary>A file named by a setting, relative to the program's folder.</summary>
        Public Function LocalFile(ByVal relativePath As String) As String
            Return GConfig.LocalPath(GLocalPath & "\" & relativePath)
        End Function

        ''' <summary>Pads the text to the width; the result always ends in a space.</summary>
        Public Function Tabul(ByVal text As String, ByVal width As Integer) As String
            Return text.PadRight(Math.Max(width, Len(text) + 1))
        End Function
    End Class
End Namespace
