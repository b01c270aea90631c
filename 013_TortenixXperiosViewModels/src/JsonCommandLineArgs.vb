''' <summary>
''' Holds an action string and two Guid values; unset Guids remain Guid.Empty.
''' </summary>
Public Class JsonCommandLineArgs
    Public Property Action As String
    Public Property RoomId As Guid
    Public Property CallingZendevioID As Guid
End Class
