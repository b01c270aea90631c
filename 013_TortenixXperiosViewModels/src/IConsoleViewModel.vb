' Contract for the main console view model. It carries lookup panel, menu and toolbar state, the
' display mode, progress and information messages, login and database status, and sync progress
' for tables, uploads and downloads. Initialisation and sync processing are asynchronous and
' return a ServerReplyContext task.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Interface IConsoleViewModel

    Property ShowLookup As Boolean
    ReadOnly Property LookupPanelVisible As Boolean
    Property UserHasManuallyShownLookup As Boolean
    Property DisplayContainerViewModel As DisplayContainerViewModel
    Property ShowMenuItems As Boolean
    Property ShowCollectionDisplayContainer As Boolean
    Property SystemMaintenanceMode As String
    Property DisplayMode As ConsoleViewDisplayModeEnum
    Property CurrentProcess As String
    Property ShowInformationPanel As Boolean
    Property ProgressMessage As String
    Property FluidProgressBarVisible As Boolean
    Property InformationMessage As String
    Property CurrentSelectedMainMenuItem As MenuItem
    Property HamburgerMenuItems As ObservableCollection(Of ToolBarItem)
    ReadOnly Property CurrentMenuSubItems As ObservableCollection(Of ToolBarItem)
    Property SubMenuItems As Dictionary(Of String, ObservableCollection(Of ToolBarItem))
    Property LoggedIn As Boolean
    Property ShowAccountsPanel As Boolean
    Property DatabaseIsOpen As Boolean

    Sub BroadcastRefreshToolbar()
    Sub RefreshCurrentUser()
    Sub SetViewToRegisterDatabase()
    Function InitialiseConsoleViewModelAsync() As Task(Of ServerReplyContext)
    Sub SetLookupVisibility(Visible As Boolean)
    ''' <summary>
    ''' DataObject defaults to Nothing, so callers may pass only the type, description and URL.
    ''' </summary>
    Sub AddNotification(NotificationType As TortenixCoreEnums.NotificationTypeEnum, Description As String, URL As String, Optional DataObject As Object = Nothing)
    ''' <summary>
    ''' UpdatedList is typed Object, so an implementer has to cast it to the list type that matches
    ''' TableName before using it.
    ''' </summary>
    Function ProcessUpdatedSyncRecordsAsync(TableName As String, UseMaster As Boolean, UpdatedList As Object) As Task(Of ServerReplyContext)
    Function InitialTableSyncCompleteAsync() As Task(Of ServerReplyContext)

    Property SyncTableList As List(Of SyncProgressViewModel)
    Property ShowSyncProgress As Boolean
    Property ShowSyncUploadProgress As Boolean
    Property SyncUploadProgress As Integer
    Property ShowSyncDownloadProgress As Boolean
    Property SyncDownloadProgress As Integer
    Property ApplyAreaFilter As Boolean

End Interface
