' Holds the list of view models for the secure text messages a contact has received, and loads
' them from the server one page at a time. GetItemsAsync asks the contact activity proxy for a
' page and passes the reply to LoadListAsync. LoadListAsync rebuilds VmList from the returned
' models and waits for each item's data load. The constructors record the parent view models
' before they call InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivity_SelectEmailTextSecureMessagesReceivedViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel)


#Region "View Model Properties"

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves the parents unset and skips the initialisation and toolbar setup.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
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

#Region "Add/Remove Items from List"

    Public Function Add(ContactActivity_SelectEmailTextSecureMessagesReceivedModel As ContactActivity_SelectEmailTextSecureMessagesReceivedModel) As ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel
        ' The item constructor with Attach True adds the item to VmList, and the With initializer
        ' assigns ItemModel only after that constructor has run.
        Return New ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel(Me, True) With {.ItemModel = ContactActivity_SelectEmailTextSecureMessagesReceivedModel}
    End Function

#End Region

#Region "Load Collection"

    Public Async Function GetItemsAsync(ContactID As Guid, Take As Integer, Offset As Integer, IncludeRead As Boolean) As Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel))
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel)

        ' Take and Offset choose the page, and IncludeRead decides whether read messages are
        ' returned; the reply is returned even if it failed, so callers can check Success.
        ServerReply = Await New ContactActivityProxy(UseMaster, False).SelectEmailTextSecureMessagesReceivedAsync(ContactID, Take, Offset, IncludeRead)

        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

#End Region


#Region "Overrides"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ContactActivity_SelectEmailTextSecureMessagesReceivedModel)) As Task
        'Create as many view models as we have models, and call InitialiseDataload Async
        ' to get their Data Load properties

        If ServerReply.Success Then
            ' The old items are cleared only on success, so a failed reply leaves the previous
            ' list in place.
            VmList.Clear()
            'Create View Moles For each record and call InitialiseDataload
            For Each ContactActivity_SelectEmailTextSecureMessagesReceivedModel As ContactActivity_SelectEmailTextSecureMessagesReceivedModel In ServerReply.ModelList
                Dim ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel As New ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel(Me, True) With {.ItemModel = ContactActivity_SelectEmailTextSecureMessagesReceivedModel}
                ' Each item's data load is awaited in turn, so items load one after another, not
                ' in parallel.
                Await ContactActivity_SelectEmailTextSecureMessagesReceivedViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' The list refresh and the selection of the first record run whether or not the reply
        ' succeeded.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region

End Class
