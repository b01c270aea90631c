Imports Tortenix.Xperios.ViewModels

''' <summary>
''' Interaction logic for winInsightPopout.xaml
''' </summary>
Public Class winInsightPopout
#Region "SHOW WINDOW"

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Display(ViewModel As InsightViewModel)
        ' Lets the view model close this window without holding a reference to it.
        ViewModel.CloseAction = New Action(Sub() Me.Close())
        ' The view of InsightViewModel stands in 030 (InsightView), which finds its views by name.
        WindowContent.Content = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView("InsightView", ViewModel)
        Me.DataContext = ViewModel

        ' Shown minimized; ContentRendered below then restores it to Normal once the content has drawn.
        WindowState = WindowState.Minimized
        Me.Show()
    End Sub

    ''' <summary>
    ''' ContentRendered fires once after the first render, so this sets Normal state once.
    ''' </summary>
    Private Sub DisplayWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        Me.WindowState = WindowState.Normal
    End Sub

#End Region

#Region "PRINT"

    Public Sub Print()
    End Sub
#End Region


End Class
