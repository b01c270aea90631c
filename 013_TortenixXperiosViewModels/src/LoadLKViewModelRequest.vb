''' <summary>
''' Asks a lookup view model to load its row of the lookup (LKTuitionApplicantViewModel.LoadLKTuitionApplicantAsync).
''' </summary>
Public Class LoadLKViewModelRequest(Of T)
    ''' <summary>The ID of the row loaded.</summary>
    Public Property ID As Guid
End Class

''' <summary>
''' The answer to a LoadLKViewModelRequest: the server's reply to the load.
''' </summary>
Public Class LoadLKViewModelReply
    Public Property ServerResponse As ServerReplyContext
End Class
