' Wraps a list of fee-calculation activity-number models in item view models for binding.
' LoadListAsync empties VmList and builds one item per model, passing this collection and True. It
' awaits each item's data load in turn. Then it signals that VmList changed and refreshes the list
' with the first record current.
Imports Tortenix.Xperios.Core

#Region "Collection & list level code - not editable"
''' <summary>
''' ViewModel list class for the GroupMember_FeeCalculation_ActivityNos Model.
''' </summary>
Public Class GroupMember_FeeCalculation_ActivityNoViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculation_ActivityNoViewModel)

  Public Sub New()
    MyBase.New()
    MyBase.IsDependancyViewModel = False

    InitialiseViewModel()
  End Sub

  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
    MyBase.SetRootViewModel(RootViewModel)
    MyBase.ParentViewModel = ParentViewModel
    MyBase.ComplexViewModel = False

    InitialiseViewModel()
  End Sub

  Protected Friend Async Function LoadListAsync(ModelList As List(Of Models.GroupMember_FeeCalculation_ActivityNoModel)) As Task
    Me.VmList.Clear()

    For Each ModelRecord As Models.GroupMember_FeeCalculation_ActivityNoModel In ModelList
      Dim NewRecord As New GroupMember_FeeCalculation_ActivityNoViewModel(Me, True) With {.ItemModel = ModelRecord}
      Await NewRecord.InitialiseDataloadAsync()
    Next

    RaisePropertyChanged(NameOf(Me.VmList))

    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function

End Class
#End Region
