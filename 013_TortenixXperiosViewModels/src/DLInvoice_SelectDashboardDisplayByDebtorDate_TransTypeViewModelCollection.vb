' Holds a list of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModel items built from
' model records. Each constructor attaches the collection to a parent container, and optionally to
' parent view models, before calling InitialiseViewModel. LoadListAsync then replaces the list
' contents from a model list.
Imports Tortenix.Xperios.Models

Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModel)

  Public Sub New()
    ' do nothing, property for a list
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ' With only a container given, both parent links are cleared and the collection is not treated
    ' as a dependency view model.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub
  ''' <summary>
  ''' Constructor for the View model
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">Every ViewModel </param>
  ''' <param name="ParentViewModel"></param>    
  ''' <param name="ParentContainerViewModel"></param>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
             ByVal ParentContainerViewModel As IContainerViewModel, _
             Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When ParentViewModel is omitted, the updateable parent also serves as the parent view model.
    Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel)) As Task
    Me.VmList.Clear()

    For Each mvItem As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel In ModelList
      ' Items load one at a time, and each item's data load finishes before the next is created.
      Await New DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModel(Me, True) With {.ItemModel = mvItem}.InitialiseDataloadAsync()
    Next

    ' Listeners are notified once after the loop, and then the current record is set to the first
    ' entry.
    Me.RaisePropertyChanged("VmList")
    Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)
  End Function
End Class
