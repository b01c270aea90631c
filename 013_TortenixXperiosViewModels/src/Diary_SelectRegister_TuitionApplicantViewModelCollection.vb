' Wraps a list of Diary_SelectRegister_TuitionApplicantModel objects in item view models tied to
' parent view models. Each constructor sets the parent links before calling InitialiseViewModel
' and DefineMenuToolBar. LoadListAsync clears VmList, builds and loads an item view model per
' model, then raises a change notice and refreshes to the first record.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Diary_SelectRegister_TuitionApplicantViewModelCollection : Inherits ListBaseViewModelCollection(Of Diary_SelectRegister_TuitionApplicantViewModel)

#Region "Constructors"

    'Link to the parent Viewmodel.

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Links only the container parent: both updateable parents are cleared and the collection is
    ''' marked as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        'Register myself with the parentViewModel

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing

        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                                       ParentContainerViewModel As IContainerViewModel,
                                       Optional ParentViewModel As IUpdateableViewModel = Nothing)
        'Register myself with the parentViewModel

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate ParentViewModel given, it falls back to the updateable parent.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region " Commands "


#End Region


#Region " List Methods "

    Protected Friend Async Function LoadListAsync(ModelList As List(Of Diary_SelectRegister_TuitionApplicantModel)) As Task
        VmList.Clear()

        For Each Model As Diary_SelectRegister_TuitionApplicantModel In ModelList
            Dim vm As New Diary_SelectRegister_TuitionApplicantViewModel(Me, True) With {.ItemModel = Model}
            ' Loads are awaited one at a time in list order. An empty list builds no items but
            ' still raises the notice and refreshes.
            Await vm.InitialiseDataloadAsync()
        Next

        RaisePropertyChanged(NameOf(vmList))

        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region

End Class
