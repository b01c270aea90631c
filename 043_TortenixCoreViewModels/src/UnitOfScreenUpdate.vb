''' <summary>
''' Meant for a Using block: construction starts the busy display and disposing ends it.
''' </summary>
Public Class UnitOfScreenUpdate
    Implements IDisposable

    Private UpdateableViewModel As IUpdateableViewModel

    Sub New(UpdateableViewModel As IUpdateableViewModel, BusyContent As String, UpdateStages As Integer, Optional Threshold As Integer = 2)

        ' Fewer stages than the threshold give an indeterminate busy display. With the default
        ' of 2, one stage is indeterminate and two show progress.
        If UpdateStages < Threshold Then
            UpdateableViewModel.BusyIndeterminate = True
        End If

        Me.UpdateableViewModel = UpdateableViewModel
        Me.UpdateableViewModel.InvokeStartScreenUpdate(BusyContent, UpdateStages)

    End Sub

    Public Sub AbortScreenUpdate()
        Me.UpdateableViewModel.EndScreenUpdate()
    End Sub

    Public Sub IncrementProgress(Optional IncrementBy As Integer = 1)
        Me.UpdateableViewModel.UpdateProgress += IncrementBy
    End Sub

    Public Async Function IncrementProgressAsync(Optional IncrementBy As Integer = 1) As Task
        ' The increment runs on a thread-pool thread, not the caller's.
        Await Task.Run(Sub() Me.UpdateableViewModel.UpdateProgress += IncrementBy)
    End Function

    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' InvokeEndScreenUpdate runs only on the first Dispose.
        If Not Me.disposedValue Then
            If disposing Then
                Me.UpdateableViewModel.InvokeEndScreenUpdate()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub

End Class
