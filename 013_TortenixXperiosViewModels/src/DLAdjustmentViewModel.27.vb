' Fetches the current pupil's contact lookup through the contact proxy, wraps the model from a
' successful reply in a new view model, and otherwise shows the reply's error.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel


    Private Async Function LoadPupilContactLookupAsync() As Task
        Dim reply As ServerLKModelReplyContext(Of LKContactModel) = Await New ContactProxy().ContactLookupItemAsync(PupilID.Value)
        If reply.Success Then
            ' Each successful load builds a new wrapper rather than updating the existing one.
            LKPupilContactViewModel = New LKContactViewModel() With {.LKContactModel = reply.Model}
        Else
            ' On failure LKPupilContactViewModel keeps its previous value rather than being
            ' cleared.
            DisplayErrorMessage("Get Pupil Details", reply.ErrorContext, True, Nothing)
        End If
    End Function

End Class
