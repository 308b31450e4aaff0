Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Holds the GUI library's shared service object.</summary>
    Public Class GUIGlobal
        Public Shared ReadOnly Property GU As New GULib
    End Class

    ''' <summary>The message catalogue named in LocalINI\G7.ini, shared by the GUI libraries.</summary>
    Friend NotInheritable Class GCatalogue
        ' Message groups of the GUI libraries.
        Public Const GlobalMessages As Integer = 200
        Public Const CriterionNames As Integer = 201
        Public Const MessageBoxTexts As Integer = 202
        Public Const ApplicationTitles As Integer = 203
        Public Const EqualityNames As Integer = 204
        Public Const Captions As Integer = 205

        ' Numbers in the Captions group.
        Public Const CaptionCriterion As Integer = 1
        Public Const CaptionCriterionLabel As Integer = 2
        Public Const CaptionEquality As Integer = 3
        Public Const CaptionValue As Integer = 4
        Public Const CaptionName As Integer = 5
        Public Const CaptionPeriod As Integer = 6
        Public Const CaptionAbout As Integer = 7
        Public Const CaptionVersion As Integer = 8
        Public Const CaptionError As Integer = 9
        Public Const CaptionPictures As Integer = 10

        Private Shared mMessages As GBasic.GMMessage

        Public Shared Function Load() As Boolean
            Dim gb = GBasic.GBGlobal.GB
            mMessages = New GBasic.GMMessage
            Return mMessages.Init(gb.LocalFile(gb.G7Setting("Database", "Message")))
        End Function

        Public Shared Function Text(ByVal group As Integer, ByVal number As Integer) As String
            If mMessages Is Nothing Then Load()
            Return mMessages.FindMessage(group, number)
        End Function
    End Class

    ''' <summary>Shared captions of the GUI library, from the message catalogue.</summary>
    Public Class GTranslator
        Public Function GetGlobalMessage(ByVal id As GDeclaration.EGGUIDglobalMessages) As String
            Return GCatalogue.Text(GCatalogue.GlobalMessages, id)
        End Function

        ''' <summary>The caption without its accelerator "&amp;" and trailing colon.</summary>
        Public Function GetCleanMessage(ByVal text As String) As String
            Return Replace(If(text, ""), "&", "").Trim().TrimEnd(":"c).Trim()
        End Function
    End Class

    ''' <summary>The GUI service object (GUIGlobal.GU).</summary>
    Public Class GULib
        Private ReadOnly mApp As New GPLApplication.GGPLApplication
        Private mSplash As Form

        Public ReadOnly Property Translator As New GTranslator

        ''' <summary>Loads the message catalogue.</summary>
        Public Function Init() As Boolean
            Return GCatalogue.Load()
        End Function

        ''' <summary>A small borderless window with the application title, until UnloadSplash.</summary>
        Public Sub ShowSplash(ByVal app As GPLApplication.ApplicationEnum)
            UnloadSplash()
            mSplash = New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.CenterScreen,
                                     .Size = New Size(360, 120), .ShowInTaskbar = False, .TopMost = True, .BackColor = Color.White}
            mSplash.Controls.Add(New Label With {.Text = mApp.GetApplicationTitle(app), .Dock = DockStyle.Fill,
                                 .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(mSplash.Font.FontFamily, 14)})
            mSplash.Show()
            mSplash.Refresh()
        End Sub

        Public Sub UnloadSplash()
            If mSplash Is Nothing Then Exit Sub
            mSplash.Close()
            mSplash.Dispose()
            mSplash = Nothing
        End Sub

        ''' <summary>The application title and the program's version.</summary>
        Public Sub ShowAbout(ByVal app As GPLApplication.ApplicationEnum)
            Dim program = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
            Dim title As String = mApp.GetApplicationTitle(app)
            MsgBox(title & vbCrLf & GCatalogue.Text(GCatalogue.Captions, GCatalogue.CaptionVersion) & " " & program.GetName().Version.ToString(),
                   MsgBoxStyle.Information, GCatalogue.Text(GCatalogue.Captions, GCatalogue.CaptionAbout) & " " & title)
        End Sub

        ''' <summary>Returns valid; the label turns red when invalid.</summary>
        Public Function IsFieldValid(ByVal valid As Boolean, ByVal lbl As Label) As Boolean
            lbl.ForeColor = If(valid, SystemColors.ControlText, Color.Red)
            Return valid
        End Function

        ''' <summary>True when both texts are dates; each label is marked.</summary>
        Public Function IsPeriodFieldValid(ByVal startText As String, ByVal endText As String, ByVal lblStart As Label, ByVal lblEnd As Label) As Boolean
            Return IsFieldValid(IsDate(startText), lblStart) And IsFieldValid(IsDate(endText), lblEnd)
        End Function
    End Class
End Namespace
