''' <summary>
''' A command passed to a list's ProcessCommandAsync with its value (PupilActivityViewModelCollection):
''' Command names what to do, Value what it works with (the filter of a refresh, a new title,
''' the activity whose outcome changed).
''' </summary>
Public Class CommandParameterModel

    Public Const UpDateTitle As String = "UpDateTitle"
    Public Const UpdateActivityOutcome As String = "UpdateActivityOutcome"

    Public Property Command As String

    Public Property Value As Object

End Class
