' Wraps server endpoints for consultation event service type models: list queries by study or by
' teacher, saving one model or a list, and sync fetches. Each method builds a route string and,
' where needed, a query string, then awaits an inherited generic helper with ConfigureAwait(False)
' so it does not resume on the caller's context. The save methods clear change tracking only after
' the server reports success, so a failed save leaves pending changes in place for a retry.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
    Inherits TortenixBaseProxy

#Region "Get"

#Region "GetModelListBy"
    'ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByStudy

    Public Async Function GetConsultationEventServiceTypeModelListByStudyAsync(Study As System.Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))


        ' Guid.ToString uses the default hyphenated "D" format, so the value needs no further URL
        ' escaping.
        Dim urlparams = $"Study={Study.ToString}"

        Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByStudy", urlparams).ConfigureAwait(False)


    End Function
    'ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByTeacherID
    Public Async Function GetConsultationEventServiceTypeModelListByTeacherIDAsync(TeacherID As System.Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))

        Dim urlparams = $"TeacherID={TeacherID.ToString}"

        Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByTeacherID", urlparams).ConfigureAwait(False)


    End Function

#End Region

#End Region

#Region "Update"

    Public Async Function UpdateConsultationEventServiceTypeModelAsync(ConsultationEventServiceTypeModel As ConsultationEventServiceTypeModel) As Task(Of ServerReplyContext)

        Dim C = Await UpdateModelAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType", ConsultationEventServiceTypeModel).ConfigureAwait(False)

        ' On failure the model keeps its change state, so calling this again resends the same
        ' edits.
        If C.Success Then
            ConsultationEventServiceTypeModel.AcceptAllChanges()
        End If

        Return C

    End Function

    'ConsultationEventServiceType

    Public Async Function UpdateConsultationEventServiceTypeModelListAsync(ConsultationEventServiceTypeModels As List(Of ConsultationEventServiceTypeModel)) As Task(Of ServerReplyContext)

        If ConsultationEventServiceTypeModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, tmp is empty and
            ' the helper is still called with an empty list.
            Dim tmp = ConsultationEventServiceTypeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim C = Await UpdateModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType", tmp).ConfigureAwait(False)

            If C.Success Then
                ' Only the models that were actually sent have their changes accepted.
                For Each Model In tmp
                    Model.AcceptAllChanges()
                Next
            End If

            Return C
        Else
            ' An empty input list makes no server call and returns a new default reply.
            Return New ServerReplyContext
        End If


    End Function
#End Region

#Region "GetToSync"
    'ConsultationEventServiceType

    Public Async Function GetConsultationEventServiceTypeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As System.Guid, Owner As System.Guid, 
                                                           SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ConsultationEventServiceTypeModel))


        ' Every argument passes straight through to the base helper unchanged.
        Return Await GetToSyncAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)


    End Function


    Public Async Function UpdateConsultationEventServiceTypeToSyncAsync(RecordInSync As Boolean, ConsultationEventServiceTypeModel As ConsultationEventServiceTypeModel) As Task(Of ServerReplyContext)



        ' Wraps the single model in a one-element list, so one model and many models share the
        ' same path.
        Return Await UpdateConsultationEventServiceTypeListToSyncAsync(RecordInSync, New List(Of ConsultationEventServiceTypeModel) From {ConsultationEventServiceTypeModel}).ConfigureAwait(False)


    End Function

#End Region

End Class
