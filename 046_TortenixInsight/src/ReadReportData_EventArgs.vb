''' <summary>
''' Reports whether reading report data succeeded and gives an error message to use when it did not.
''' </summary>
Public Class ReadReportData_EventArgs
    Inherits System.EventArgs

    Public Success As Boolean
    Public ErrorMessage As String

    Public Sub New(ByVal Success As Boolean, ByVal ErrorMessage As String)
        Me.Success = Success
        Me.ErrorMessage = ErrorMessage
    End Sub
End Class
