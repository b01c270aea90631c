''' <summary>
''' Names the allowed timeslot lengths, with each value equal to its minute count, from 5 to 30.
''' </summary>
Public Enum TimeslotIntervalEnum As Integer
    Mins5 = 5
    Mins10 = 10
    Mins15 = 15
    Mins20 = 20
    Mins30 = 30

End Enum
