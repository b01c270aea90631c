' Lines of the first commit's PlatformHelper.vb kept out of the build (see the vbproj)
Partial Public Class PlatformHelper

    Public Sub DisplayErrorMessage(ByVal Title As String, ByVal Message As String) Implements IPlatformHelper.DisplayErrorMessage
        WPF_DisplayErrorMessage(Title, Message)
    End Sub

    Public Sub WPF_DisplayErrorMessage(ByVal Title As String, ByVal Message As String)
        If Application.Current Is Nothing Then
            MessageBox.Show(Message, Title)
        ElseIf Application.Current.Dispatcher.CheckAccess Then


            Dim MDW As New winShowError
            MDW.Owner = Application.Current.MainWindow
            MDW.Display(Title, Message)

        Else
            Application.Current.Dispatcher.Invoke(Sub() Me.WPF_DisplayErrorMessage(Title, Message))
        End If
    End Sub

End Class
