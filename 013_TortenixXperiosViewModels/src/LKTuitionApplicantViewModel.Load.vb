Partial Public Class LKTuitionApplicantViewModel

    ''' <summary>
    ''' Reads the row with the request's ID from the server into this view model
    ''' (LKTuitionApplicantModel); a failed read, or one that finds no row (an application not
    ''' saved yet), loads nothing and leaves the row it holds.
    ''' </summary>
    Public Async Function LoadLKTuitionApplicantAsync(Request As LoadLKViewModelRequest(Of LKTuitionApplicantModel)) As Task(Of LoadLKViewModelReply)
        Dim Reply As ServerLKModelReplyContext(Of LKTuitionApplicantModel) = Await New TuitionApplicantProxy().TuitionApplicantLookupItemAsync(Request.ID)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then Me.LKTuitionApplicantModel = Reply.Model
        Return New LoadLKViewModelReply With {.ServerResponse = If(Reply.Success AndAlso Reply.Model Is Nothing, New ServerReplyContext(ServerReplyMessage.Class_ActionFailed), Reply.ToServerReplyContext())}
    End Function

End Class
