' Modal yes/no dialog with an optional cancel button that reports the clicked button as an Integer
' code or a Boolean. Each button handler stores its code in Result and closes the window, ending
' the blocking ShowDialog inside Display.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class winQuestion
	Inherits Window

	''' <summary>
	''' Starts at 0, so closing the window without a button reads as No.
	''' </summary>
	Private Result As Integer

	Public Sub New()
		InitializeComponent()

	End Sub
	Public Function Display(ByVal Title As String, ByVal Message As String) As Boolean
		Me.txtTitle.Text = Title
		Me.txtMessage.Text = Message

		'' after setting whatever you want, call ShowDialog
		Me.ShowDialog()

		' Yes gives 1 and True, No gives 0 and False; any non-zero code, including Cancel's -1,
		' gives True.
		Return Result <> 0	'' to determine to return true or false

	End Function
	Public Function Display(ByVal Title As String, ByVal Message As String, ByVal IncludeCancel As Boolean) As Integer
		' Only makes the button visible; False leaves its visibility untouched.
		If IncludeCancel Then
			btnCancel.Visibility = System.Windows.Visibility.Visible
		End If
		Me.txtTitle.Text = Title
		Me.txtMessage.Text = Message

		'' after setting whatever you want, call ShowDialog
		Me.ShowDialog()

		Return Result

	End Function

	Private Sub btnYes_Click(sender As Object, e As RoutedEventArgs) Handles btnYes.Click
		Result = 1

		Me.Close()

	End Sub

	Private Sub btnNo_Click(sender As Object, e As RoutedEventArgs) Handles btnNo.Click
		Result = 0

		Me.Close()

	End Sub

	Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
		Result = -1

		Me.Close()

	End Sub
End Class
