' Wraps a list of models in item view models for display under a container or parent view model.
' Each constructor except the parameterless one sets the parent links and then calls
' InitialiseViewModel. LoadListAsync later clears VmList and builds and initialises one view model
' per model, in order. It then raises change notice and moves the current record to the last one.
#Region "Imported Namespaces """ 
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
#End Region
Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection
  Inherits ListBaseViewModelCollection(Of ViewModels.DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModel)

#Region "New"
  ''' <summary>
  ''' Leaves the parent links unset and skips InitialiseViewModel.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    MyBase.ParentUpdateableViewModel = Nothing
    MyBase.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    MyBase.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()
    MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
    MyBase.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
    MyBase.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

#End Region 'New

#Region "SetupListViewModels"
  Protected Friend Overloads Async Function LoadListAsync(ModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel)) As Task
    Me.VmList.Clear()
    For Each Model As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel In ModelList
      Dim vm As New ViewModels.DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModel(Me, True) With {
        .ItemModel = Model
      }

      ' Each await finishes before the next model is wrapped, so items load one after another.
      Await vm.InitialiseDataloadAsync
    Next

    ' Runs once after every item has loaded, and still runs when ModelList is empty, leaving a
    ' cleared list.
    RaisePropertyChanged("VmList")
    RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.LastRecord)

  End Function

#End Region 'SetupListViewModels

End Class
