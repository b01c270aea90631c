' Holds ServiceRequest_SelectApprovalRequiredByTeacherViewModel items and loads them from the
' server for one teacher. GetItemsAsync asks a ServiceRequestProxy for the requests that need
' approval by a TeacherID and passes the reply to LoadListAsync. LoadListAsync replaces VmList
' only when the call succeeded. None of the constructors call DefineMenuToolBar.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy

Public Class ServiceRequest_SelectApprovalRequiredByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceRequest_SelectApprovalRequiredByTeacherViewModel)

#Region "NEW TEMPLATE"
    ''' <summary>
    ''' Leaves every parent link unset and skips InitialiseViewModel.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' Container-only use: the parent links are cleared and the collection is not a dependency
        ' view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                    ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without an explicit ParentViewModel, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Overloads Function Add(ByVal ServiceRequest_SelectApprovalRequiredByTeacherModel As ServiceRequest_SelectApprovalRequiredByTeacherModel) As ServiceRequest_SelectApprovalRequiredByTeacherViewModel
        ' The item registers itself in VmList through its Attach argument; this method only builds
        ' the item and returns it.
        Return New ServiceRequest_SelectApprovalRequiredByTeacherViewModel(Me, True) With {
                .ItemModel = ServiceRequest_SelectApprovalRequiredByTeacherModel
            }
    End Function
#End Region

    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectApprovalRequiredByTeacherModel))
        Dim ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectApprovalRequiredByTeacherModel)

        ' The reply is returned unchanged after loading, so a failed call still reaches the caller
        ' with Success false.
        ServerReply = Await (New ServiceRequestProxy(Me.UseMaster)).SelectApprovalRequiredByTeacherAsync(TeacherID)
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function


    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectApprovalRequiredByTeacherModel)) As Task

        ' A failed reply leaves the current items in place, while a successful reply with an empty
        ' ModelList leaves VmList empty.
        If ServerReply.Success Then
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                ' Items are created one at a time and each data load is awaited, which keeps the
                ' server's order.
                Await (New ServiceRequest_SelectApprovalRequiredByTeacherViewModel(Me, True) With {
                .ItemModel = ItemModel
            }).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")

        End If
        ' Called whatever the outcome, passing Nullify for the current record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Nullify)
    End Function

End Class
