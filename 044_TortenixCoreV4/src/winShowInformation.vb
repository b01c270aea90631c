' Modal information dialog that shows a title and message and closes when OK is clicked.
Imports System
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class winShowInformation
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
End Class
