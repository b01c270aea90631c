''' <summary>
''' Adds nothing of its own; UserControlBaseView defines all of its behaviour.
''' </summary>
Public Class ucAuditionTimeSlot
    Inherits UserControlBaseView


End Class
