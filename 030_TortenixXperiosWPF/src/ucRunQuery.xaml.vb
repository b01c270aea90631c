Imports System.Windows
Imports System.Windows.Controls
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.DataPresenter.Events
Imports Infragistics.Windows.Editors

''' <summary>
''' Code-behind for the saved-query screen; hands the view model a way to read the rows left
''' after the grid's own filtering.
''' </summary>
Public Class ucRunQuery
    Inherits UserControlBaseView

    ' Detect change in datacontext to make IExport object Action to GetFilteredData
    Private GetFilteredDataAction As Action(Of List(Of Object))
    ' The detect change
    Private Sub ucRunQuery_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        ' Check Datacontext and cast it to IExcelViewModel
        If Me.DataContext IsNot Nothing AndAlso GetType(Tortenix.Core.ViewModels.IExcelViewModel).IsAssignableFrom(Me.DataContext.GetType) Then
            ' Define action and pass along to the viewmodel
            CType(Me.DataContext, Tortenix.Core.ViewModels.IExcelViewModel).GetFilteredDataAction = Function()
                                                                                                          ' Runs each time the view model calls it, so it
                                                                                                          ' reflects the filters set at that moment. Records
                                                                                                          ' hidden by a filter are left out. If the
                                                                                                          ' DataContext is not an IExcelViewModel, nothing is
                                                                                                          ' assigned.
                                                                                                          Return dgExtractData.RecordManager.GetFilteredInDataRecords.Select(Function(x) x.DataItem.Row).ToList
                                                                                                      End Function

        End If
    End Sub


End Class
