Imports System.ComponentModel
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Task view model collection that handles displaying of the task list.  This class should be derived by
''' view models that require a list of tasks.
''' </summary>
Partial Public MustInherit Class TaskViewModelCollection
	Inherits UpdateableViewModel
	Implements ITaskViewModelCollection

#Region "Private Data Members"

#End Region

#Region "Protected Data Members"

	''' <summary>
	'''   Parent container view-model.
	''' </summary>
	Protected Property ParentContainerViewModel As IContainerViewModel

#End Region

#Region "Public Properties"

#End Region

#Region "Public Methods"

#End Region

#Region "Asynchronous Public Methods"

#End Region

#Region "Overrides"

	''' <summary>
	'''   Generic function that initialises the task collection.  Should be called prior to any queries being sent to the device
	'''   to remove stale data from the tasklist collection.
	'''   Does not provide any function in the base collection view-model, it is provided to allow a higher level entity
	'''   such as the StartTaskLoadAsync to cycle through all task types.
	''' </summary>
	Protected Friend Overridable Async Function InitialiseTaskCollectionAsync() As Task(Of ServerReplyContext)

		Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

	End Function

#End Region

#Region "Private Functions"

#End Region

End Class
