' Holds the term view models for a fee calculation and rebuilds them from a list of models. One
' constructor stands alone; the other ties the list to a root and a parent view model.
Imports Tortenix.Xperios.Core

Public Class GroupMember_FeeCalculation_TermNoViewModelCollection
	Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculation_TermNoViewModel)

	Public Sub New()
		Me.IsDependancyViewModel = False
		InitialiseViewModel()
	End Sub

	Public Sub New(RootViewModel As IUpdateableViewModel,
				   ParentViewModel As IUpdateableViewModel)

		'**************************************************************************************************
		' <new>
		' Summary:
		'	Creates a ViewModel instance
		'	
		' Arguments:
		'
		' Returns:
		'	New instance
		'
		' </new>
		'**************************************************************************************************

		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = False

		InitialiseViewModel()

	End Sub

	Protected Friend Async Function LoadListAsync(ModelList As List(Of Models.GroupMember_FeeCalculation_TermNoModel)) As Task

		Me.VmList.Clear()
		For Each lm In ModelList
			' The constructor attaches each new item to VmList, and the item gets its model from
			' the initializer afterwards. Items load one at a time before VmList is announced and
			' the first record is made current.
			Dim lvm = New GroupMember_FeeCalculation_TermNoViewModel(Me, True) With {.ItemModel = lm}
			Await lvm.InitialiseDataloadAsync
		Next

		'Has to be done to support anything with a RefernecePropertyName
		RaisePropertyChanged("VmList")

		Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

	End Function

End Class
