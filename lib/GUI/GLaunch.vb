Option Strict Off
Option Explicit On

Namespace GUI

    ''' <summary>Runs an action once, after the current event has finished.</summary>
    Public Class GLaunch
        ' Keeps each launcher alive until it has fired.
        Private Shared ReadOnly Pending As New List(Of GLaunch)
        Private ReadOnly mAction As MethodInvoker
        Private ReadOnly mTimer As New System.Windows.Forms.Timer With {.Interval = 1}

        Public Sub New(ByVal action As MethodInvoker)
            mAction = action
            AddHandler mTimer.Tick, AddressOf Fire
            Pending.Add(Me)
            mTimer.Start()
        End Sub

        Private Sub Fire(ByVal sender As Object, ByVal e As EventArgs)
            mTimer.Dispose()
            Pending.Remove(Me)
            mAction()
        End Sub
    End Class
End Namespace
