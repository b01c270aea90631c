' Dialog for editing the proxy password; it loads the value from the config view model reached
' through DataContext, writes it back only on save, and sets DialogResult to show the caller which
' button closed it.
Imports System.Windows
Imports System.Windows.Controls

Public Class winProxyOptions
  Inherits WindowBase
  Public Sub New()
    Me.InitializeComponent()
  End Sub

  Private Sub btnSave_Click()
    Me.PlatformHelper.TortenixConfigViewModel.ProxyPassword = Me.pwdPassword.Password
    Me.DialogResult = True
    Me.Close()
  End Sub

  Private Sub btnQuit_Click()
    Me.DialogResult = False
    Me.Close()
  End Sub

  Private Sub winProxyOptions_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
    Me.pwdPassword.Password = Me.PlatformHelper.TortenixConfigViewModel.ProxyPassword
  End Sub

  ''' <summary>
  ''' Casts DataContext implicitly, so a DataContext of another type throws an invalid cast when the
  ''' property is read.
  ''' </summary>
  Private ReadOnly Property PlatformHelper As PlatformHelper
    Get
      Return Me.DataContext
    End Get
  End Property
End Class
