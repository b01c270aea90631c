Imports Tortenix.Xperios.Models

' A contact read by its ID (PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync).
Partial Public Class ContactProxy

    ''' <summary>
    ''' The contact's record.
    ''' </summary>
    Public Function ContactByIDAsync(ByVal ContactID As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ContactModel))
        Return GetContactModelAsync(ContactID)
    End Function

End Class
