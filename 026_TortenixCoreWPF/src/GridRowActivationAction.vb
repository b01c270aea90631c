Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Infragistics.Windows
Imports Infragistics.Windows.DataPresenter
Imports Microsoft.Xaml.Behaviors

''' <summary>
''' When the row is clicked, forces it to be the active record and sets the grid's selected data item
''' </summary>
Public Class GridRowActivationAction
    Inherits TargetedTriggerAction(Of XamDataGrid)

    Protected Overrides Sub Invoke(parameter As Object)
        Dim e = TryCast(parameter, MouseButtonEventArgs)
        ' Walks up from the clicked element to its row presenter. Clicks outside a data row do
        ' nothing.
        Dim drp As DataRecordPresenter = TryCast(Utilities.GetAncestorFromType(TryCast(e.OriginalSource, DependencyObject), GetType(DataRecordPresenter), True), DataRecordPresenter)
        If drp IsNot Nothing Then
            ' Runs at application idle, after the grid's own handling of the click, so the active
            ' record and the selected item are set last.
            Dispatcher.BeginInvoke(
            Sub()
                drp.DataPresenter.ActiveRecord = drp.Record
                drp.DataPresenter.SelectedDataItem = drp.Record.DataItem
            End Sub,
            DispatcherPriority.ApplicationIdle)

        End If
    End Sub
End Class
