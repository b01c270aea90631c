' Fills the collection with service-type models fetched by one of four Guid filters. Each method
' awaits the filtered list from the proxy, hands the reply and ClearList to LoadListAsync, then
' returns that same reply to the caller. Lookups load only after the list and only when
' IsDependancyViewModel is False.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventServiceTypeViewModelCollection


#Region "Data Loading"

	Public Async Function GetItemsByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
		' A new proxy is built on every call, using the collection's UseMaster setting and False
		' as its second argument.
		Dim Response = Await New ConsultationEventServiceTypeProxy(Me.UseMaster, False).GetConsultationEventServiceTypeModelListByAuditionAsync(Audition)
		Await LoadListAsync(Response, ClearList)
		' LoadLookupsAsync's result overwrites LookupsLoaded here; when IsDependancyViewModel is
		' True, LookupsLoaded keeps its earlier value.
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return Response
	End Function

	Public Async Function GetItemsByCentreIDAsync(CentreID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
		Dim Response = Await New ConsultationEventServiceTypeProxy(Me.UseMaster, False).GetConsultationEventServiceTypeModelListByCentreIDAsync(CentreID)
		Await LoadListAsync(Response, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return Response
	End Function

	Public Async Function GetItemsByConsultationEventAsync(ConsultationEvent As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
		Dim Response = Await New ConsultationEventServiceTypeProxy(Me.UseMaster, False).GetConsultationEventServiceTypeModelListByConsultationEventAsync(ConsultationEvent)
		Await LoadListAsync(Response, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return Response
	End Function

	''' <summary>
	''' This follows the same flow as the other loaders and differs only in the proxy method and the
	''' EventID filter.
	''' </summary>
	Public Async Function GetItemsByEventIDAsync(EventID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
		Dim Response = Await New ConsultationEventServiceTypeProxy(Me.UseMaster, False).GetConsultationEventServiceTypeModelListByEventIDAsync(EventID)
		Await LoadListAsync(Response, ClearList)
		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await LoadLookupsAsync()
		End If
		Return Response
	End Function
#End Region


End Class
