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

    ''' <summary>
    ''' The lookup of one row a table's select read (TuitionApplicantViewModel.47.2): it belongs to
    ''' the lookup collection given (Nothing for a row read alone); the row itself is put in by
    ''' LoadFromRow, and the caller adds it to the table's cache.
    ''' </summary>
    Public Sub New(Parent As ILKBaseViewModelCollection, Row As TablesLK.DataRow, Context As TortenixContext, UserSecurityGroups As List(Of UserRightModel), Cache As TablesLKCacheCollection)
        Me.New()
        Me.ParentCollection = Parent
    End Sub

    ''' <summary>
    ''' Takes the row's lookup model as this view model's.
    ''' </summary>
    Public Sub LoadFromRow(Row As TablesLK.DataRow)
        Me.LKTuitionApplicantModel = DirectCast(Row.Model, LKTuitionApplicantModel)
    End Sub

    ''' <summary>
    ''' Reads the row it holds again from the server, in the background (a cached lookup that
    ''' another row picks up is refreshed this way).
    ''' </summary>
    Public Sub Load()
        Dim Reading = LoadLKTuitionApplicantAsync(New LoadLKViewModelRequest(Of LKTuitionApplicantModel) With {.ID = Me.ID})
    End Sub

End Class
