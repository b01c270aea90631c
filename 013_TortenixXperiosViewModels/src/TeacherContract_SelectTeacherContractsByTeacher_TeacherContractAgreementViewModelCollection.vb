Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModelCollection
  Inherits ListBaseViewModelCollection(Of TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModel)

  Public Sub New()
    ' Required to support base class functionality
    MyBase.New()

  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ' Object is a container object and doesn't process Load/Save requests, and is not part of a parent model dependency
    ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    ' Parent updatable object used to process Load/Save requests, and defines a parent model dependency
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Where no parent view model is defined, the view model is assumed to be the same
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  ''' <summary>
  ''' Replaces the whole list. An empty ModelList leaves VmList empty but still raises the change
  ''' and refreshes. A Nothing list throws at the For Each.
  ''' </summary>
  Protected Friend Async Function LoadListAsync(ModelList As List(Of Models.TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel)) As Task
    Dim ModelData As Models.TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementModel

    VmList.Clear()
    For Each ModelData In ModelList
      ' Passing True makes the item add itself to VmList in its constructor, so no separate Add
      ' is needed here.
      Dim newVmItem = New TeacherContract_SelectTeacherContractsByTeacher_TeacherContractAgreementViewModel(Me, True) With {.ItemModel = ModelData}
      ' Items are initialised one at a time, in list order.
      Await newVmItem.InitialiseDataloadAsync()
    Next

    ' Raised once, after every item has been built and initialised.
    RaisePropertyChanged("vmList")
    RefreshCollectionList()
  End Function

End Class
