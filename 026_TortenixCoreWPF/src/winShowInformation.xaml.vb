''' <summary>
''' Modal message dialog. Display puts the title and message into the window's text elements and
''' blocks in ShowDialog until the OK click sets DialogResult to True and closes the window.
''' </summary>
Public Class winShowInformation
    Inherits WindowBase
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Public Sub Display(ByVal Title As String, ByVal Message As String)
        Me.txtTitle.Text = Title
        Me.txtMessage.Text = Message
        Me.ShowDialog()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As Windows.RoutedEventArgs)
        Me.DialogResult = True
        Me.Close()
    End Sub

End Class
