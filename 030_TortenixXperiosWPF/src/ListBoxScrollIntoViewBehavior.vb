' Keeps a ListBox's selected item scrolled into view. After each selection change it queues work
' on the UI dispatcher at ContextIdle priority, so layout updates first, then scrolls to whatever
' is still selected.
Imports System.Windows.Controls

Public Class ListBoxScrollIntoViewBehavior
    Inherits Microsoft.Xaml.Behaviors.Behavior(Of ListBox)

    Protected Overrides Sub OnAttached()
        MyBase.OnAttached()
        AddHandler AssociatedObject.SelectionChanged, New SelectionChangedEventHandler(AddressOf AssociatedObject_SelectionChanged)
    End Sub

    Protected Overrides Sub OnDetaching()
        RemoveHandler AssociatedObject.SelectionChanged, New SelectionChangedEventHandler(AddressOf AssociatedObject_SelectionChanged)
        MyBase.OnDetaching()
    End Sub

    ''' <summary>
    ''' Shared, so it works from the sender rather than AssociatedObject.
    ''' </summary>
    Private Shared Sub AssociatedObject_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim ListBox = TryCast(sender, ListBox)
        If ListBox?.SelectedItem IsNot Nothing Then
            Dim Updater = Sub()
                              ListBox.UpdateLayout()
                              ' Checked again because the selection may be cleared before the
                              ' queued work runs.
                              If ListBox.SelectedItem IsNot Nothing Then
                                  ListBox.ScrollIntoView(ListBox.SelectedItem)
                              End If
                          End Sub
            ' Task.Run posts from a pool thread; BeginInvoke still executes Updater on the UI
            ' thread.
            Task.Run(Async Function()
                         Await ListBox.Dispatcher.BeginInvoke(Updater, System.Windows.Threading.DispatcherPriority.ContextIdle)
                     End Function)
        End If
    End Sub
End Class
