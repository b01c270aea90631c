' Client-side proxy for the server's Event endpoints. Query methods build a query string and pass
' it, with an "Event/..." route, to base-class list fetchers. Update methods send models through
' the base class and call AcceptAllChanges only after the server reports success. Sync methods
' hand off to shared sync helpers, and the single-record sync call reuses the list version.
Imports Tortenix.Xperios.Core
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy


#Region "EventModel"


    Public Async Function SelectMyEventsAsync(TeacherID as Guid, AcademicYear as Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.Event_SelectMyEventsModel))
        ' Guid values interpolate as hyphenated hex, so they need no URL escaping, unlike the
        ' string code below.
        Dim Querystring = $"TeacherID={TeacherID}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.Event_SelectMyEventsModel)("Event/SelectMyEvents", Querystring).ConfigureAwait(False)

    End Function

#End Region

    Public Async Function GetEventModelListByVATCodeAsync(VATCode as Guid, EventDependantsMask as Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventModel))
        Dim Querystring = $"VATCode={VATCode}&EventDependantsMask={EventDependantsMask}"
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventModel)("Event/GetEventModelListByVATCode", Querystring).ConfigureAwait(False)

    End Function

    Public Async Function GetEventModelListByEventCodeAsync(EventCode as String, EventDependantsMask as Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventModel))
        ' A null EventCode is sent as an empty value ("EventCode=&..."), and reserved characters
        ' are percent-encoded.
        Dim Querystring = $"EventCode={Uri.EscapeDataString(If(EventCode, String.Empty))}&EventDependantsMask={EventDependantsMask}"
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventModel)("Event/GetEventModelListByEventCode", Querystring).ConfigureAwait(False)

    End Function

    Public Async Function UpdateEventModelAsync(EventModel as Tortenix.Xperios.Models.EventModel) as Task(Of ServerReplyContext)
        Dim Result = Await UpdateModelAsync( "Event" ,EventModel ).ConfigureAwait(False)
        ' Change tracking is cleared only on success, so a failed update leaves the model still
        ' marked as changed and it can be resent.
        If Result.Success Then
            EventModel.AcceptAllChanges()
        End If
        Return Result
    End Function

	Public Async Function UpdateEventModelListAsync(EventModels as List(Of Tortenix.Xperios.Models.EventModel)) as Task(Of ServerReplyContext)
        ' An empty input list returns a default ServerReplyContext without any server call.
        If EventModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. A non-empty list with no changes
            ' still produces a call with an empty UpdateList.
            Dim UpdateList = EventModels.Where(Function(m) m.IsAddedOrModified() or m.IsDeleted()).ToList()

            Dim Result = Await UpdateModelListAsync( "Event" ,UpdateList ).ConfigureAwait(False)
            If Result.Success Then
                ' Only the models that were sent have their tracking reset.
                For Each Model In UpdateList
                   Model.AcceptAllChanges()
                Next
            End If
            Return Result
            
        End If
        Return new ServerReplyContext
	End Function


    Public Async Function GetEventToSyncAsync(LastSyncDateTime as DateTime, Offset as Integer, Take as Integer, CustomerID AS Guid, Owner As Guid, SyncSplitMode As Tortenix.Xperios.Core.DataEnums.SyncSplitModeEnum ) As Task(Of ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.EventModel))
        Return Await GetToSyncAsync(Of Tortenix.Xperios.Models.EventModel)( "Event" , LastSyncDateTime, Offset, Take, CustomerID, Owner , SyncSplitMode ).ConfigureAwait(False)

    End Function

    Public Async Function UpdateEventToSyncAsync(RecordInSync As Boolean, EventModel As Tortenix.Xperios.Models.EventModel) As Task(Of ServerReplyContext)
        ' The single model is wrapped in a one-element list, so single and list sync share one
        ' path.
        Return Await UpdateEventListToSyncAsync( RecordInSync , 
            New List(Of Tortenix.Xperios.Models.EventModel) From { EventModel }
         ).ConfigureAwait(False)

    End Function

End Class
