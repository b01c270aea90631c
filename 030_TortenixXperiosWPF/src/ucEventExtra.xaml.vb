Imports System.Windows
Imports System.Windows.Controls

Public Class ucEventExtra
    Inherits UserControlBaseView
    ''' <summary>
    ''' Wired to both Loaded and SelectionChanged, so this runs again on every selection change.
    ''' </summary>
    Private Sub lbEventExtra_Loaded(sender As Object, e As RoutedEventArgs)
        ' Clearing first stops the same three sort keys piling up on each run.
        With CType(sender, ListBox)
            'Make sure the SortDescriptions is empty
            .Items.SortDescriptions.Clear()
            ' These names must match properties on the list items.
            Const sProperty As String = "SelectionGroup"
            ' The order of keys matters: items group by SelectionGroup, then by Position, with the
            ' description breaking ties.
            .Items.SortDescriptions.Add(New ComponentModel.SortDescription(sProperty, ComponentModel.ListSortDirection.Ascending))
            .Items.SortDescriptions.Add(New ComponentModel.SortDescription("Position", ComponentModel.ListSortDirection.Ascending))
            .Items.SortDescriptions.Add(New ComponentModel.SortDescription("EventExtraDsc", ComponentModel.ListSortDirection.Ascending))
        End With
    End Sub
End Class
