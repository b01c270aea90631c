' Keeps two elements' visual states in step with the view model's FlyinPanelShow flag, and
' publishes FlyContent's rendered width as FlyoutWidth for bindings. Each DataContext change moves
' the PropertyChanged subscription to the new view model and applies its flag at once. Each later
' flag change sets FlyContent to "Shown" or "Hidden" and MainContent to "Behind" or "Infront"
' together.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.ViewModels

Public Class FlyoutContainerView
    Private _previousVM As DisplayContainerViewModel
    Public Shared ReadOnly FlyoutWidthProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(FlyoutWidth), GetType(Double), GetType(FlyoutContainerView), New PropertyMetadata(0.0))

    Public Sub New()
        InitializeComponent()
        AddHandler DataContextChanged, AddressOf FlyoutContainerView_DataContextChanged
        AddHandler FlyContent.SizeChanged, AddressOf OnFlyContentSizeChanged
        MainDimmer.Opacity = 0

    End Sub
    Public Property FlyoutWidth As Double
        Get
            Return CDbl(GetValue(FlyoutWidthProperty))
        End Get
        Set(value As Double)
            SetValue(FlyoutWidthProperty, value)
        End Set
    End Property
    Private Sub FlyoutContainerView_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
        ' Unhooking the old view model stops it from driving this view after the DataContext moves
        ' on.
        If _previousVM IsNot Nothing Then
            RemoveHandler _previousVM.PropertyChanged, AddressOf OnPanelPropertyChanged
        End If

        Dim vm As DisplayContainerViewModel = TryCast(DataContext, DisplayContainerViewModel)
        If vm IsNot Nothing Then
            AddHandler vm.PropertyChanged, AddressOf OnPanelPropertyChanged
            ' A synthetic change event applies the new view model's current flag immediately,
            ' instead of waiting for its next change.
            OnPanelPropertyChanged(vm, New PropertyChangedEventArgs(NameOf(vm.FlyinPanelShow)))
        End If

        _previousVM = vm
    End Sub
    Private Sub OnPanelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = NameOf(DisplayContainerViewModel.FlyinPanelShow) Then
            ' Invoke runs the state changes on the view's UI thread, whichever thread raised the
            ' event.
            Me.Dispatcher.Invoke(Sub()
                                     'Set the Main Panel State - the one where the Flyout is displayed
                                     Dim vm As DisplayContainerViewModel = TryCast(sender, DisplayContainerViewModel)
                                     ' With no view model the nullable flag is Nothing, which
                                     ' takes the false branch and gives "Hidden" and "Infront".
                                     Dim Flyout_state As String = If(vm?.FlyinPanelShow, "Shown", "Hidden")

                                     VisualStateManager.GoToElementState(Me.FlyContent, Flyout_state, True)

                                     'Set the Flyout State - the one that will overlap the main panel if the flyout expands
                                     Dim Postion As String = If(vm?.FlyinPanelShow, "Behind", "Infront")
                                     VisualStateManager.GoToElementState(Me.MainContent, Postion, True)
                                 End Sub)
        End If

    End Sub

    Private Sub OnFlyContentSizeChanged(sender As Object, e As SizeChangedEventArgs)
        FlyoutWidth = FlyContent.ActualWidth
    End Sub
End Class
