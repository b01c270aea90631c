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
        Stop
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
