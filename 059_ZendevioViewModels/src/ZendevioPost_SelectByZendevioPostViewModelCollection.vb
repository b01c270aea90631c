' Loads a page of post records from the post data proxy and turns each returned model into an item
' view model owned by this collection. Callers create it with its parent view models and then call
' GetItemsAsync, which queries the proxy, refills the list when the reply succeeds and hands the
' raw reply back so the caller can check for failure.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models


Public Class ZendevioPost_SelectByZendevioPostViewModelCollection

    Inherits ListBaseViewModelCollection(Of ZendevioPost_SelectByZendevioPostViewModel)
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Used when the collection sits directly in a container: both parent view model references are
    ''' cleared and it is marked as not being a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as the parent view
        ' model, so both properties refer to the same object.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

    End Sub

    Public Function Add(ZendevioPost_SelectByZendevioPostModel As ZendevioPost_SelectByZendevioPostModel) As ZendevioPost_SelectByZendevioPostViewModel

        ' Wraps the model in a new item view model that has this collection as its owner.
        Return New ZendevioPost_SelectByZendevioPostViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectByZendevioPostModel}

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)


    End Sub

    Public Async Function GetItemsAsync(Offset As Integer,
                                                 Take As Integer,
                                                 ZendevioPost As Guid,
                                                 ZendevioID As Guid,
                                                 PostsMadeBeforeDateTime As Date,
                                                 PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByZendevioPostModel))


        Dim Reply = Await (New ZendevioPostProxy(UseMaster)).SelectByZendevioPostAsync(Offset,
                                                                                                   Take,
                                                                                                   ZendevioPost,
                                                                                                   ZendevioID,
                                                                                                   PostsMadeBeforeDateTime,
                                                                                                   PostsMadeSinceDateTime)


        ' The list is loaded before the reply is returned, so callers that await this method see
        ' the refreshed list.
        Await LoadListAsync(Reply)


        Return Reply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioPost_SelectByZendevioPostModel)) As Task

        ' On a failed reply the existing items are kept and only the current record is reset.
        If ServerReply.Success = True Then

            Me.VmList.Clear()

            For Each i In ServerReply.ModelList
                ' Each item finishes its own data load before the next is created, so items load
                ' one at a time in reply order.
                Await (New ZendevioPost_SelectByZendevioPostViewModel(Me, True) With {.ItemModel = i}).InitialiseDataloadAsync

            Next
            Me.RaisePropertyChanged("vmList")

        End If
        ' Runs on both success and failure, moving the current record to the first item.
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToFirst)

    End Function

End Class
