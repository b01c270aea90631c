''' <summary>
''' Asks a lookup view model to load its row of the lookup (LKTuitionApplicantViewModel.LoadLKTuitionApplicantAsync),
''' or the rows its filter passes (LKDiariesViewModel.LoadLKDiariesAsync).
''' </summary>
Public Class LoadLKViewModelRequest(Of T)
    ''' <summary>The ID of the row loaded.</summary>
    Public Property ID As Guid
    ''' <summary>The rows kept of a list load.</summary>
    Public Property FilterFunc As Func(Of T, Boolean)
    ''' <summary>Whether the rows loaded are marked selected.</summary>
    Public Property SetIsSelected As Boolean
End Class

''' <summary>
''' The answer to a LoadLKViewModelRequest: the server's reply to the load.
''' </summary>
Public Class LoadLKViewModelReply
    Public Property ServerResponse As ServerReplyContext
End Class
