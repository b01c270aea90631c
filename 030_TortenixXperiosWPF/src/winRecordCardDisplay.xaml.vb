' Window whose close is controlled by a container view model in its DataContext. If the model
' answers False, the close is cancelled. Otherwise the model is told it is closing and all display
' panel sessions end.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF

Public Class winRecordCardDisplay
    Inherits Tortenix.Core.WPF.WindowBase


    Public Sub New()
        InitializeComponent()
    End Sub

#Region "events"
    Private Sub DisplayWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If GetType(IContainerViewModel).IsAssignableFrom(DataContext.GetType()) Then
            ' .Result blocks the UI thread until the async check finishes. False cancels the close
            ' and skips the steps below.
            If Not CType(DataContext, IContainerViewModel).UpdateRequiredAsync().Result Then
                e.Cancel = True
                Return
            End If
            CType(DataContext, IContainerViewModel).Closing()
            CType(DataContext, IContainerViewModel).DisplayPanelCollectionViewModel.EndAllSessions()
        End If
    End Sub
#End Region

End Class
