' Wraps content as an item that TortenixPanel can show or collapse, carrying an Enabled mode and
' the width it last had while shown. The panel calls SetParent when adding the item; after that,
' each Enabled change schedules one UpdatePanelLayout call on the parent's next LayoutUpdated
' event. EnabledWidth is refreshed when IsVisible changes and is read by the panel to estimate the
' width of hidden items.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Public Class TortenixPanelItem
    Inherits ContentControl

    ''' <summary>
    ''' Set by SetParent; while it is Nothing, Enabled changes schedule no layout update.
    ''' </summary>
    Private parentPanel As TortenixPanel

    Public Sub New()
        parentPanel = Nothing
    End Sub
    ''' <summary>
    ''' Defaults to NoEnable; the callback runs only on a change, so an item left at the default
    ''' keeps whatever Visibility it was given.
    ''' </summary>
    Public Shared ReadOnly EnabledProperty As DependencyProperty = DependencyProperty.Register("Enabled", GetType(Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum), GetType(TortenixPanelItem), New FrameworkPropertyMetadata(Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum.NoEnable, AddressOf EnabledChanged))

    Public Property Enabled As Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum
        Get
            Return GetValue(EnabledProperty)
        End Get
        Set(value As Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum)
            SetValue(EnabledProperty, value)
        End Set
    End Property
    Private Shared Sub EnabledChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ctl = CType(d, TortenixPanelItem)
        ctl.OnEnabledChanged(CType(e.OldValue, Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum), ctl.Enabled)
    End Sub
    Protected Sub OnEnabledChanged(OldValue As Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum, NewValue As Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum)
        ' No layout update is requested before SetParent has run. Each change adds one one-shot subscription, so two
        ' changes before a layout pass cause two layout updates.
        If Me.parentPanel IsNot Nothing Then
            AddHandler Me.parentPanel.LayoutUpdated, AddressOf OnLayoutChanged
        End If
        ' EnabledOnStartup items begin collapsed and are left out of the panel's EnabledWidth sum;
        ' any other mode makes the item visible at once, before the scheduled layout update
        ' decides whether it fits.
        If NewValue = Tortenix.Core.ViewModels.TortenixCoreEnums.PanelItemEnabledEnum.EnabledOnStartup Then
            Me.Visibility = Visibility.Collapsed
        Else
            Me.Visibility = Visibility.Visible
        End If
    End Sub
    ''' <summary>
    ''' Sets the parent panel of the TortenixPanelItem.
    ''' </summary>
    ''' <param name="panel">The parent panel.</param>
    Public Sub SetParent(ByVal panel As TortenixPanel)
        parentPanel = panel
    End Sub

    ''' <summary>
    ''' Initializes the TortenixPanelItem.
    ''' </summary>
    Public Sub Initialize()
    End Sub

    ''' <summary>
    ''' Stays 0 until the item has a non-zero laid-out width when its IsVisible changes.
    ''' </summary>
    Public EnabledWidth As Double = 0

    Private Sub TortenixPanelItem_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        ' ActualWidth still reflects the last completed layout pass, so when the item is being
        ' hidden this records the width it had while shown.
        If Me.ActualWidth > 0 AndAlso Not Me.EnabledWidth = Me.ActualWidth Then
            Me.EnabledWidth = Me.ActualWidth
        End If
    End Sub
    Private Sub OnLayoutChanged(sender As Object, e As EventArgs)
        ' Unhooked before the layout update so the layout pass caused by its visibility changes
        ' does not run this handler again; each call removes only one subscription.
        RemoveHandler Me.parentPanel.LayoutUpdated, AddressOf OnLayoutChanged
        Me.parentPanel.UpdatePanelLayout()
    End Sub
End Class
