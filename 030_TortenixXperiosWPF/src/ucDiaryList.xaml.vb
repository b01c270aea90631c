Imports Tortenix.Xperios.ViewModels

Partial Public Class ucDiaryList
    Inherits System.Windows.Controls.UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button_Click(sender As Object, e As Windows.RoutedEventArgs)
        ' Throws unless DataContext is a DiaryViewModelCollection; a null DataContext fails at the
        ' member access.
        CType(Me.DataContext, DiaryViewModelCollection).EditDiaryInfoViewModel.RaisePropertyChanged("")

    End Sub
End Class
