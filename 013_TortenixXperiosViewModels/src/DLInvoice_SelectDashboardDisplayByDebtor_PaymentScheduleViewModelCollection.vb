' Holds the payment-schedule item view models for a debtor dashboard and fills them from a list of
' models. Three constructors fix how the collection is parented: with no parent for the designer,
' with a container only, or as a dependency collection with an updateable parent and a container.
' LoadListAsync rebuilds VmList, where each new item adds itself during construction, receives its
' model and is initialised before the next one is created, and change notification and
' RefreshCollectionList follow once every item is in.
#Region "Imports"

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

Public Class DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection
  Inherits ListBaseViewModelCollection(Of DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModel)

#Region "Create a collection without a parent"
  Public Sub New()
    '----------------------------------------------------------------------------------------------------
    ' The default constructor is used when calling from the XAML editor
  End Sub
#End Region

#Region "Creates a collection with a Container as its parent"
  ''' <summary>
  ''' Creates a collection with a Container as its parent
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    '----------------------------------------------------------------------------------------------------
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    ' A container-parented collection has no updateable or parent view model and is flagged as not
    ' a dependency, while the dependency constructor does not assign this flag.
    MyBase.IsDependancyViewModel = False
    '----------------------------------------------------------------------------------------------------
    Me.ParentContainerViewModel = ParentContainerViewModel
    '===================================================================================================
    InitialiseViewModel()
  End Sub
#End Region

#Region "Creates a dependancy collection with a UpdateableViewModel as its parent"
  ''' <summary>
  ''' Creates a dependancy collection with a UpdateableViewModel as its parent
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()
    '----------------------------------------------------------------------------------------------------
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no ParentViewModel is passed, the updateable parent also serves as ParentViewModel.
    Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
    Me.ParentContainerViewModel = ParentContainerViewModel
    '===================================================================================================
    InitialiseViewModel()
  End Sub
#End Region

#Region "LoadListAsync()"
  Protected Friend Async Function LoadListAsync(ModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel)) As System.Threading.Tasks.Task

    ' Clearing first makes a reload replace the items rather than append to them; a Nothing
    ' ModelList fails in the loop after this clear, leaving VmList empty.
    VmList.Clear()

    '-----------------------------------------------------------------------------------------------------------------
    For Each listItem In ModelList
      With New DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModel(Me, True) With {.ItemModel = listItem}
        ' Each item's data load is awaited before the next item is created, so loads run one at a
        ' time in ModelList order.
        Dim reply01 = Await .InitialiseDataloadAsync
      End With
    Next
    '-----------------------------------------------------------------------------------------------------------------
    RaisePropertyChanged(NameOf(VmList))
    RefreshCollectionList()
  End Function
#End Region

End Class
