' Builds dashboard-summary association-contact view models from a model list and ties them to
' their parent view models. Callers construct it with its parents, then call LoadListAsync, which
' clears the list, creates a child view model against this collection for each model, awaits its
' data load, then notifies bindings and selects the first record.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core

Public Class Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_AssociationContactViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A container-only collection has no updateable parent and is not a dependency view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' Without a separate ParentViewModel, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

    End Sub

    Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of Contact_SelectDashBoardSummaryByContact_AssociationContactModel)) As Task

        Dim vm As Contact_SelectDashBoardSummaryByContact_AssociationContactViewModel
        ' Existing entries are dropped, so a reload replaces rather than appends.
        VmList.Clear()

        For Each mi In ModelList
            vm = New Contact_SelectDashBoardSummaryByContact_AssociationContactViewModel(Me, True) With {.ItemModel = mi}
            ' Loads are awaited one by one, in model order.
            Await vm.InitialiseDataloadAsync()
        Next

        ' Notification and first-record selection wait until every child has finished loading.
        RaisePropertyChanged(NameOf(VmList))
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class
