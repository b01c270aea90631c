''' <summary>
''' Event data reporting whether a report data read succeeded, together with an error message.
''' </summary>
Public Class ReadReportData_EventArgs
    Inherits EventArgs

  Public Success As Boolean
  Public ErrorMessage As String

  Public Sub New(ByVal Success As Boolean, ByVal ErrorMessage As String)
    Me.Success = Success
    Me.ErrorMessage = ErrorMessage
  End Sub
End Class
