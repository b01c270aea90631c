' Implements IHelpManager by queuing each HelpDisplay call on the control's Dispatcher with
' BeginInvoke, so callers on any thread can ask for help, and the call returns before the popup
' changes. Arguments that are not Controls are dropped.
Imports System.Windows
Imports Tortenix.Core.ViewModels
Public Class HelpManager
    Implements IHelpManager

    Public Sub DisplayHelpPopup(ParentControl As Object) Implements IHelpManager.DisplayHelpPopup
        If TypeOf ParentControl Is Controls.Control Then
            Dim ParentControlC As Controls.Control = ParentControl
            ParentControlC.Dispatcher.BeginInvoke(Sub() HelpDisplay.DisplayHelpPopup(ParentControlC))
        End If
    End Sub

    Public Sub DisplayHelpPopup(ParentControl As Object, Msg As String) Implements IHelpManager.DisplayHelpPopup
        If TypeOf ParentControl Is Controls.Control Then
            Dim ParentControlC As Controls.Control = ParentControl
            ParentControlC.Dispatcher.BeginInvoke(Sub() HelpDisplay.DisplayHelpPopup(ParentControlC, Msg))
        End If
    End Sub

    Public Sub HideHelpPopup(ParentControl As Object) Implements IHelpManager.HideHelpPopup
        If TypeOf ParentControl Is Controls.Control Then
            Dim ParentControlC As Controls.Control = ParentControl
            ' Hiding is queued behind any pending show on the same dispatcher, so a show then a
            ' hide from one thread apply in that order.
            ParentControlC.Dispatcher.BeginInvoke(Sub() HelpDisplay.HideHelpPopup(ParentControlC))
        End If

    End Sub


End Class
