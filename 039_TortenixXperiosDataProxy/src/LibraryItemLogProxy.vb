' Sends library item log records to and from a server: reading one or many, saving changes, and
' recording that a contact opened an item. Read methods build a body of key=value pairs joined by
' "&" and pass it with a route to the inherited GetModelAsync or GetModelListAsync. Saves go
' through the inherited UpdateModelAsync or UpdateModelListAsync and, only when the reply reports
' success, call AcceptAllChanges on the sent models. LogViewing builds a new log model and saves
' it through the single-model save path. Constructors set the inherited API key, master database
' and unauthorised-service flags.
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LibraryItemLogProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The unauthorised service defaults to True here but to False in the constructor without an
    ''' API key.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetLibraryItemLogModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LibraryItemLogModel))
        ' With the defaults this gives "IncludeArchive=False&Offset=0&Take=10000", since Booleans
        ' format as True or False.
        Dim Body As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of LibraryItemLogModel)("LibraryItemLog/GetLibraryItemLogModelList", Body).ConfigureAwait(False)
    End Function

    Public Async Function GetLibraryItemLogModelAsync(LibraryItemLog As Guid) As Task(Of ServerModelReplyContext(Of LibraryItemLogModel))
        Dim Body As String = $"LibraryItemLog={LibraryItemLog}"

        Return Await GetModelAsync(Of LibraryItemLogModel)("LibraryItemLog", Body).ConfigureAwait(False)
    End Function

    Public Async Function GetLibraryItemLogModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of LibraryItemLogModel))
        Dim Body As String = $"ContactID={ContactID}"

        Return Await GetModelListAsync(Of LibraryItemLogModel)("LibraryItemLog/GetLibraryItemLogModelListByContactID", Body).ConfigureAwait(False)
    End Function

    Public Async Function GetLibraryItemLogModelListByLibraryItemAsync(LibraryItem As Guid) As Task(Of ServerModelListReplyContext(Of LibraryItemLogModel))
        Dim Body As String = $"LibraryItem={LibraryItem}"

        Return Await GetModelListAsync(Of LibraryItemLogModel)("LibraryItemLog/GetLibraryItemLogModelListByLibraryItem", Body).ConfigureAwait(False)
    End Function

    Public Async Function UpdateLibraryItemLogModelAsync(LibraryItemLogModel As LibraryItemLogModel) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = Await UpdateModelAsync(Of LibraryItemLogModel)("LibraryItemLog", LibraryItemLogModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed save the model still reports its
        ' pending changes and can be sent again.
        If Result.Success Then LibraryItemLogModel.AcceptAllChanges()

        Return Result
    End Function

    Public Async Function UpdateLibraryItemLogModelListAsync(LibraryItemLogModels As List(Of LibraryItemLogModel)) As Task(Of ServerReplyContext)
        ' An empty list skips the server entirely and returns a new ServerReplyContext.
        If LibraryItemLogModels.Count > 0 Then

            ' Only added, modified or deleted models are sent, so unchanged entries add nothing to
            ' the request.
            Dim ModifiedList As List(Of LibraryItemLogModel) = LibraryItemLogModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList

            Dim Result As ServerReplyContext = Await UpdateModelListAsync(Of LibraryItemLogModel)("LibraryItemLog", ModifiedList).ConfigureAwait(False)
            If Result.Success Then
                ' Only the models actually sent have their changes accepted.
                For Each Model In ModifiedList
                    Model.AcceptAllChanges()
                Next
            End If
            Return Result
        End If

        Return New ServerReplyContext
    End Function

    Public Async Function LogViewing(LibraryItem As Guid, ContactID As Guid) As Task(Of ServerModelReplyContext(Of LibraryItemLogModel))
        Dim Return_Context = New ServerModelReplyContext(Of LibraryItemLogModel)

        ' Each viewing gets a fresh key, the local open time and a rating of 0.
        Dim LogModel As New LibraryItemLogModel With {
            .LibraryItemLog = Guid.NewGuid,
            .LibraryItem = LibraryItem,
            .ContactID = ContactID,
            .OpenDateTime = Date.Now,
            .Rating = 0
            }

        ' The model is attached before saving, so the caller receives it even when the save fails.
        Return_Context = New ServerModelReplyContext(Of LibraryItemLogModel) With {.Model = LogModel}

        ' Because this uses the single-model save, a successful save also accepts the new model's
        ' changes.
        Dim UpdateResult As ServerReplyContext = Await UpdateLibraryItemLogModelAsync(LogModel).ConfigureAwait(False)

        If UpdateResult.Success = False Then
            Return_Context.SetError(UpdateResult.ErrorContext, "")
        End If

        Return Return_Context
    End Function
End Class
