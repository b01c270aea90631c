' Wraps debtor dashboard summary view models for a contact. The constructors set the parent links
' before calling InitialiseViewModel. LoadListAsync then rebuilds the contents, loading each item
' in order before notifying listeners and selecting the first record.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_DebtorViewModel)

    Sub New()
    End Sub

    ''' <summary>
    ''' For a list owned only by a container: both updateable parent links are cleared and the list
    ''' is not marked as a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted, the updateable parent serves as both links.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectDashBoardSummaryByContact_DebtorModel)) As Task
        Me.VmList.Clear()
        For Each model In ModelList
            Dim NewViewModel = New Contact_SelectDashBoardSummaryByContact_DebtorViewModel(Me, True) With {.ItemModel = model}
            ' Items load one at a time. A failed load ends the method, so the notification and
            ' refresh below are skipped.
            Await NewViewModel.InitialiseDataloadAsync()
        Next
        Me.RaisePropertyChanged(NameOf(Me.VmList))
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
