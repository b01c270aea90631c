' On a mouse event, finds the text editor that holds the clicked element and, once the dispatcher
' is idle, puts that editor into edit mode.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Infragistics.Windows
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.Editors
Imports Microsoft.Xaml.Behaviors

Public Class GridRowEnableTextEditorMode
    Inherits TargetedTriggerAction(Of XamDataGrid)

    Protected Overrides Sub Invoke(parameter As Object)
        Dim e = TryCast(parameter, MouseButtonEventArgs)
        Dim xte = TryCast(Utilities.GetAncestorFromType(TryCast(e.OriginalSource, DependencyObject), GetType(XamTextEditor), True), XamTextEditor)
        If xte IsNot Nothing Then
            ' Queued at ApplicationIdle rather than called directly, so it runs only after the
            ' current mouse handling has returned.
            Dispatcher.BeginInvoke(Sub() xte.StartEditMode(), DispatcherPriority.ApplicationIdle)
        End If
    End Sub
End Class
