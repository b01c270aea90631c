Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.Messages
Imports System.Math
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
''' <summary>
''' Bindable list of the rooms shared by the two members passed to GetItemsAsync.
''' </summary>
Public Class RoomMember_SelectByMembersViewModelCollection
Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of RoomMember_SelectByMembersViewModel)

#Region "Common Initialisations"

#Region "Constructors"
    Public Sub New()
        ' Do nothing - Needed for Silverlight    
    End Sub

    ''' <summary>
    ''' For a collection hosted directly by a container: it has no updateable parent and is not a
    ''' dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    Public Sub New( _
            ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
            ByVal ParentContainerViewModel As IContainerViewModel, _
            Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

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
    ''' already in the list when returned. InitialiseDataloadAsync is not awaited here.
    ''' </summary>
    Public Function Add(ByVal RoomMember_SelectByMembersModel As RoomMember_SelectByMembersModel) As RoomMember_SelectByMembersViewModel
        Dim RoomMember_SelectByMembersViewModel As New RoomMember_SelectByMembersViewModel(Me, True) With {.ItemModel = RoomMember_SelectByMembersModel}

        Return RoomMember_SelectByMembersViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        '- Frig to gt Sub-Summary Grids to work
        '  Fix for inherited method
    End Sub


    ''' <summary>
    ''' Both IDs are passed to the proxy in the order given.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ZendevioID1 As Guid, _
                                                  ByVal ZendevioID2 As Guid) As Task(Of ServerModelListReplyContext(Of RoomMember_SelectByMembersModel))
        ' Call WCF server and get a List(Of Model) returned
        Dim ServerReply =  Await New RoomMemberProxy(UseMaster).SelectByMembersAsync (ZendevioID1, ZendevioID2)

        ' Then load the models returned in ServerReply into the viewmodel collection
        Await LoadListAsync(ServerReply)

        ' Return the reply - closing the WCF connection
        ' Always return ServerReply even if the load returned an error 
        ' (i.e. ServerReply.Success = False)
        ' so the caller has feedback on what went wrong
        Return ServerReply
    End Function

    Private Async Function LoadListAsync( _
                    ByVal ServerReply As ServerModelListReplyContext(Of RoomMember_SelectByMembersModel)) As Task
        ' On a failed reply VmList keeps its previous items rather than being cleared.
        If ServerReply.Success Then
            ' Load VMs up
            VmList.Clear()
            ' Adds either all records (flat) or ROOT records (hier) depending on which constructor used
            For Each TM In ServerReply.ModelList
                ' The constructor with Attach True adds the item to VmList, so no other reference
                ' is kept.
                Await New RoomMember_SelectByMembersViewModel(Me, True) With {.ItemModel = TM}.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("vmList")
        End If

        ' This sets the current record AND sets the CurrentItem
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
