' Fetches request connection models from the server through a RequestConnectionProxy and turns
' them into this collection's view models. Each method creates a proxy with the collection's
' UseMaster setting, awaits one fetch, and disposes the proxy when its Using block ends. The
' single-item and filtered-list methods then load lookups, unless the collection is a dependency
' view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
	Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
		Dim RM As ServerModelReplyContext(Of RequestConnectionModel) = Nothing

		Using D As New RequestConnectionProxy(UseMaster:=Me.UseMaster)
			RM = Await D.GetRequestConnectionModelAsync(ID)
		End Using
		' A failed reply, or a reply without a model, leaves the current list untouched, and the
		' reply is still returned to the caller.
		If RM.Success Then
			If RM.Model IsNot Nothing Then
				Me.VmList.Clear()

				Dim VM As New RequestConnectionViewModel(Me, True, RM.Model)

				Await VM.InitialiseDataloadAsync
				If Me.IsDependancyViewModel = False Then
					Me.LookupsLoaded = Await Me.LoadLookupsAsync
				End If

				' Both list names are raised so that bindings to either the full list or the
				' filtered list refresh.
				Me.RaisePropertyChanged("VmList")
				Me.RaisePropertyChanged("VmFilteredList")
			End If
		End If
		Return RM
	End Function

	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim RM As ServerModelListReplyContext(Of RequestConnectionModel) = Nothing
		Using D As New RequestConnectionProxy(UseMaster:=Me.UseMaster)
			RM = Await D.GetRequestConnectionModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
			' Offset = 0 is True only for the first page, so a call with Offset 20 passes False,
			' the same value ClearList defaults to in the methods below.
			Await Me.LoadListAsync(RM, Offset = 0)

			Return RM.ToServerReplyContext
		End Using

	End Function

	Public Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
		Dim RM As ServerModelListReplyContext(Of RequestConnectionModel)

		Using D As New RequestConnectionProxy(UseMaster:=Me.UseMaster)
			RM = Await D.GetRequestConnectionModelListByActivityPlanAsync(ActivityPlan)

			' ClearList defaults to False, so the list is cleared before loading only when the
			' caller asks for it.
			Await Me.LoadListAsync(RM, ClearList)

			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync
			End If
		End Using

		Return RM
	End Function

	Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
		Dim RM As ServerModelListReplyContext(Of RequestConnectionModel)

		Using D As New RequestConnectionProxy(UseMaster:=Me.UseMaster)
			RM = Await D.GetRequestConnectionModelListByContactIDAsync(ContactID)

			Await Me.LoadListAsync(RM, ClearList)

			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync
			End If
		End Using

		Return RM
	End Function

End Class
