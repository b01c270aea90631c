' Code-behind for two modal dialogs. winSetRunMode lists module names with the first one
' preselected, then blocks in Display until OK or a double-click closes it; the caller afterwards
' reads the checkbox, login text and chosen module. winUserLogin reports OK or Cancel through
' DialogResult.
Imports System.Windows
Imports Tortenix.CoreV4

Public Class winSetRunMode
    Sub Display(Modules As List(Of String))
        lvInstalledProducts.ItemsSource = Modules
        lvInstalledProducts.SelectedIndex = 0

        System.Threading.Thread.Sleep(100)

        ' ShowDialog is modal, so Display returns only after the window closes.
        Me.ShowDialog()
    End Sub

    Function UseWindowLogin() As Boolean
        Return chkUseWindowLogin.IsChecked.Value
    End Function

    Function WindowsLoginName() As String
        Return Me.txtUserLogin.Text
    End Function

    Function SelectedModuleName() As String
        Return CStr(Me.lvInstalledProducts.SelectedItem)
    End Function

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        ' Closes without setting DialogResult, so callers read the choices through the accessor
        ' functions.
        Me.Close()
    End Sub

    Private Sub lvInstalledProducts_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        Me.Close()
    End Sub
End Class

Public Class winUserLogin
    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        ' Setting DialogResult lets the code that opened the dialog tell OK from Cancel.
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub hlForgotPassword_Click(sender As Object, e As RoutedEventArgs) Handles hlForgetPassword.Click
        CoreFunctions.ShowMessage("Please contact your administration team for details of your password", "Request Password")
    End Sub
End Class
