' Keeps the window open when its IContainerViewModel data context's UpdateRequiredAsync returns
' False; otherwise it ends all sessions of the display panel collection before closing.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF

Public Class winRecordCardDisplay
  Inherits WindowBase
  '=====================================================================================
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub
  '=====================================================================================
  Private Sub DisplayWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    ' Reading Result blocks the closing handler until the task finishes, and the cast throws
    ' unless DataContext implements IContainerViewModel.
    If Not DirectCast(Me.DataContext, IContainerViewModel).UpdateRequiredAsync().Result Then
      e.Cancel = True
    Else
      DirectCast(Me.DataContext, IContainerViewModel).DisplayPanelCollectionViewModel.EndAllSessions()
    End If

  End Sub
End Class
