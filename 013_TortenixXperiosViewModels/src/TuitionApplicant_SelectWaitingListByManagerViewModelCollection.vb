' Loads the waiting-list rows for a given contact through the tuition applicant proxy and wraps
' each returned model in an item view model that belongs to this list collection. GetItemsAsync
' fetches the server reply, passes it to LoadListAsync, and then returns the same reply to its
' caller. The list is rebuilt only when the reply succeeds. Either way, the current record is
' reset to the first entry afterwards.
Option Explicit On
Option Infer On
Option Strict On

Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core

Public Class TuitionApplicant_SelectWaitingListByManagerViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectWaitingListByManagerViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the parent and dependency state before InitialiseViewModel and DefineMenuToolBar run,
    ''' so both calls see the final values.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate parent view model is given, the updateable parent also serves as the
        ' parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

    ''' <summary>
    ''' Builds an item view model around the model, with this collection as its owner, and returns
    ''' it.
    ''' </summary>
    Public Overloads Function Add(ByVal TuitionApplicant_SelectWaitingListByManagerModel As TuitionApplicant_SelectWaitingListByManagerModel) As TuitionApplicant_SelectWaitingListByManagerViewModel

        Return New TuitionApplicant_SelectWaitingListByManagerViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectWaitingListByManagerModel}

    End Function

#Region "Load"

    Public Overloads Async Function GetItemsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByManagerModel))

        ' The raw reply is kept so the caller can check Success after loading.
        Dim ModelList = Await New TuitionApplicantProxy(UseMaster, False).SelectWaitingListByManagerAsync(ContactID)

        Await LoadListAsync(ModelList)

        Return ModelList

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByManagerModel)) As Task

        If ServerReply.Success Then

            ' A failed reply skips this block, so the existing items are left untouched.
            Me.VmList.Clear()
            For Each Model As TuitionApplicant_SelectWaitingListByManagerModel In ServerReply.ModelList
                ' Each item's data load is awaited before the next item is created, so items load
                ' one at a time in reply order.
                Await New TuitionApplicant_SelectWaitingListByManagerViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")

        End If

        ' Runs on both success and failure.
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

#End Region


End Class
