' Fetches the pupil summary rows for one hire from the server and turns each returned model into a
' Hire_SelectPupilSummaryViewModel owned by this list collection. GetItemsAsync drives the flow:
' it calls the hire proxy, hands the reply to LoadListAsync, then returns that same reply so
' callers can check its outcome. The parameterised constructors record the parent view models
' before running InitialiseViewModel and then DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.Events
Imports Tortenix.Core.Helpers
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Public Class Hire_SelectPupilSummaryViewModelCollection
	Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Hire_SelectPupilSummaryViewModel)

	''' <summary>
	''' Unlike the other constructors, this one sets no parents and calls neither
	''' InitialiseViewModel nor DefineMenuToolBar.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		MyBase.New()
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		Me.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.New()
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel

		' When no separate ParentViewModel is passed, the updateable parent fills both roles, so
		' both properties refer to the same object.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Function Add(Hire_SelectPupilSummaryModel As Hire_SelectPupilSummaryModel) As Hire_SelectPupilSummaryViewModel
		''' ''---------------------------------------------------------------
		''' <summary>
		'''   Add an item to the Collection.</summary>
		''' <param name="Hire_SelectPupilSummaryModel">
		'''   The Item to add to the Collection.</param>
		'''---------------------------------------------------------------
		Dim VmEntry As Hire_SelectPupilSummaryViewModel

		' The entry is built with this collection as its owner, as LoadListAsync does, but
		' InitialiseDataloadAsync is not awaited here.
		VmEntry = New Hire_SelectPupilSummaryViewModel(Me, True)
		VmEntry.ItemModel = Hire_SelectPupilSummaryModel
		Return VmEntry

	End Function

	''' ''---------------------------------------------------------------
	''' <summary>
	'''   Populate the pupil summary collection.</summary>
	'''---------------------------------------------------------------
	Public Async Function GetItemsAsync(HireID As Guid) As Task(Of ServerModelListReplyContext(Of Hire_SelectPupilSummaryModel))
		Dim ServerReply As ServerModelListReplyContext(Of Hire_SelectPupilSummaryModel)

		' A new proxy is created on each call, with UseMaster passed through.
		ServerReply = Await New HireProxy(Me.UseMaster, False).SelectPupilSummaryAsync(HireID)
		Await Me.LoadListAsync(ServerReply)
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Hire_SelectPupilSummaryModel)) As Task

		''' ''---------------------------------------------------------------
		''' <summary>
		'''   Load the Collection.</summary>
		''' <param name="ServerReply">
		'''   The server reply to load.</param>
		'''---------------------------------------------------------------
		Dim VmEntry As Hire_SelectPupilSummaryViewModel

		' On a failed reply the current list is left untouched, and only the refresh at the end
		' runs.
		If ServerReply.Success Then
			Me.VmList.Clear()

			For Each HireDetailModel As Hire_SelectPupilSummaryModel In ServerReply.ModelList
				VmEntry = New Hire_SelectPupilSummaryViewModel(Me, True)
				VmEntry.ItemModel = HireDetailModel

				' Entries load one at a time, because each InitialiseDataloadAsync finishes before
				' the next model is taken.
				Await VmEntry.InitialiseDataloadAsync()
			Next

			MyBase.RaisePropertyChanged("vmList")

		End If

		' Runs whether or not the reply succeeded, and sets the current record through
		' SetCurrency.
		MyBase.RefreshCollectionList(SetCurrentRecordEnum.SetCurrency)
	End Function

End Class
