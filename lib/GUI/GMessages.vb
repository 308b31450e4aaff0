Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Yes/No question boxes whose text comes from the message catalogue.</summary>
    Public Class GMessageBox
        Public Shared Function Display(Optional ByVal kind As GDeclaration.ETypeMessageBox = GDeclaration.ETypeMessageBox.EDelete) As MsgBoxResult
            Return MsgBox(GCatalogue.Text(GCatalogue.MessageBoxTexts, kind), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Application.ProductName)
        End Function
    End Class

    ''' <summary>Shows errors to the user.</summary>
    Public Class GErrorMessage
        ''' <summary>Shows the recorded error's text, with its class, method and detail. The other
        ''' arguments change nothing: no caller shows what they mean.</summary>
        Public Shared Sub Display(ByVal err As GBasic.GError, Optional ByVal flag As Boolean = True, Optional ByVal s1 As String = "", Optional ByVal s2 As String = "", Optional ByVal extra As Object = Nothing)
            Dim details = {err.Class, err.Method, err.Info}.Where(Function(p) Trim(p) <> "")
            DisplaySingleMessage(err.Message.Message & If(details.Any(), vbCrLf & vbCrLf & String.Join(" - ", details), ""))
        End Sub

        Public Shared Sub DisplaySingleMessage(ByVal msg As String)
            MsgBox(msg, MsgBoxStyle.Critical, GCatalogue.Text(GCatalogue.Captions, GCatalogue.CaptionError))
        End Sub
    End Class
End Namespace
