''' <summary>
''' RoomId and CallingZendevioID are Guid values, so they read Guid.Empty, never Nothing, when not
''' supplied.
''' </summary>
Public Class JsonCommandLineArgs
    Public Property Action As String
    Public Property RoomId As Guid
    Public Property CallingZendevioID As Guid
End Class
