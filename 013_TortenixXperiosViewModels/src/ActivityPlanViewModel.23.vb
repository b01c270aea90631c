' Loads one ActivityPlan record through ActivityPlanProxy, optionally fills its ActivityPlanYear
' children into a companion collection view model, and saves the record back.
' IncludeDependantsMask, stored by GetItemAsync, is shared state: its lowest bit decides whether
' GetLinkedTablesAsync and LoadLinkedTablesAsync touch the year collection. Saving runs the
' before-hook, the proxy update, the after-hook and a lookup refresh, stopping at the first failed
' reply.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.ClientData
Imports System.Threading
Imports System.Threading.Tasks
Partial Public Class ActivityPlanViewModel

#Region "Properties - User Interface"

#Region "Data Handling - Get"

	Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
		' The mask is stored first because LoadLinkedTablesAsync reads it later in this call.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is needed, an empty reply comes back and the current model is left as it
		' is.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
		' Lookups are loaded only when this item has no parent collection.
		If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
		'================================================================================
		'Get this item
		'================================================================================
		BeforeGetItem()
		Dim _DataProxy As New ActivityPlanProxy(Me.UseMaster, False)
		Dim _ServerReply = Await _DataProxy.GetActivityPlanModelAsync(ID, Me.IncludeDependantsMask)
		If _ServerReply.Success = False Then Return _ServerReply.ToServerReplyContext
		' A successful reply with no model is turned into a failure carrying a not-found error.
		If _ServerReply.Model Is Nothing Then
			_ServerReply.ResultInformation = ""
			_ServerReply.Success = False
			_ServerReply.ErrorContext = New ErrorContext(String.Format("ActivityPlan with ID {0} not found", ID), "", "")
			Return _ServerReply.ToServerReplyContext
		End If
		' ItemModel must be set before LoadLinkedTablesAsync, which reads its
		' ActivityPlanYearModels.
		Me.ItemModel = _ServerReply.Model
		' The replies from the linked-table load and the after-hook are not checked; the caller
		' gets the fetch reply.
		Dim _ServerRTn = Await LoadLinkedTablesAsync()
		Dim _AfterReponse = Await AfterGetItemAsync()
		' Modified is cleared last, so changes made while loading do not mark the record as
		' edited.
		Modified = False
		Return _ServerReply.ToServerReplyContext
	End Function

#End Region

#End Region

#Region "Data Handling - Children"

	''' <summary>
	''' Get the child ActivityPlanYear records for the current Activity Plan.
	''' These are placed inside the Activity Plan Model.
	''' </summary>
	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Bit test: a mask of 3 gives 3 And 1 = 1, so children load; a mask of 2 gives 0, so they
		' are skipped.
		If (Me.IncludeDependantsMask And 1) <> 0 Then
			Await ActivityPlanYearViewModelCollection.LoadLookupsAsync()
			Await ActivityPlanYearViewModelCollection.InitialiseDataloadAsync()
			'get items relating to the selected Activity Plan
			Dim _ServerReply = Await ActivityPlanYearViewModelCollection.GetItemsByActivityPlanAsync(Me.ActivityPlan, False)
			Using _ServerReply
				If _ServerReply.Success = False Then
					DisplayErrorMessage("Get child ActivityPlanYear records", _ServerReply.ErrorContext, True, Nothing)
					Return _ServerReply.ToServerReplyContext
				Else
					' The year models are placed on ItemModel, where LoadLinkedTablesAsync reads
					' them.
					Me.ItemModel.ActivityPlanYearModels = _ServerReply.ModelList
				End If
			End Using
		End If

		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	''' <summary>
	''' Load Collection List
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		If (Me.IncludeDependantsMask And 1) <> 0 Then
			Await ActivityPlanYearViewModelCollection.LoadDependantListAsync(Me.ItemModel.ActivityPlanYearModels)
			ActivityPlanYearViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LoadingRecordList)
		End If
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

#End Region

#Region "Data Handling - Save"

	Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
		' The before-hook can stop the save by returning a failed reply.
		Dim _ServerReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
		If _ServerReply.Success = False Then Return _ServerReply
		'================================================================================
		'Does all the saving of data to the web server
		'================================================================================
		Dim _DataProxy As New ActivityPlanProxy(Me.UseMaster, False)
		_ServerReply = Await _DataProxy.UpdateActivityPlanModelAsync(Me.ItemModel)
		If _ServerReply.Success = False Then Return _ServerReply
		_ServerReply = Await Me.AfterUpdateUserCodeAsync()
		If _ServerReply.Success = False Then Return _ServerReply
		Modified = False
		' The lookup refresh result is not checked; the after-hook reply is returned.
		Await UpdateLKDataAsync(_DataProxy)
		Return _ServerReply
	End Function

#End Region

End Class
