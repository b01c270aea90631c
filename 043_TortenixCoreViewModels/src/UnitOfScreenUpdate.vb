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

    ''' <summary>
    ''' A unit with no busy display: it only collects the screen updates that changes queue on it
    ''' (AddScreenUpdate), which ProcessUpdateScreenProperties then runs once.
    ''' </summary>
    Sub New()
    End Sub

    Private ReadOnly ScreenUpdates As New List(Of Action)

    Public Sub AddScreenUpdate(ScreenUpdate As Action)
        ScreenUpdates.Add(ScreenUpdate)
    End Sub

    ''' <summary>
    ''' Runs the queued screen updates in the order they were queued, and empties the queue.
    ''' </summary>
    Public Sub ProcessUpdateScreenProperties()
        For Each ScreenUpdate In ScreenUpdates
            ScreenUpdate.Invoke()
        Next
        ScreenUpdates.Clear()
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
            If disposing AndAlso Me.UpdateableViewModel IsNot Nothing Then
                Me.UpdateableViewModel.InvokeEndScreenUpdate()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub

End Class
