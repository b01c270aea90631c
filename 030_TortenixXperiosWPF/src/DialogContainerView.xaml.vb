' Hosts an arbitrary UserControl as the dialog's content and exposes localized tooltip texts,
' which it fetches through a late-bound CoreViewModel.
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Partial Public Class DialogContainerView
    Inherits DisplayPanelChildBaseView

    Public Sub SetContent(ByVal ViewModel As System.Windows.Controls.UserControl)

        ' Calls from a non-UI thread are re-dispatched synchronously to the control's own thread,
        ' so the content assignment below always runs where WPF allows it.
        If Me.Dispatcher IsNot Nothing AndAlso Not Me.Dispatcher.CheckAccess() Then
            Me.Dispatcher.Invoke(Sub() Me.SetContent(ViewModel))
            Exit Sub
        End If
        Me.DialogContentControl.Content = ViewModel

    End Sub
    Public ReadOnly Property Help_ToolTip() As String
        Get
            ' GetTextString is resolved at run time because CoreViewModel is typed As Object, so
            ' the call compiles against any assigned model.
            Return CoreViewModel.GetTextString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property

    Public ReadOnly Property GetAssistance_ToolTip() As String
        Get
            Return CoreViewModel.GetTextString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property

    Public Property CoreViewModel As Object
End Class
