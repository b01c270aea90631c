' On a mouse event, finds the check editor that holds the clicked element and, once the dispatcher
' is idle, ends its edit mode with both flags True.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Infragistics.Windows
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.Editors
Imports Microsoft.Xaml.Behaviors

Public Class GridRowSelectCheckEditor
    Inherits TargetedTriggerAction(Of XamDataGrid)

    Protected Overrides Sub Invoke(parameter As Object)
        Dim e = TryCast(parameter, MouseButtonEventArgs)
        Dim xce = TryCast(Utilities.GetAncestorFromType(TryCast(e.OriginalSource, DependencyObject), GetType(XamCheckEditor), True), XamCheckEditor)
        If xce IsNot Nothing Then
            ' Queued rather than called directly, so it runs only after the current input handling
            ' finishes.
            Dispatcher.BeginInvoke(Sub() xce.EndEditMode(True, True), DispatcherPriority.ApplicationIdle)
        End If
    End Sub
End Class
