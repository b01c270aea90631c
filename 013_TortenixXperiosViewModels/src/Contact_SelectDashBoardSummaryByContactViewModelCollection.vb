' Loads a contact's dashboard summary from the server and turns it into item view models, each
' with seven child collections built from the nested lists of the same server model. GetItemsAsync
' calls the contact proxy, passes the reply to LoadListAsync, and then returns that same reply so
' the caller can check whether it succeeded. The parent links set by the constructors are handed
' on to every child collection, so the constructor used decides which parents those children see.
' The list is rebuilt only when the reply succeeds, but the current-record refresh runs in every
' case.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.DataModels
Imports Tortenix.Xperios.Models

Public Class Contact_SelectDashBoardSummaryByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContactViewModel)


#Region "Constructors"

    ''' <summary>
    ''' Sets no parent links and does not call InitialiseViewModel, unlike the other two
    ''' constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Both update parents are Nothing here, so child collections built later in LoadListAsync also
    ''' get Nothing as their ParentUpdateableViewModel.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When the optional argument is omitted, ParentViewModel falls back to
        ' ParentUpdateableViewModel; for example, New(a, c) leaves both fields set to a.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region "Getters/Setters"

    ''' <summary>
    ''' Wraps the given model in an item view model bound to this collection, just as LoadListAsync
    ''' does, but runs no data load and builds no child collections.
    ''' </summary>
    Public Function Add(Contact_SelectDashBoardSummaryByContactModel As Contact_SelectDashBoardSummaryByContactModel) As Contact_SelectDashBoardSummaryByContactViewModel
        Return New Contact_SelectDashBoardSummaryByContactViewModel(Me, True) With {
            .ItemModel = Contact_SelectDashBoardSummaryByContactModel
        }
    End Function

#End Region

#Region "Server Communication"

    Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectDashBoardSummaryByContactModel))

        ' UseMaster is passed through unchanged as the proxy's first argument, with False as its
        ' second.
        Dim ServerReply As ServerModelListReplyContext(Of Contact_SelectDashBoardSummaryByContactModel) = Await New DataProxy.ContactProxy(Me.UseMaster, False).SelectDashBoardSummaryByContactAsync(ContactID)
        ' The load is awaited before the reply is returned, so the list has been rebuilt by the
        ' time the caller resumes.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_SelectDashBoardSummaryByContactModel)) As Task
        ' When the reply fails, VmList is left exactly as it was before the call.
        If ServerReply.Success Then

            ' Cleared first so that items from an earlier load do not remain after a reload.
            VmList.Clear()
            For Each Contact_SelectDashBoardSummaryByContactModel As Contact_SelectDashBoardSummaryByContactModel In ServerReply.ModelList
                Dim Contact_SelectDashBoardSummaryByContactViewModel As New Contact_SelectDashBoardSummaryByContactViewModel(Me, True) With {.ItemModel = Contact_SelectDashBoardSummaryByContactModel}

                ' Each item's own data load finishes before its child collections are attached.
                Await Contact_SelectDashBoardSummaryByContactViewModel.InitialiseDataloadAsync

                ' Each child collection receives this collection's update and container parents,
                ' with Me as its parent view model, and is filled from the matching nested model
                ' list. The seven loads are awaited one after another, so a slow child load holds
                ' up the items that follow it.
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection = New Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_SLAViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_SLAModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection = New Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActionTypeViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_ActionTypeModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection = New Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_RowNumberModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection = New Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActivityIDViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_ActivityIDModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection = New Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_AssociationContactViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_AssociationContactModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection = New Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_ActivityGroupDscViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModelList)
                Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection = New Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
                Await Contact_SelectDashBoardSummaryByContactViewModel.Contact_SelectDashBoardSummaryByContact_DebtorViewModelCollection.LoadListAsync(Contact_SelectDashBoardSummaryByContactModel.Contact_SelectDashBoardSummaryByContact_DebtorModelList)

            Next

            ' Raised once after every item is built rather than once per item, so bound views
            ' refresh a single time.
            RaisePropertyChanged(NameOf(VmList))
        End If

        ' Runs even when the reply failed, moving the current record to the first entry of
        ' whatever the list now holds.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region

End Class
