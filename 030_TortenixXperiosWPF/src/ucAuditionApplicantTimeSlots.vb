''' <summary>
''' Declares no members; every behaviour and property is inherited from UserControlBaseView.
''' </summary>
Public Class ucAuditionApplicantTimeSlots
    Inherits UserControlBaseView

End Class
