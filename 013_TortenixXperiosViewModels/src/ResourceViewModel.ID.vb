' Loads one resource into this view model. The ID overload stores the ID, then calls the
' parameterless overload, which fetches only when UpdateRequiredAsync allows it, running lookups
' and the before/after hooks around the proxy call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ResourceViewModel
	Implements IActivityServiceViewModel
	Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Set first because the other overload reads Me.ID.
		Me.ID = ID
		Return Await GetItemAsync(IncludeDependantsMask)

	End Function
	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim result As ServerModelReplyContext(Of ResourceModel)
		Me.IncludeDependantsMask = IncludeDependantsMask
		If Await Me.UpdateRequiredAsync Then
			LookupsLoaded = Await LoadLookupsAsync()
			BeforeGetItem()

			result = Await New ResourceProxy(UseMaster).GetResourceModelAsync(ID)
			If result.Success Then
				' A successful reply with no model becomes a failure with a not-found error.
				If result.Model Is Nothing Then
					result.ResultInformation = ""
					result.Success = False
					result.ErrorContext = New ErrorContext(String.Format("Resource with ID {0} not found", ID), "", "")
					Return result.ToServerReplyContext
				End If
				Me.ItemModel = result.Model
				Await LoadLinkedTablesAsync()
				Await AfterGetItemAsync()
				' Reset after the hooks so the freshly loaded item starts unmodified.
				Modified = False
			End If

			Return result.ToServerReplyContext
		End If
		' No update needed: an empty reply, current model kept.
		Return New ServerReplyContext
	End Function
	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
		' Built once; later calls return an empty reply without querying.
		If Me.LKViewModel Is Nothing Then
			Using SQL As New ResourceProxy(UseMaster)
				Dim LoadRes = Await SQL.ResourceLookupItemAsync(ID)
				If LoadRes.Success Then
					Me.LKViewModel = New LKResourceViewModel() With {.LKResourceModel = LoadRes.Model}
					Await Me.LoadLookupsAsync
				End If
				Return LoadRes
			End Using
		End If
		Return New ServerReplyContext
	End Function
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		' Nothing to load; completes at once.
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

End Class
