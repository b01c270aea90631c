Partial Public Class LKTuitionApplicantViewModel

    ''' <summary>
    ''' Reads the row with the request's ID from the server into this view model
    ''' (LKTuitionApplicantModel); a failed read leaves the row it holds.
    ''' </summary>
    Public Async Function LoadLKTuitionApplicantAsync(Request As LoadLKViewModelRequest(Of LKTuitionApplicantModel)) As Task(Of LoadLKViewModelReply)
        Dim Reply As ServerLKModelReplyContext(Of LKTuitionApplicantModel) = Await New TuitionApplicantProxy().TuitionApplicantLookupItemAsync(Request.ID)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then Me.LKTuitionApplicantModel = Reply.Model
        Return New LoadLKViewModelReply With {.ServerResponse = Reply.ToServerReplyContext()}
    End Function

End Class
