' Wraps the base proxy's generic get, list and update calls for event-category relationship
' records. Each method builds a query string or model payload from its arguments and passes it to
' the base proxy with a route and the optional UseMaster flag. Read methods return the base
' proxy's reply as is. The two update methods call AcceptAllChanges only after a successful reply,
' so local change tracking matches what the server accepted.
Imports Tortenix.Core
Imports Tortenix.Models
Public Class EventCategoryRelationshipProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the inherited APIKey; the parameterless constructor leaves it as the base class has it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetEventCategoryRelationshipListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventCategoryRelationshipModel))
        ' Boolean formats as True or False, so arguments (True, 0, 50) give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim qs As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship/GetEventCategoryRelationshipListAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventCategoryRelationshipAsync(ByVal ActivityCategoryRelationship As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventCategoryRelationshipModel))
        Dim qs As String = String.Format("ActivityCategoryRelationship={0}", ActivityCategoryRelationship)
        ' Single-record reads use the bare "EventCategoryRelationship" route, while the list reads
        ' add an action segment to it.
        Return Await GetAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventCategoryRelationshipByActivityCategoryAsync(ByVal ActivityCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventCategoryRelationshipModel))
        Dim qs As String = String.Format("ActivityCategory={0}", ActivityCategory)
        Return Await GetListAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship/GetEventCategoryRelationshipByActivityCategoryAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventCategoryRelationshipByEventIDAsync(ByVal EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventCategoryRelationshipModel))
        Dim qs As String = String.Format("EventID={0}", EventID)
        Return Await GetListAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship/GetEventCategoryRelationshipByEventIDAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateEventCategoryRelationshipAsync(ByVal EventCategoryRelationshipModel As EventCategoryRelationshipModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship", EventCategoryRelationshipModel, UseMaster).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same model can be sent again.
        If reply.Success Then
            EventCategoryRelationshipModel.AcceptAllChanges()
        End If
        Return reply
    End Function

    Public Async Function UpdateEventCategoryRelationshipListAsync(ByVal EventCategoryRelationshipModels As List(Of EventCategoryRelationshipModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list skips the server and returns a new default ServerReplyContext; a list that
        ' is Nothing throws when Count is read.
        If EventCategoryRelationshipModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list is
            ' still sent to the server.
            Dim exportList As List(Of EventCategoryRelationshipModel) = (From m As EventCategoryRelationshipModel In EventCategoryRelationshipModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim reply As ServerReplyContext = Await UpdateListAsync(Of EventCategoryRelationshipModel)("EventCategoryRelationship", exportList, UseMaster).ConfigureAwait(False)
            If reply.Success Then
                ' Only the models that were sent accept their changes; unchanged models in the
                ' input list are left as they are.
                For Each category As EventCategoryRelationshipModel In exportList
                    category.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext()
        End If
    End Function

End Class
