' Client-side proxy for event-category relationship records. Each method builds a route under
' "EventCategoryRelationship" and a query string or payload, passes them to the inherited
' TortenixBaseProxy helpers and returns their reply. The constructors only set the inherited API
' key, master-database and unauthorised-service flags, which those helpers read later. The update
' methods call AcceptAllChanges on the sent models only after the server reports success, so
' change tracking stays in step with what was saved.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class EventCategoryRelationshipProxy : Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' With an API key the unauthorised service defaults to True, whereas the key-less overload
    ''' below defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
    Public Async Function GetEventCategoryRelationshipModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel))
        ' Booleans format as words, so the default arguments give the query
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
 ("EventCategoryRelationship/GetEventCategoryRelationshipModelList", _
 String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)).ConfigureAwait(False)
    End Function
    Public Async Function GetEventCategoryRelationshipModelAsync(ByVal ActivityCategoryRelationship As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel))
        ' The single-record lookup uses the bare route, with the Guid written in its default
        ' hyphenated form under the name ActivityCategoryRelationship.
        Return Await GetModelAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
 ("EventCategoryRelationship", _
 String.Format("ActivityCategoryRelationship={0}", ActivityCategoryRelationship)).ConfigureAwait(False)
    End Function
    Public Async Function GetEventCategoryRelationshipModelListByActivityCategoryAsync(ByVal ActivityCategory As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel))
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
 ("EventCategoryRelationship/GetEventCategoryRelationshipModelListByActivityCategory", _
 String.Format("ActivityCategory={0}", ActivityCategory)).ConfigureAwait(False)
    End Function
    Public Async Function GetEventCategoryRelationshipModelListByEventIDAsync(ByVal EventID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel))
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
 ("EventCategoryRelationship/GetEventCategoryRelationshipModelListByEventID", _
 String.Format("EventID={0}", EventID)).ConfigureAwait(False)
    End Function
    Public Async Function UpdateEventCategoryRelationshipModelAsync(ByVal EventCategoryRelationshipModel As Tortenix.Xperios.Models.EventCategoryRelationshipModel) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
 ("EventCategoryRelationship", _
 EventCategoryRelationshipModel).ConfigureAwait(False)
        ' Accepting changes only on success leaves a model from a failed save still marked as
        ' changed, so it can be sent again.
        If Reply.Success Then
            EventCategoryRelationshipModel.AcceptAllChanges()
        End If
        Return Reply
    End Function
    Public Async Function UpdateEventCategoryRelationshipModelListAsync(ByVal EventCategoryRelationshipModels As List(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel)) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' An empty list returns a new ServerReplyContext without contacting the server; a Nothing
        ' list would throw on Count.
        If EventCategoryRelationshipModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; if none qualify, the update call
            ' still goes out with an empty list.
            Dim NewList As List(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) = (From m In EventCategoryRelationshipModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of Tortenix.Xperios.Models.EventCategoryRelationshipModel) _
                ("EventCategoryRelationship", _
         NewList).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent are accepted; unchanged ones were never in
                ' NewList and keep their state.
                For Each m In NewList
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        Else
            Return New ServerReplyContext
        End If
    End Function
End Class
