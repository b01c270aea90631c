''' <summary>
''' Holds a message with a pupil ID; its string form is the message alone.
''' </summary>
Friend Class MessageClass
    Friend Property Msg As String
    Friend Property PupilID As Integer

    Overrides Function ToString() As String
        Return _Msg
    End Function
End Class
