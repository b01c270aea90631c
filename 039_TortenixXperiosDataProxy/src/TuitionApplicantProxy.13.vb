' Wraps one tuition applicant in a one-element list and awaits the list-based sync update, passing
' the sync flag and returning its server reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Generic Object Update"

    Public Async Function UpdateTuitionApplicantToSyncAsync(RecordInSync As Boolean, TuitionApplicantModel As TuitionApplicantModel) As Task(Of ServerReplyContext)
        ' A null model is not rejected here; it becomes the list's single element.
        Return Await UpdateTuitionApplicantListToSyncAsync(RecordInSync, New List(Of TuitionApplicantModel) From {TuitionApplicantModel})
    End Function

#End Region

End Class
