' Holds School_UpdateLastSLANotificationViewModel items and fills them from the server for one
' school. GetItemsAsync asks a SchoolProxy for the last-SLA-notification update result of a
' SchoolID. LoadListAsync then rebuilds VmList from the returned models before the reply goes back
' to the caller. Items attach themselves to this collection when constructed, so Add and the load
' loop only create them.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks

Public Class School_UpdateLastSLANotificationViewModelCollection
    Inherits ListBaseViewModelCollection(Of School_UpdateLastSLANotificationViewModel)

#Region "NEW TEMPLATE"
    ''' <summary>
    ''' Sets no parent links and skips InitialiseViewModel and DefineMenuToolBar; the item's
    ''' design-mode property builds its collection this way.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' Container-only use: there is no updateable parent, and the collection is not a
        ' dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                    ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel defaults to the updateable parent when none is given.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(ByVal School_UpdateLastSLANotificationModel As School_UpdateLastSLANotificationModel) As School_UpdateLastSLANotificationViewModel
        ' Because the constructor runs with Attach True, it appends the item to VmList, so nothing
        ' more is added here.
        Return New School_UpdateLastSLANotificationViewModel(Me, True) With {
                .ItemModel = School_UpdateLastSLANotificationModel
            }
    End Function
#End Region

    Public Overloads Async Function GetItemsAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of School_UpdateLastSLANotificationModel))
        Dim ServerReply As ServerModelListReplyContext(Of School_UpdateLastSLANotificationModel)

        ' UseMaster is passed to the proxy as is. The reply is returned even on failure, so the
        ' caller can check Success.
        ServerReply = Await (New SchoolProxy(Me.UseMaster)).UpdateLastSLANotificationAsync(SchoolID)
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function


    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of School_UpdateLastSLANotificationModel)) As Task

        ' On failure the previous items stay. On success the list is cleared and rebuilt in reply
        ' order, and each item's data load is awaited before the next item is created.
        If ServerReply.Success Then
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                Await (New School_UpdateLastSLANotificationViewModel(Me, True) With {
                .ItemModel = ItemModel
            }).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs after both success and failure, with Nullify as the current-record setting.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Nullify)
    End Function
End Class
