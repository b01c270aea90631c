Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection
  Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModel)


#Region "Constructors"
  'Other Constructors are already done in ViewModelBase or ListBaseViewModelCollection

  ''' <summary>
  ''' For use by VMs with no Parent ViewModel or IDependancy ViewModels (ParentViewModel Not explicitly required, so can be called without that parameter)
  ''' Presumably subclassed ViewModels will just refer to Wrapper Model for creation
  ''' </summary>
  ''' 
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' For use only by Independent DocumentView or PopUpControl ViewModels (Optional parameter for ParentViewModel)
  ''' </summary>
  ''' 
  Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing  ' Apparently there's no benefit in functionvbue setting, as just 'doesn't work', must be done seperately  
    IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    ' Called last, so initialisation sees the parent links already set.
    InitialiseViewModel()

  End Sub

  ''' <summary>
  ''' For use by Dependancy Views and Dependancy ViewModels (ParentViewModel Optional, defaults of ParentModel). Explicit call required
  ''' </summary>
  ''' 
  Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    ' Set links to Parent ViewModels
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Without an explicit ParentViewModel, the updateable parent also serves as ParentViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()

  End Sub

#End Region

#Region "LoadList Methods"

  Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel)) As Task

    ' Clearing first makes a reload replace the rows instead of appending to them.
    VmList.Clear()

    For Each ItemModel As Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel In ModelList
      ' Each record is awaited in turn, so records load one at a time in list order. ModelList
      ' must not be Nothing, since For Each over Nothing throws.
      Await (New Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
    Next

    RaisePropertyChanged("VmList")
    ' Runs only after every record has loaded; with an empty ModelList the list is still raised
    ' and refreshed, just empty.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  End Function

#End Region

End Class
