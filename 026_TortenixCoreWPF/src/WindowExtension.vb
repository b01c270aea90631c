' Attaches two values to WPF elements. One is a help popout window reference that is only stored
' and returned. The other is a Boolean whose change callback sets a Window's height limit.
Imports System.Windows

Public Class WindowExtension

    Public Shared ReadOnly HelpPopupWindowProperty As DependencyProperty = DependencyProperty.RegisterAttached("HelpPopupWindow", GetType(winHelpPopout), GetType(WindowExtension), New PropertyMetadata(Nothing))

#Region "Get/Set"
    Public Shared Function GetHelpPopupWindow(ByVal o As DependencyObject) As winHelpPopout
        Return CType(o.GetValue(HelpPopupWindowProperty), winHelpPopout)
    End Function
    Public Shared Sub SetHelpPopupWindow(ByVal o As DependencyObject, ByVal value As winHelpPopout)
        o.SetValue(HelpPopupWindowProperty, value)
    End Sub
#End Region


    ' Set InWindowMode to False if Window has to be resized to MaximizedPrimaryScreenHeight
    Public Shared ReadOnly InWindowModeProperty As _
        DependencyProperty = DependencyProperty.RegisterAttached("InWindowMode", GetType(Boolean), GetType(WindowExtension), New PropertyMetadata(True, AddressOf OnWindowModePropertyChanged))


    Public Shared Function GetInWindowMode(ByVal o As DependencyObject) As Boolean
        Return CBool(o.GetValue(InWindowModeProperty))
    End Function

    Public Shared Sub SetInWindowMode(ByVal o As DependencyObject, ByVal value As Boolean)
        o.SetValue(InWindowModeProperty, value)
    End Sub

    ''' <summary>
    ''' True caps MaxHeight at the maximized primary-screen height, and False removes the cap. The
    ''' callback fires only when the value changes from its default of True, so a window that never
    ''' sets the property keeps its own MaxHeight. Senders that are not a Window are ignored.
    ''' </summary>
    Private Shared Sub OnWindowModePropertyChanged(ByVal sender As DependencyObject,
                       ByVal e As DependencyPropertyChangedEventArgs)
        Dim wnd = TryCast(sender, Window)
        If wnd IsNot Nothing Then
            ' The window is hidden during the change and shown afterwards, so a window that was
            ' hidden beforehand ends up visible.
            wnd.Visibility = Visibility.Hidden
            If e.NewValue = True Then
                wnd.MaxHeight = SystemParameters.MaximizedPrimaryScreenHeight
            Else
                wnd.MaxHeight = Double.PositiveInfinity
            End If
            wnd.Visibility = Visibility.Visible
        End If
    End Sub

End Class
