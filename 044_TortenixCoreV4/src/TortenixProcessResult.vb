''' <summary>
''' Carries the outcome of one process run, keyed by the string given at construction; other
''' properties start unset.
''' </summary>
Public Class TortenixProcessResult

    Public Sub New(processKey As String)
        Me.ProcessKey = processKey
    End Sub

    Public Property ProcessKey As String
    Public Property ProcessSuccessful As Boolean
    Public Property ErrorMessage As String
    Public Property State As Object
    Public Property GMValidationResult As Object
End Class
