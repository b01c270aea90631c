''' <summary>
''' Empty class: no members, no base type, nothing to serialize.
''' </summary>
Public Class onsultationEventSession_DeleteConsultationEventSessionBookingsControllerModel

End Class ' onsultationEventSession_DeleteConsultationEventSessionBookingsControllerModel
