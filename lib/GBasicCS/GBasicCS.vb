Option Strict Off
Option Explicit On

Namespace GBasicCS

    ''' <summary>
    ''' Print writes the member name, "Error" or "Warning", before the text.
    ''' </summary>
    Public Enum TraceLevel
        [Error]
        Warning
    End Enum

    Public Class HandleException
        ''' <summary>Shows and logs any exception that nothing else caught.</summary>
        Public Shared Sub ActivateExceptionHandler()
            ' CatchException sends UI-thread exceptions to ThreadException instead of the default
            ' dialog; it must run before any window is created, or it throws.
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            AddHandler Application.ThreadException, Sub(s, e) Report(e.Exception)
            ' ExceptionObject need not be an Exception; TryCast then gives Nothing and Report
            ' falls back to GB.Text(10).
            AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(s, e) Report(TryCast(e.ExceptionObject, Exception))
        End Sub

        Private Shared Sub Report(ByVal ex As Exception)
            ' The log gets the full text with the stack trace, the message box only the message.
            Dim text As String = If(ex Is Nothing, GBasic.GBGlobal.GB.Text(10), ex.ToString())
            GTrace.Trace.Print(TraceLevel.Error, text)
            MessageBox.Show(If(ex Is Nothing, text, ex.Message), GBasic.GBGlobal.GB.Text(9), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    Public Class Tool
        Public Shared Function BitmapFromByteArray(ByVal bytes As Byte()) As Bitmap
            Using ms As New IO.MemoryStream(bytes), decoded As New Bitmap(ms)
                ' A Bitmap read from a stream needs that stream for as long as it lives; the copy
                ' lets both the stream and the decoded bitmap be disposed here.
                Return New Bitmap(decoded)
            End Using
        End Function
    End Class

    ''' <summary>Writes trace lines to a log file beside the program.</summary>
    Public Class GTrace
        Public Shared ReadOnly Trace As New GTrace("GTrace.log")
        Private ReadOnly mFile As String

        Public Sub New(ByVal fileName As String)
            mFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName)
        End Sub

        Public Sub Print(ByVal level As TraceLevel, ByVal text As String)
            Write(level.ToString() & ControlChars.Tab & text)
        End Sub

        ''' <summary>Writes a history line; the two flags (always True) ask for a date and a flush.</summary>
        Public Sub Log(ByVal text As String, ByVal flag1 As Boolean, ByVal flag2 As Boolean)
            ' Write already stamps each line with the time and AppendAllText closes the file on
            ' each call, so the flags change nothing.
            Write(text)
        End Sub

        Private Sub Write(ByVal text As String)
            ' Handlers may run on other threads; the lock keeps whole lines from mixing in the
            ' file.
            SyncLock Me
                IO.File.AppendAllText(mFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & ControlChars.Tab & text & Environment.NewLine)
            End SyncLock
        End Sub
    End Class
End Namespace
