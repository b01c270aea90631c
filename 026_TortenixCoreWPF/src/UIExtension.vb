Imports System.Windows
Imports System.Windows.Media.Animation
Imports Tortenix.Core.ViewModels
Public Class UIExtension

    Public Shared HelpTimer As System.Threading.Timer

#Region "Help Button Visibility"

    ''' <summary>
    ''' Defaults to Collapsed, so the help button stays hidden on any element that never sets this.
    ''' </summary>
    Public Shared ReadOnly HelpButtonVisibilityProperty As _
      DependencyProperty = _
      DependencyProperty.RegisterAttached _
        ("HelpButtonVisibility", GetType(Visibility), _
          GetType(UIExtension), _
            New PropertyMetadata(Visibility.Collapsed))

    Public Shared Function GetHelpButtonVisibility(o As DependencyObject) As Visibility
        Return o.GetValue(HelpButtonVisibilityProperty)
    End Function


    Public Shared Sub SetHelpButtonVisibility(o As DependencyObject,
       value As Visibility)
        o.SetValue(HelpButtonVisibilityProperty, value)
    End Sub

#End Region 'Help Button Visibility

#Region "Show Help Popup"

    ' This Dependency Property is attached to an element in an active Window.
    ' When it becomes true and the help popup is enabled, it waits ten seconds
    '   and then shows a Popup to the user which tells the user that help is available,
    '   unless the user has interacted with the application in the meantime.


    Public Shared ReadOnly ShowHelpPopupProperty As DependencyProperty = DependencyProperty.RegisterAttached("ShowHelpPopup", GetType(Boolean), GetType(UIExtension), New PropertyMetadata(False, AddressOf ShowHelpPopupChangedAsync))

    Public Shared Function GetShowHelpPopup(o As DependencyObject) As Boolean
        Return o.GetValue(ShowHelpPopupProperty)
    End Function

    Public Shared Sub SetShowHelpPopup(o As DependencyObject, value As Boolean)
        o.SetValue(ShowHelpPopupProperty, value)
    End Sub

    ''' <summary>
    ''' Needs the element's DataContext to implement IHelpPopup, or the cast throws. Does nothing
    ''' outside an active window or without a DataContext. Hides the popup when the value turns
    ''' False, help is disabled, or the window Tag already reads HelpShowing.
    ''' </summary>
    Private Shared Async Function ShowHelpPopupChangedAsync(d As DependencyObject, e As DependencyPropertyChangedEventArgs) As Task
        Dim fe As FrameworkElement = d
        Dim w = Window.GetWindow(fe)
        ' Each change starts its own wait; an earlier pending wait is not cancelled.
        If w Is Nothing OrElse Not w.IsActive Then Exit Function
        If fe.DataContext Is Nothing Then Exit Function

        If Not (CType(fe.DataContext, IHelpPopup).HelpPopupEnabled AndAlso CBool(e.NewValue)) OrElse
            Not (CType(w, FrameworkElement).Tag <> "HelpShowing") Then
            HelpDisplay.HideHelpPopup(fe)

        Else
            ' Time is taken before the wait, so any interaction later than it, even one during the
            ' ten seconds, cancels the popup.
            Dim startTime = DateTime.Now
            Await Task.Delay(10000)
            If DateTime.Compare(Bootstrapper.TimeOfLastInteraction, startTime) > 0 Then Exit Function
            HelpDisplay.DisplayHelpPopup(fe)
        End If

    End Function

#End Region 'Show Help Popup

#Region "Help Button Has Been Clicked"
    Public Shared ReadOnly HelpButtonPopupCommandProperty As _
      DependencyProperty = DependencyProperty.RegisterAttached("HelpButtonPopupCommand",
          GetType(Object), GetType(UIExtension),
          New PropertyMetadata(Nothing))

    Public Shared Function GetHelpButtonPopupCommand(o As DependencyObject) As Object
        Return o.GetValue(HelpButtonPopupCommandProperty)
    End Function


    Public Shared Sub SetHelpButtonPopupCommand(o As DependencyObject, value As Object)
        o.SetValue(HelpButtonPopupCommandProperty, value)
    End Sub

#End Region 'Help Button Has Been Clicked

End Class
