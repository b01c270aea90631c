' Form item view deriving from UserControlBaseView that subscribes to its own Loaded event.
Partial Public Class ucTortenixFormItemView
    Inherits UserControlBaseView

    ''' <summary>
    ''' The Handles clause ties this to the control's own Loaded event, raised once it joins a
    ''' loaded element tree.
    ''' </summary>
    Private Sub TortenixFormItemView_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

    End Sub
End Class
