''' <summary>
''' Scopes a view model's screen update: the constructor starts it with a stage count, the progress
''' calls add to UpdateProgress, and Dispose ends it once, so a Using block ends the update even
''' when an exception leaves it.
''' </summary>
Public Class UnitOfScreenUpdate
	Implements IDisposable

	Private UpdateableViewModel As Core.ViewModels.IUpdateableViewModel

	Public Sub New(ByVal UpdateableViewModel As Core.ViewModels.IUpdateableViewModel, ByVal BusyContent As String, ByVal UpdateStages As Integer, Optional Threshold As Integer = 2)
		' With fewer stages than Threshold (default 2), e.g. one stage, the busy display is made
		' indeterminate before the update starts.
		If UpdateStages < Threshold Then UpdateableViewModel.BusyIndeterminate = True
		Me.UpdateableViewModel = UpdateableViewModel
		Me.UpdateableViewModel.StartScreenUpdate(BusyContent, UpdateStages)
	End Sub

	Public Sub AbortScreenUpdate()
		UpdateableViewModel.EndScreenUpdate()
	End Sub

	Public Sub IncrementProgress(Optional ByVal IncrementBy As Integer = 1)
		UpdateableViewModel.UpdateProgress += IncrementBy
	End Sub

	Public Async Function IncrementProgressAsync(Optional ByVal IncrementBy As Integer = 1) As Task
		' The increment runs on a thread-pool thread.
		Await Task.Run(Sub() UpdateableViewModel.UpdateProgress += IncrementBy)
	End Function

#Region " IDisposable Support "
	Private disposedValue As Boolean ' To detect redundant calls

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' Later Dispose calls skip EndScreenUpdate.
		If Not Me.disposedValue Then
			If disposing Then
				UpdateableViewModel.EndScreenUpdate()
			End If
		End If
		Me.disposedValue = True
	End Sub

	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
	End Sub
#End Region

End Class
