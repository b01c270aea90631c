' Fetches the waiting-application records for one contact from ActivityProxy and turns them into
' item view models held by this collection. GetItemsAsync calls
' SelectWaitingApplicationsByContactAsync with the contact ID and UseMaster, then hands the reply
' to LoadListAsync, which rebuilds the list only when the reply succeeded. The constructors that
' take a container set the parent links first and then call InitialiseViewModel.
#Region "StartGenerated"
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
#End Region

#Region "GenerateListCollection::Activity_SelectWaitingApplicationsByContactViewModelCollection:Activity_SelectWaitingApplicationsByContactViewModel:Activity_SelectWaitingApplicationsByContactModel"
Partial Public Class Activity_SelectWaitingApplicationsByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of Activity_SelectWaitingApplicationsByContactViewModel)

#Region "Constructors;Overloads:=2"

    ''' <summary>
    ''' Sets no parent links and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' For a collection with only a container: both parent links are cleared and
    ''' IsDependancyViewModel is False.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Sub New(
                    ParentUpdateableViewModel As IUpdateableViewModel,
                    ParentContainerViewModel As IContainerViewModel,
                    Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both
        ' fields hold the same object.
        Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

#End Region
#Region "AddMethod"

    ''' <summary>
    ''' Unlike LoadListAsync, this does not call InitialiseDataloadAsync on the new item.
    ''' </summary>
    Public Function Add(Activity_SelectWaitingApplicationsByContactModel As Activity_SelectWaitingApplicationsByContactModel) As Activity_SelectWaitingApplicationsByContactViewModel
        Add =
                New Activity_SelectWaitingApplicationsByContactViewModel(Me, True) With
                {
                    .ItemModel =
                    Activity_SelectWaitingApplicationsByContactModel
                }
    End Function

#End Region
#Region "GetListAsyncMethod:ByKey"

    Public Overloads Async Function GetItemsAsync(ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectWaitingApplicationsByContactModel))
        ' The reply is returned even when it failed, so callers can check Success.
        Dim ServerReply As ServerModelListReplyContext(Of Activity_SelectWaitingApplicationsByContactModel) = Await New ActivityProxy(Me.UseMaster, False).SelectWaitingApplicationsByContactAsync(ContactID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

#End Region
#Region "LoadListAsyncMethod"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Activity_SelectWaitingApplicationsByContactModel)) As Task
        ' A failed reply leaves the current VmList untouched.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each M As Activity_SelectWaitingApplicationsByContactModel In ServerReply.ModelList
                ' Items load one at a time in server order, each awaited before the next.
                Await (New Activity_SelectWaitingApplicationsByContactViewModel(Me, True) With {.ItemModel = M}).InitialiseDataloadAsync
            Next

            Me.RaisePropertyChanged("VmList")
        End If

        ' Runs on success and failure alike, moving the current record to Top.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Top)
    End Function

#End Region
End Class
#End Region
