' Modal question window: Display sets the title and message, blocks in ShowDialog, and returns the
' code stored by the clicked button (1 yes, 0 no, -1 cancel).
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class winQuestion
  Dim Result As Integer
  Public Sub New()
    InitializeComponent()
    Try
      ' FindResource throws when the key is missing, so the catch falls back to gray.
      Dim brsh As Brush = Me.FindResource("Brush_ForegroundSTD")
      Me.Background = brsh
    Catch ex As Exception
      Me.Background = Brushes.Gray
    End Try
  End Sub
  ''' <summary>
  ''' The Integer result converts to Boolean, so 1 and -1 both give True and 0 gives False; closing
  ''' without a button leaves Result at 0, which gives False.
  ''' </summary>
  Public Function Display(ByVal Title As String, ByVal Message As String) As Boolean
    txtTitle.Text = Title
    txtMessage.Text = Message
    Me.ShowDialog()
    Return Result
  End Function
  Public Function Display(ByVal Title As String,
                          ByVal Message As String,
                          ByVal IncludeCancel As Boolean) As Integer
    ' Cancel appears only on request, while yes and no are always made visible.
    If IncludeCancel Then
      btnCancel.Visibility = Windows.Visibility.Visible
    End If
    btnYes.Visibility = System.Windows.Visibility.Visible
    btnNo.Visibility = System.Windows.Visibility.Visible
    txtTitle.Text = Title
    txtMessage.Text = Message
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
