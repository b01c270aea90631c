Partial Public Class DesignSurface

    Public Sub OnContextMenuOpened(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)


    End Sub

    Public Sub OnMenuItemClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

    Public Sub ReportCanvas_PreviewMouseRightButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub

    ''' <summary>
    ''' Pins the surface to the top-left of its host. Canvas.Left and Canvas.Top only take effect
    ''' when the parent is a Canvas.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

        System.Windows.Controls.Canvas.SetLeft(Me, 0)
        System.Windows.Controls.Canvas.SetTop(Me, 0)

    End Sub

End Class
