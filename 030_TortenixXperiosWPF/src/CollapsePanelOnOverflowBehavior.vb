' Flags a record-card view model as overflowing when its ScrollViewer shows a horizontal
' scrollbar, and clears the flag once the scrollbar goes away. Attaching the behavior restarts a
' 500 ms DispatcherTimer, and so does each scroll change while the current user's AutoCollapse
' setting is on. The check therefore runs once, after the changes settle.
Imports System.Windows.Controls
Imports Microsoft.Xaml.Behaviors
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Threading
Imports System.Windows

Public Class CollapsePanelOnOverflowBehavior
    Inherits Behavior(Of ScrollViewer)

    Private _debounceTimer As DispatcherTimer
    Private _collapseTriggeredByOverflow As Boolean = False

    Protected Overrides Sub OnAttached()
        AddHandler AssociatedObject.ScrollChanged, AddressOf OnScrollChanged
        ' Forces a layout pass so the computed scrollbar visibility is current. This first check
        ' does not depend on AutoCollapse.
        AssociatedObject.UpdateLayout()
        CheckOverflow()
    End Sub

    Protected Overrides Sub OnDetaching()
        RemoveHandler AssociatedObject.ScrollChanged, AddressOf OnScrollChanged
        If _debounceTimer IsNot Nothing Then _debounceTimer.Stop()
    End Sub

    Private Sub OnScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        If XperiosViewModel.CurrentUserModel.AutoCollapse Then
            CheckOverflow()
        End If
    End Sub

    Private Sub CheckOverflow()
        If _debounceTimer Is Nothing Then
            _debounceTimer = New DispatcherTimer() With {
                .Interval = TimeSpan.FromMilliseconds(500)
            }
            AddHandler _debounceTimer.Tick, AddressOf OnDebounceTick
        End If

        ' Stopping and then starting restarts the countdown. A burst of scroll events yields one
        ' tick, 500 ms after the last event.
        _debounceTimer.Stop()
        _debounceTimer.Start()
    End Sub

    Private Sub OnDebounceTick(sender As Object, e As EventArgs)
        _debounceTimer.Stop()

        If Me.AssociatedObject.DataContext Is Nothing OrElse Not TypeOf Me.AssociatedObject.DataContext Is IRecordCardBaseViewModel Then Exit Sub

        Dim isOverflowing As Boolean = AssociatedObject.ComputedHorizontalScrollBarVisibility = Visibility.Visible AndAlso AssociatedObject.IsVisible
        Dim viewModel As IRecordCardBaseViewModel = CType(AssociatedObject.DataContext, IRecordCardBaseViewModel)

        ' The flag limits writes to real transitions. IsOverflowing is cleared only when this
        ' behavior was the one that set it.
        If isOverflowing AndAlso Not _collapseTriggeredByOverflow Then
            ' Set to true, collapse the viewmodel
            _collapseTriggeredByOverflow = True
            viewModel.IsOverflowing = True
        ElseIf Not isOverflowing AndAlso _collapseTriggeredByOverflow Then
            ' Set to false, expand the viewmodel
            _collapseTriggeredByOverflow = False
            viewModel.IsOverflowing = False
        End If
    End Sub
End Class
