' Defines what a console view model exposes to its view and to shared code: the screen shown
' through DisplayMode, visibility flags for menus and the lookup, information and collection
' panels, progress and connection text, toolbar menu collections and sync progress. Its operations
' cover start-up, refreshing the current user and toolbar, adding notifications and handling table
' sync results, with the async ones returning a ServerReplyContext. XperiosViewModel keeps one
' instance in its shared ConsoleViewModel property.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Interface IConsoleViewModel
    Property ShowLookup As Boolean
    ReadOnly Property LookupPanelVisible As Boolean
    Property CollectionDisplayContainerViewModel As CollectionDisplayContainerViewModel

    Property ShowMenuItems As Boolean
    Property ShowCollectionDisplayContainer As Boolean
    Property SystemMaintenanceMode As String
    Property DisplayMode As ConsoleViewDisplayModeEnum
    Property CurrentProcess As String
    Property ShowInformationPanel As Boolean
    Property ProgressMessage As String
    Property ConnectionState As String
    Property FluidProgressBarVisible As Boolean
    Property InformationMessage As String
    Property CurrentSelectedMainMenuItem As MenuItem
    Property HamburgerMenuItems As ObservableCollection(Of ToolBarItem)
    ReadOnly Property CurrentMenuSubItems As ObservableCollection(Of ToolBarItem)
    Property SubMenuItems As Dictionary(Of String, ObservableCollection(Of ToolBarItem))
    Property LoggedIn As Boolean


    Sub BroadcastRefreshToolbar()
    Sub RefreshCurrentUser()
    Sub SetViewToRegisterDatabase()
    Function InitialiseConsoleViewModelAsync() As Task(Of ServerReplyContext)
    Sub AddNotification(NotificationType As TortenixCoreEnums.NotificationTypeEnum, Description As String, URL As String, Optional DataObject As Object = Nothing)
    Function ProcessUpdatedSyncRecordsAsync(TableName As String, UseMaster As Boolean, UpdatedList As Object) As Task(Of ServerReplyContext)
    Function InitialTableSyncCompleteAsync() As Task(Of ServerReplyContext)
    Property SyncTableList As List(Of SyncProgressViewModel)

    ''' <summary>
    ''' Upload and download progress each have a visibility flag and an Integer value, and this
    ''' interface sets no range for either value.
    ''' </summary>
    Property ShowSyncProgress As Boolean
    Property ShowSyncUploadProgress As Boolean
    Property SyncUploadProgress As Integer
    Property ShowSyncDownloadProgress As Boolean
    Property SyncDownloadProgress As Integer

End Interface
