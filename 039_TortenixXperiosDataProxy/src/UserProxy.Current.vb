Imports Tortenix.Xperios.Models

' The signed-in user's record read again before its options are saved (ActivityPlanViewModelCollection.ProcessCommandAsync, SaveOptions).
Partial Public Class UserProxy

    ''' <summary>
    ''' The user's own record, without its dependants or contact.
    ''' </summary>
    Public Function GetUserModelAsync(ByVal UserID As Guid) As System.Threading.Tasks.Task(Of ServerModelReplyContext(Of UserModel))
        Return GetUserModelAsync(UserID, 0, False)
    End Function

End Class
