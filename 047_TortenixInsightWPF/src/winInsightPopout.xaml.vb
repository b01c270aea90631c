Imports Tortenix.ViewModels

Partial Public Class winInsightPopout

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The view model can close this window by invoking CloseAction.
    ''' </summary>
    Sub Display(ViewModel As InsightViewModel)
        ' Display the popout
        ViewModel.CloseAction = New Action(AddressOf Me.Close)
        Dim view As New InsightView

        WindowContent.Content = view
        Me.DataContext = ViewModel

        ' The windowstate must be set to minimized between display invocations
        WindowState = Windows.WindowState.Minimized

        ' Shown minimized; the ContentRendered handler below then restores it to Normal once the
        ' content has drawn.
        Me.Show()
    End Sub

    Private Sub DisplayWindow_ContentRendered(sender As System.Object, e As System.EventArgs) Handles Me.ContentRendered
        ' Temporary workaround for bug that didn't resize the insight viewmaximized upon opening
        Me.WindowState = Windows.WindowState.Normal
    End Sub

    Sub Print()

    End Sub
End Class
