' Holds the school dashboard actions of one contact as a list of view models, filled from the
' server through the contact data proxy. GetItemsAsync asks for the data and hands the reply to
' LoadListAsync, which rebuilds the list and gives each item two child collections, diary IDs and
' SLAs, loaded from lists on its model. The parent references set by a constructor are passed on
' to those child collections, so the parameterised constructors suit collections that will load
' data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Contact_SelectSchoolDashboardActionsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectSchoolDashboardActionsViewModel)

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' For use under a container only: both parent links are cleared and the collection is marked
    ''' as not a dependency before initialisation and toolbar setup run.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate parent given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region 'Constructors

#Region "Create a New Item"

    Public Function Add(Contact_SelectSchoolDashboardActionsModel As Contact_SelectSchoolDashboardActionsModel) As Contact_SelectSchoolDashboardActionsViewModel
        ' Wraps the model in a new view model owned by this collection; this method does not place
        ' it in VmList.
        Return New Contact_SelectSchoolDashboardActionsViewModel(Me, True) With {.ItemModel = Contact_SelectSchoolDashboardActionsModel}
    End Function

#End Region 'Create a New Item

#Region "Refresh when item is modified"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

#End Region 'Refresh when item is modified

#Region "Data Loading"

    Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectSchoolDashboardActionsModel))
        Dim ServerReply As _
            ServerModelListReplyContext(Of Contact_SelectSchoolDashboardActionsModel) = _
            Await New DataProxy.ContactProxy(Me.UseMaster, False).SelectSchoolDashboardActionsAsync(ContactID)

        ' The reply is returned even when it failed, so callers can check Success themselves.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_SelectSchoolDashboardActionsModel)) As Task

        ' On a failed reply the existing items are kept, but the current record is still reset
        ' below.
        If ServerReply.Success Then

            Me.VmList.Clear()
            For Each Dm As Contact_SelectSchoolDashboardActionsModel In ServerReply.ModelList
                Dim NewVm As Contact_SelectSchoolDashboardActionsViewModel = New Contact_SelectSchoolDashboardActionsViewModel(Me, True)
                NewVm.ItemModel = Dm
                ' Each item finishes its own data load before its child collections are built.
                Await NewVm.InitialiseDataloadAsync

                ' Initialise and laod ID List
                NewVm.Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection = New Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await NewVm.Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection.LoadListAsync(Dm.Contact_SelectSchoolDashboardActions_DiaryIDModelList)

                ' Initialise and laod SLA List
                NewVm.Contact_SelectSchoolDashboardActions_SLAViewModelCollection = New Contact_SelectSchoolDashboardActions_SLAViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await NewVm.Contact_SelectSchoolDashboardActions_SLAViewModelCollection.LoadListAsync(Dm.Contact_SelectSchoolDashboardActions_SLAModelList)
            Next

            ' Raised once, after every item is built, rather than per item.
            RaisePropertyChanged("vmList")

        End If

        ' Runs whether or not the load succeeded and selects the first record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region 'Data Loading

End Class
