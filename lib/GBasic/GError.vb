Option Strict Off
Option Explicit On

Namespace GBasic

    Public Class GErrorText
        Public Property Message As String = ""
    End Class

    ''' <summary>The last failure recorded by any library. GB.Error, GD.Error, GGC.Error and
    ''' GRC.Error all return the one shared instance.</summary>
    Public Class GError
        Public Shared ReadOnly Current As New GError

        Public Property [Class] As String = ""
        Public Property Method As String = ""
        Public Property Info As String = ""
        Public Property Level As GDeclaration.EErrorLevel
        Public Property Message As New GErrorText

        Public Sub Init(ByVal msg As GMMessage, ByVal group As Integer, ByVal number As Integer, ByVal level As GDeclaration.EErrorLevel, ByVal className As String, ByVal methodName As String, Optional ByVal info As String = "", Optional ByVal p8 As String = "", Optional ByVal p9 As Integer = 0, Optional ByVal p10 As String = "")
            Fail(className, methodName, If(msg Is Nothing, "", msg.FindMessage(group, number)), info)
            Me.Level = level
        End Sub

        ''' <summary>Records a failure whose text is already known, such as a database error.</summary>
        Public Sub Fail(ByVal className As String, ByVal methodName As String, ByVal text As String, Optional ByVal info As String = "")
            Me.Class = className
            Me.Method = methodName
            Me.Info = info
            Me.Level = GDeclaration.EErrorLevel.FatalError
            Message.Message = text
        End Sub
    End Class
End Namespace
