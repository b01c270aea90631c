' Modal error dialog that shows a title and message, closes on OK, and copies the message to the
' clipboard without closing.
Imports System
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class winShowError
	Inherits Window

	Public Sub New()
		InitializeComponent()


	End Sub
	Public Sub Display(ByVal Title As String, ByVal Message As String)
		Me.txtTitle.Text = Title
		Me.txtMessage.Text = Message

		Me.ShowDialog()

	End Sub

	Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)

		Me.DialogResult = True

		Me.Close()

	End Sub

	Private Sub btnCopy_Click(sender As Object, e As RoutedEventArgs)
		Clipboard.SetText(txtMessage.Text)
	End Sub
End Class
