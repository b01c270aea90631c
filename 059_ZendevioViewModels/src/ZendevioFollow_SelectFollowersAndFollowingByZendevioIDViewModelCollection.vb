Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.Messages
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
''' <summary>
''' Bindable list of follower and following rows for one ZendevioID, filled from the follow proxy by
''' GetItemsAsync.
''' </summary>
Public Class ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModelCollection
Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel)

#Region "Common Initialisations"

#Region "Constructors"
    Public Sub New()
        ' Do nothing - Needed for Silverlight    
    End Sub

    ''' <summary>
    ''' For a collection hosted directly by a container: it has no updateable parent and is not a
    ''' dependency view model.
    ''' </summary>
    Public Sub New( _
                  ByVal ParentContainerViewModel As IContainerViewModel _
              )
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub New( _
        ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
        ByVal ParentContainerViewModel As IContainerViewModel, _
        Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing _
            )
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent serves as both.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub
#End Region

    ''' <summary>
    ''' The new item adds itself to VmList in its constructor because Attach is True, so it is
    ''' already in the list when returned. Unlike LoadListAsync, InitialiseDataloadAsync is not
    ''' awaited here.
    ''' </summary>
    Public Function Add(ByVal ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel As ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel) As ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel
        Dim ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel As New ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel(Me, True) With {.ItemModel = ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel}

        Return ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        '- Frig to gt Sub-Summary Grids to work
        '  Fix for inherited method
    End Sub


    Public Async Function GetItemsAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel))
        ' Call WCF server and get a List(Of Model) returned
        Dim ServerReply = Await New ZendevioFollowProxy(UseMaster).SelectFollowersAndFollowingByZendevioIDAsync(ZendevioID)

        ' Then load the models returned in ServerReply into the viewmodel collection
        Await LoadListAsync(ServerReply)

        ' Return the reply - closing the WCF connection
        ' Always return ServerReply even if the load returned an error 
        ' (i.e. ServerReply.Success = False)
        ' so the caller has feedback on what went wrong
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel)) As Task
        ' On a failed reply VmList keeps its previous items rather than being cleared.
        If ServerReply.Success Then
            ' Load VMs up
            VmList.Clear()
            For Each TM In ServerReply.ModelList
                ' We never need to look in the detached list 
                ' as the ModelList has already filtered from the server

                ' It's definitely a new record, so add it
                Await New ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel(Me, True) With {.ItemModel = TM}.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("vmList")
        End If

        ' Runs on success and failure alike, so the current record is always reset to the first
        ' item.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
