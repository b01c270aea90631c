' Wraps server calls for application line event extra records in typed async methods. Each read
' builds a query string and passes it, with a route, to the inherited GetModelAsync or
' GetModelListAsync. Writes hand models to UpdateModelAsync or UpdateModelListAsync and call
' AcceptAllChanges on them only when the reply reports success. The constructors set the inherited
' API key, master-database and unauthorised-service flags that those calls rely on.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ApplicationLineEventExtraProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the parameterless constructor before setting the flags. This overload defaults to the
    ''' unauthorised service (True), while the Boolean-only overload below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyClass.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyClass.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


    Public Async Function GetApplicationLineEventExtraModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ApplicationLineEventExtraModel))
        ' Booleans interpolate as "True" or "False", so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim querystr = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ApplicationLineEventExtraModel)("ApplicationLineEventExtra/GetApplicationLineEventExtraModelList", querystr).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationLineEventExtraModelAsync(ApplicationLineEventExtra As Guid) As Task(Of ServerModelReplyContext(Of ApplicationLineEventExtraModel))
        Dim querystr = $"ApplicationLineEventExtra={ApplicationLineEventExtra}"
        ' The single-record route is the bare controller name, whereas each list route adds an
        ' action segment.
        Return Await Me.GetModelAsync(Of ApplicationLineEventExtraModel)("ApplicationLineEventExtra", querystr).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationLineEventExtraModelListByEventExtraAsync(EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationLineEventExtraModel))
        Dim querystr = $"EventExtra={EventExtra}"
        Return Await Me.GetModelListAsync(Of ApplicationLineEventExtraModel)("ApplicationLineEventExtra/GetApplicationLineEventExtraModelListByEventExtra", querystr).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationLineEventExtraModelListByApplicationLineAsync(ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationLineEventExtraModel))
        Dim querystr = $"ApplicationLine={ApplicationLine}"
        Return Await Me.GetModelListAsync(Of ApplicationLineEventExtraModel)("ApplicationLineEventExtra/GetApplicationLineEventExtraModelListByApplicationLine", querystr).ConfigureAwait(False)
    End Function

    Public Async Function UpdateApplicationLineEventExtraModelAsync(ApplicationLineEventExtraModel As ApplicationLineEventExtraModel) As Task(Of ServerReplyContext)
        Dim sm = Await Me.UpdateModelAsync("ApplicationLineEventExtra", ApplicationLineEventExtraModel).ConfigureAwait(False)
        ' A failed update leaves the model's change tracking untouched, so it still reports as
        ' changed for a later retry.
        If sm.Success Then ApplicationLineEventExtraModel.AcceptAllChanges()
        Return sm
    End Function

    Public Async Function UpdateApplicationLineEventExtraModelListAsync(ApplicationLineEventExtraModels As List(Of ApplicationLineEventExtraModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new ServerReplyContext without contacting the server.
        If ApplicationLineEventExtraModels.Count > 0 Then
            ' Keeps only added, modified or deleted models. If none changed, an empty list is
            ' still sent.
            Dim changedModels = ApplicationLineEventExtraModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim sm = Await Me.UpdateModelListAsync("ApplicationLineEventExtra", changedModels).ConfigureAwait(False)
            If sm.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each m In changedModels
                    m.AcceptAllChanges()
                Next
            End If
            Return sm
        Else
            Return New ServerReplyContext
        End If
    End Function


End Class
