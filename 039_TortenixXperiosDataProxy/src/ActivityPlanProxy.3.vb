' Fetches lists of activity plan models filtered by one Guid key, plus a pupil-progress list, and
' saves an edited plan, all through the inherited GetModelListAsync and UpdateModelAsync helpers.
' Each list method pairs a fixed "ActivityPlan/..." route with a query string it builds itself, so
' a new filter needs only one more such pair. The update method calls AcceptAllChanges only when
' the server reports success.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Net.Http
Imports System.Net.Http.Headers

Imports Newtonsoft
Imports Newtonsoft.Json

Imports System.Text.Json

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy


#Region "List Retrieval"

    Public Async Function GetActivityPlanModelListByGroupIDAsync(GroupID As Guid, ActivityPlanDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlanModel))
        ' The Guid is interpolated in its hyphenated "D" form and the mask as a plain decimal,
        ' e.g. GroupID=<guid>&ActivityPlanDependantsMask=3, with no URL encoding.
        Dim Uri As String = $"GroupID={GroupID}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByGroupID", Uri).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanModelListByLedgerCodeAsync(LedgerCode As Guid, ActivityPlanDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlanModel))
        Dim Uri As String = $"LedgerCode={LedgerCode}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
        ' Same pattern as the group lookup; only the query key and the route suffix differ, and
        ' both must name the same filter.
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByLedgerCode", Uri).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanModelListByServiceTypeAsync(ServiceType As Guid, ActivityPlanDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlanModel))
        Dim Uri As String = $"ServiceType={ServiceType}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByServiceType", Uri).ConfigureAwait(False)
    End Function


    Public Async Function ProgressPupilsAsync() As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlan_ProgressPupilsModel))
        ' There is no filter and no mask, so the query string is empty and the route alone picks
        ' the data.
        Dim Uri As String = $""
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ActivityPlan_ProgressPupilsModel)("ActivityPlan/ProgressPupils", Uri).ConfigureAwait(False)
    End Function

    Public Async Function GetActivityPlanModelListByVATCodeAsync(VATCode As Guid, ActivityPlanDependantsMask As Int32) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlanModel))
        Dim Uri As String = $"VATCode={VATCode}&ActivityPlanDependantsMask={ActivityPlanDependantsMask}"
        Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ActivityPlanModel)("ActivityPlan/GetActivityPlanModelListByVATCode", Uri).ConfigureAwait(False)
    End Function

#End Region 'Customised List Retrieval routines

#Region "Model Update"


    Public Async Function UpdateActivityPlanModelAsync(ActivityPlanModel As Tortenix.Xperios.Models.ActivityPlanModel) As Task(Of ServerReplyContext)
        ' With ConfigureAwait(False), the lines after this await may resume on a thread-pool
        ' thread rather than the caller's context.
        Dim ServerReply As ServerReplyContext = Await Me.UpdateModelAsync(Of Tortenix.Xperios.Models.ActivityPlanModel)("ActivityPlan", ActivityPlanModel).ConfigureAwait(False)
        ' When the update fails, AcceptAllChanges is not called and the model is left as the
        ' caller passed it.
        If ServerReply.Success Then
            ActivityPlanModel.AcceptAllChanges()
        End If
        Return ServerReply
    End Function

#End Region 'Model Update

End Class
