' Holds the item view models for the security-protocol check and loads them from the server.
' GetItemsAsync asks a new ConfigurationProxy for the check, then LoadListAsync rebuilds VmList
' from the reply's model list, and the reply is returned so callers can read Success. Each item
' adds itself to VmList in its own constructor, so neither the loader nor Add inserts items
' directly.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Configuration_CheckSecurityProtocolsViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.New()

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate ParentViewModel is given, the updateable parent also serves as
        ' ParentViewModel.
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
    End Sub

    Public Overloads Function Add(Configuration_CheckSecurityProtocolsModel As Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel) As Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel
        ' The item joins VmList in its constructor, and the With block then assigns the model, so
        ' the returned item is already in the list.
        Add = New Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel(Me, True) With {.ItemModel = Configuration_CheckSecurityProtocolsModel}
    End Function

#Region "UserFunctions"
#End Region

#Region "ListViewModelCollectionLoading"

    Public Async Function GetItemsAsync(User As System.Guid, EntityType As Integer, EntityID As System.Guid, SecurityMode As Integer, SecurityContext As Integer) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel))
        Dim _ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel)

        _ServerReply = Await New Tortenix.Xperios.DataProxy.ConfigurationProxy(UseMaster, False).CheckSecurityProtocolsAsync(User, EntityType, EntityID, SecurityMode, SecurityContext)

        Await LoadListAsync(_ServerReply)

        Return _ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel)) As System.Threading.Tasks.Task
        ' On a failed reply VmList keeps its previous items, and RefreshCollectionList still runs
        ' either way.
        If (ServerReply.Success = True) Then
            ' Clearing first keeps a reload from duplicating rows, since each new item appends
            ' itself. Items are built and initialised one at a time, in the order of the reply.
            Me.VmList.Clear()
            Dim context As Tortenix.Xperios.Models.Configuration_CheckSecurityProtocolsModel
            For Each context In ServerReply.ModelList
                Await (New Tortenix.Xperios.ViewModels.Configuration_CheckSecurityProtocolsViewModel(Me, True) With {.ItemModel = context}).InitialiseDataloadAsync
            Next
            RaisePropertyChanged(NameOf(vmList))
        End If

        Me.RefreshCollectionList()
    End Function

#End Region

End Class
