Imports System.Runtime.InteropServices
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Public Class TeacherPayClaim_SelectPayClaimDatesViewModelCollection
Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayClaimDatesViewModel)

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

Public Function Add(TeacherPayClaim_SelectPayClaimDatesModel As TeacherPayClaim_SelectPayClaimDatesModel) As TeacherPayClaim_SelectPayClaimDatesViewModel
    ' The constructor with True adds the item to VmList itself. Unlike a load,
    ' InitialiseDataloadAsync is not called and no vmList change is raised.
    Return New TeacherPayClaim_SelectPayClaimDatesViewModel(Me, True) With {.ItemModel = TeacherPayClaim_SelectPayClaimDatesModel}

End Function

Public Async Function GetItemsAsync(
ByVal TeacherID As System.Guid
) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimDatesModel))
Dim ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimDatesModel)
Dim ListProxy = New DataProxy.TeacherPayClaimProxy(UseMaster, False)
ServerReply = Await ListProxy.SelectPayClaimDatesAsync(TeacherID)

' The reply is returned even when it failed, so the caller must check Success
' itself.
Await LoadListAsync(ServerReply)
Return ServerReply
	End Function

Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.TeacherPayClaim_SelectPayClaimDatesModel)) As Task

' A failed reply leaves the current items in place. A Nothing reply throws here.
If ServerReply.Success Then
Dim ModelData As Models.TeacherPayClaim_SelectPayClaimDatesModel

' Cleared only on success, so a failed fetch never empties the list.
VmList.Clear()
For Each ModelData In ServerReply.ModelList
Dim newVmItem = New TeacherPayClaim_SelectPayClaimDatesViewModel(Me, True) With {.ItemModel = ModelData}
Await newVmItem.InitialiseDataloadAsync()
Next

RaisePropertyChanged("vmList")
End If
' Runs whether or not the load succeeded.
RefreshCollectionList()
End Function

End Class
