' Loads the notes of interest for one contact from the server and wraps each returned model in an
' item view model. GetItemsAsync fetches through NoteOfInterestProxy and passes the reply to
' LoadListAsync. On success, LoadListAsync clears VmList, builds and initialises each item in
' turn, and raises a change notice. It then refreshes to the first record. Each parameterised
' constructor sets the parent links before calling InitialiseViewModel and then DefineMenuToolBar.
Imports System.Linq
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Microsoft.VisualStudio.Threading
''' <Summary>
''' This class takes as its parameter the Model from the DataProxy that returns a IEnumerable list. 
''' Collections is almost always considered a dependant list of items as that is the most common usage. 
''' </Summary>
Public Class NoteOfInterest_SelectByContactIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of NoteOfInterest_SelectByContactIDViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used when the list has no updateable parent: it clears both parent links and marks the list
    ''' as not dependent.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate ParentViewModel, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(ByVal NoteOfInterest_SelectByContactIDModel As NoteOfInterest_SelectByContactIDModel) As NoteOfInterest_SelectByContactIDViewModel

        ' Returns the wrapped model to the caller with this collection as its owner.
        Dim ListViewModel = New NoteOfInterest_SelectByContactIDViewModel(Me, True) With {.ItemModel = NoteOfInterest_SelectByContactIDModel}
        Return ListViewModel
    End Function

    Public Overloads Async Function GetItemsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of NoteOfInterest_SelectByContactIDModel))
        ' The reply is returned even when Success is False, so callers can inspect the failure.
        Dim ReturnContext = Await New NoteOfInterestProxy(UseMaster, False).SelectByContactIDAsync(ContactID)
        Await LoadListAsync(ReturnContext)

        Return ReturnContext
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of NoteOfInterest_SelectByContactIDModel)) As Task
        If ServerReply.Success Then
            ' On failure this is skipped, so VmList keeps its previous items.
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                Dim ListViewModel = New NoteOfInterest_SelectByContactIDViewModel(Me, True) With {.ItemModel = Model}
                ' Awaited one at a time, so each item finishes loading before the next is created.
                Await ListViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If

        ' Runs whether or not the reply succeeded, so the current record is reset in both cases.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
End Class
