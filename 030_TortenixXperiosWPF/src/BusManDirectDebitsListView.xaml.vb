' Gives the view model a delegate that returns the data items of the grid's filtered-in records.
Imports System.Windows.Controls
Imports System.Windows
Imports Infragistics.Windows.DataPresenter
Public Class BusManDirectDebitsListView
    Inherits UserControlBaseView

    Private Sub dgData_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles dgData.DataContextChanged
        If Me.DataContext IsNot Nothing Then
            ' The lambda runs on each call, so it follows whatever filter the grid has at that
            ' moment.
            CType(dgData.DataContext, Tortenix.Core.ViewModels.IExcelViewModel).GetFilteredDataAction = _
                Function() dgData.RecordManager.GetFilteredInDataRecords().Select(Function(x) x.DataItem).ToList
        End If
    End Sub
End Class
