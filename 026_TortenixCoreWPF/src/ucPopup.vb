' A popup that closes itself about one second after each opening. Its DispatcherTimer ticks on the
' UI thread.
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading

Public Class ucPopup
    Inherits Popup
    Dim DispatcherTimer As DispatcherTimer

    Private Sub ucPopup_Opened(sender As Object, e As EventArgs) Handles MyBase.Opened
        ' Stopping the previous timer keeps an earlier opening from closing a later one.
        If DispatcherTimer IsNot Nothing Then DispatcherTimer.Stop()
        DispatcherTimer = New DispatcherTimer()
        DispatcherTimer.Interval = TimeSpan.FromSeconds(1)
        AddHandler DispatcherTimer.Tick, AddressOf DispatcherTimer_Tick
        DispatcherTimer.Start()
    End Sub

    Private Sub DispatcherTimer_Tick(sender As Object, e As EventArgs)
        Me.IsOpen = False
        DispatcherTimer.Stop()
    End Sub
End Class
