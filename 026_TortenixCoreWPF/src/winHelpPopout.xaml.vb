' Code-behind for a help popout window that only loads its XAML; its completion handlers do
' nothing.
Imports System.Windows
Imports System.Windows.Controls

Public Class winHelpPopout
  Public Sub New()
    Me.InitializeComponent()
  End Sub
  Private Sub Hide_Completed(sender As Object, e As EventArgs)
  End Sub

  Private Sub Show_Completed(sender As Object, e As EventArgs)
  End Sub

End Class
