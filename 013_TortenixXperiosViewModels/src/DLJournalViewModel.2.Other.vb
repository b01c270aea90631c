Imports System.ComponentModel.DataAnnotations
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLJournalViewModel
	Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		' A new proxy is set only when no item model exists yet, so an already loaded item keeps
		' its current proxy.
		If (ItemModel Is Nothing) Then
			MyBase.LKDataProxy = New DLJournalProxy()
		End If

		Return Await LKDLJournalViewModel.GetItemAsync(ID, IncludeDependantsMask)


	End Function


	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' The linked-table load runs through TaskRunner rather than being awaited directly.
		Return Await TaskRunner(AddressOf LoadLinkedTablesAsync)
	End Function

	''' <summary>
	''' This entry has no linked tables, so the load always reports success.
	''' </summary>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		Return New ServerReplyContext() With {.Successful = True}
	End Function


	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		' Saving is delegated entirely to the lookup view model.
		Return Await LKDLJournalViewModel.SaveChangesAsync()
	End Function

	Public Async Function UpdateLKDataAsync(ByVal DLJournalProxy As DLJournalProxy) As Task
		' The lookup view model is created on demand, so the update below always has a target.
		If LKViewModel Is Nothing Then InitLookupViewModel()
		' The caption is set before the await so that it shows while the data loads.
		PaginationCaption = ItemProgressCaption

		Await LKDLJournalViewModel.UpdateDataAsync(DLJournalProxy)

		ComplexVmListNotify("PaginationCaption")
		' Freshly loaded data is not a user edit, so the modified flag is reset.
		Modified = False
		' PropertyModified must run before the assignment below, while ItemModel still holds the
		' previous model.
		Me.PropertyModified(NameOf(ItemModel), ItemModel, LKDLJournalViewModel.LKDLJournalModel, True)
		' From here the item model is the lookup's model object, so later edits write to it.
		ItemModel = LKDLJournalViewModel.LKDLJournalModel

		' The whole model was replaced, so every field is re-raised for bindings to reread.
		' Labels, visibility and formatted values are not re-raised here.
		RaisePropertyChanged("AcademicYear")
		RaisePropertyChanged("AcademicYearTerm")
		RaisePropertyChanged("TransDate")
		RaisePropertyChanged("TransNo")
		RaisePropertyChanged("TransID")
		RaisePropertyChanged("Debtor")
		RaisePropertyChanged("Narrative")
		RaisePropertyChanged("TransValue")
		RaisePropertyChanged("InvoiceTransID")

	End Function

End Class
