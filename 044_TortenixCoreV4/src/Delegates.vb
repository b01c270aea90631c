''' <summary>Reports a progress value</summary>
Public Delegate Sub dsetProgressValue(progressValue As Integer)
