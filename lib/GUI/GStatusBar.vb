Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Writes texts into the panes of a status bar; panes are numbered from 1.</summary>
    Public Class GStatusBar
        Public Enum PaneEnum
            EPState = 1
        End Enum

        Private ReadOnly mBar As StatusBar

        ''' <summary>Gives a bar without panels one message pane.</summary>
        Public Sub New(ByVal bar As StatusBar)
            mBar = bar
            If mBar.Panels.Count = 0 Then mBar.Panels.Add(New StatusBarPanel With {.AutoSize = StatusBarPanelAutoSize.Spring})
            mBar.ShowPanels = True
        End Sub

        ''' <summary>Writes the text into the pane; no text clears it.</summary>
        Public Sub State(ByVal pane As Integer, Optional ByVal text As String = "")
            If pane < 1 OrElse pane > mBar.Panels.Count Then Exit Sub
            mBar.Panels(pane - 1).Text = text
            mBar.Refresh()
        End Sub
    End Class
End Namespace
