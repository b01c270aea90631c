' Fetches lists of ConsultationEventServiceTypeModel records filtered by one Guid key. Each method
' builds a server path and a single Name=value parameter, then hands both strings to the inherited
' GetModelListAsync and returns its reply unchanged, so sending, parsing and error handling belong
' to the base proxy. The methods share no state and may be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
  Inherits TortenixBaseProxy

  Public Async Function GetConsultationEventServiceTypeModelListByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    ' Parameters are sent as Name=value text. The Guid uses its default 36-character
    ' hyphenated form, for example ActivityPlan=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx.
    Dim RequestServiceMethodParams = $"ActivityPlan={ActivityPlan}"
    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronization context, and the base reply is passed through as is.
    Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByActivityPlan", RequestServiceMethodParams).ConfigureAwait(False)
  End Function
  Public Async Function GetConsultationEventServiceTypeModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    ' In every method the parameter name equals the part of the path after "By", so adding a
    ' lookup means keeping both in step.
    Dim RequestServiceMethodParams = $"Audition={Audition}"
    Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByAudition", RequestServiceMethodParams).ConfigureAwait(False)
  End Function
  Public Async Function GetConsultationEventServiceTypeModelListByCentreIDAsync(CentreID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim RequestServiceMethodParams = $"CentreID={CentreID}"
    ' The two literals join into one path ending in
    ' GetConsultationEventServiceTypeModelListByCentreID, the same form as the other lookups.
    Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServi" &
                              "ceTypeModelListByCentreID", RequestServiceMethodParams).ConfigureAwait(False)
  End Function
  Public Async Function GetConsultationEventServiceTypeModelListByConsultationEventAsync(ConsultationEvent As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim RequestServiceMethodParams = $"ConsultationEvent={ConsultationEvent}"
    Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByConsultationEvent", RequestServiceMethodParams).ConfigureAwait(False)
  End Function
  Public Async Function GetConsultationEventServiceTypeModelListByEventIDAsync(EventID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim RequestServiceMethodParams = $"EventID={EventID}"
    Return Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByEventID", RequestServiceMethodParams).ConfigureAwait(False)
  End Function

End Class
