' A plain user control that makes its background transparent once it has loaded.
Imports System.Windows
Imports System.Windows.Controls

Public Class TortenixFormItemView
    Inherits UserControl


    Public Sub New()

        InitializeComponent()
    End Sub

    Private Sub TortenixFormItemView_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.Background = Brushes.Transparent
    End Sub

End Class
