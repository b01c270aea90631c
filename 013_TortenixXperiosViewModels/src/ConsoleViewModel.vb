' Keeps the main console's shared state for its views: menus, the display mode of the right-hand
' area, lookup panel visibility, status bar text, sync progress, adverts, the OpenAI panel and the
' welcome image. Most properties raise change notices only when ChangePropertyValue reports a new
' value, and several also notify the read-only properties derived from them. DisplayRecordCardView
' and DisplayDialogView read SelectedMenuItem, build view models and views by type name through
' reflection on the executing assembly, and hand them to DisplayContainerViewModel. Setting
' DisplayMode to Home resets the welcome image timer, so GetNextWelcomeImage picks a new picture
' on the next read. The constructor wires the Bootstrapper event and the database manager's cancel
' action, and creates the cancellation source that the daily cache task loops on.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsoleViewModel
	Inherits BaseViewModel
	Implements IConsoleViewModel, IHelpPopup


	' Index of the welcome image currently shown; -1 until one has been chosen.
	Private CurrentWelcomeImage As Integer = -1

	''' <summary>
	''' Time of the last welcome image read; DateTime.MinValue (also the value of Nothing for a
	''' Date) makes GetNextWelcomeImage pick a new random image.
	''' </summary>
	Private LastHomeDisplay As DateTime

	''' <summary>
	''' File names from the WelcomeImages folder, filled once on the first image read and then
	''' reused for the life of this instance.
	''' </summary>
	Private WelcomeImageList As List(Of String)

	Private ReadOnly Adverts As New Queue(Of KeyValuePair(Of Guid, Boolean))

	Private m_ListNotifications As ObservableCollection(Of NotificationViewModel)

	Private m_ReleaseNotesButton_Visible As Boolean = False

	Private m_DashboardButton_Visible As Boolean = False

	Private m_HomeButton_Visible As Boolean = False

	Private m_LoggedIn As Boolean = False

	Private m_DisplayMode As ConsoleViewDisplayModeEnum = ConsoleViewDisplayModeEnum.Home

	Private m_ProgressMessage As String = XperiosLanguage.GetLanguageString("DatabaseSync_Label", "Database Sync - Please Wait")

	Private m_InformationMessage As String = XperiosLanguage.GetLanguageString("InformationMessage_Label", "Please wait while we synchronise your data with your local cache....")

	Private m_FluidProgressBarVisible As Boolean = False

	''' <summary>
	''' Created and started by the constructor only when Bootstrapper.RunBackgroundThreads is set;
	''' otherwise it stays Nothing.
	''' </summary>
	Private CheckForInputThread As Thread

	Private ShowNotifications As Boolean = False

	''' <summary>
	''' A public field rather than a property, so assigning a new collection raises no change notice
	''' for any binding.
	''' </summary>
	Public ListNotifications As ObservableCollection(Of NotificationViewModel) = New ObservableCollection(Of NotificationViewModel)

	Public ReadOnly Property ListNotificationsUnchecked As IEnumerable(Of NotificationViewModel)
		Get
			Try
				' Keeps only notifications whose status text is "N". Where is deferred, so the
				' filter runs when the result is enumerated, for example by ShowIconNotifications'
				' Count, not inside this Try. A Nothing list gives Nothing through the ?.
				' operator.
				Return ListNotifications?.Where(Function(x) CStr(x.NotificationStatus) = "N")
			Catch ex As Exception
				Return Nothing
			End Try

		End Get
	End Property

	Private m_ShowNotificationScrollBar As Boolean
	Public Property ShowNotificationScrollBar As Boolean
		Get
			Return m_ShowNotificationScrollBar
		End Get
		Set
			If ChangePropertyValue(m_ShowNotificationScrollBar, Value) Then
				RaisePropertyChanged(NameOf(ShowNotificationScrollBar))
			End If
		End Set
	End Property

	Private m_NoOfNotificationsToShow As Integer
	Public Property NoOfNotificationsToShow As Integer
		Get
			Return m_NoOfNotificationsToShow
		End Get
		Set
			If ChangePropertyValue(m_NoOfNotificationsToShow, Value) Then
				RaisePropertyChanged(NameOf(NoOfNotificationsToShow))
				RaisePropertyChanged(NameOf(ShowNotificationScrollBar))
			End If
		End Set
	End Property

	Public ReadOnly Property ShowIconNotifications As Boolean
		Get
			Return ListNotificationsUnchecked.Count > 0
		End Get
	End Property

	Public ReadOnly Property NotificationColour As String
		Get
			' The integer is converted implicitly to the text "17".
			Return 17
		End Get
	End Property

	Public ReadOnly Property ConnectionMode As String
		Get
			' Builds the administrator-only part of the status bar; any other user gets an empty
			' string. An administrator on Production gets "Support : Yes | Data Manager :
			' Production | ". An instance not matched below adds only the support segment.
			Dim Result As String = ""
			Dim DataManager As String = XperiosLanguage.GetLanguageString("DataManager_Label", "Data Manager")
			If XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator Then
				Result = Result & XperiosLanguage.GetLanguageString("Support_Label", "Support") & " : " & XperiosLanguage.GetLanguageString("Yes_Label", "Yes") & " | "
				Select Case ProxyHelper.DataMgrInstance
					Case DataEnums.DataMgrInstanceEnum.LocalStaging
						Result = Result & DataManager & " : " & XperiosLanguage.GetLanguageString("LocalStaging_Label", "Local Staging") & " | "
					Case DataEnums.DataMgrInstanceEnum.Production
						Result = Result & DataManager & " : " & XperiosLanguage.GetLanguageString("Production_Label", "Production") & " | "
					Case DataEnums.DataMgrInstanceEnum.Staging
						Result = Result & DataManager & " : " & XperiosLanguage.GetLanguageString("Staging_Label", "Staging") & " | "
				End Select
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ConnectionID As String
		Get
			If XperiosViewModel.CurrentConfiguration IsNot Nothing Then
				' Joins the customer number and the first character of the local database name;
				' for customer 42 and a database named "Live" it gives "Connection ID  : 42L |".
				' The database name must be non-empty, since Substring(0, 1) throws otherwise.
				Return XperiosLanguage.GetLanguageString("ConnectionID_Label", "Connection ID ") & " : " & ProxyHelper.CustomerNo.ToString() & LocalDatabase.DatabaseName.Substring(0, 1) & " |"
			End If
			Return ""
		End Get
	End Property

	Public ReadOnly Property CurrentTheme As String
		Get
			Return CType(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).GetCurrentTheme()
		End Get
	End Property

	Public ReadOnly Property CustomerName As String
		Get
			If XperiosViewModel.CurrentConfiguration IsNot Nothing Then
				Return XperiosViewModel.CurrentConfiguration.BusinessName & " |"
			End If
			Return ""
		End Get
	End Property

	Public ReadOnly Property DatabaseName As String
		Get
			Return ProxyHelper.DatabaseName
		End Get
	End Property

	Private m_CurrentProcess As String
	Public Property CurrentProcess As String Implements IConsoleViewModel.CurrentProcess
		Get
			Return m_CurrentProcess
		End Get
		Set
			If ChangePropertyValue(m_CurrentProcess, Value) Then
				RaisePropertyChanged(NameOf(CurrentProcess))
			End If
		End Set
	End Property

	Public ReadOnly Property DisplayDataContainerVisible As Boolean
		Get
			' Home hides the data container; every other mode, StartUp included, shows it.
			Select Case DisplayMode
				Case ConsoleViewDisplayModeEnum.Home
					Return False
				Case Else
					Return True
			End Select
		End Get
	End Property

	Public ReadOnly Property DisplayHomeVisible As Boolean
		Get
			Select Case DisplayMode
				Case ConsoleViewDisplayModeEnum.StartUp
					Return True
				Case ConsoleViewDisplayModeEnum.Home
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The view uses these texts to pick an animation: "StartUp", "True" for Home, "False" for the
	''' data modes.
	''' </summary>
	Public ReadOnly Property DisplayHomeAnimate As String
		Get
			Select Case DisplayMode
				Case ConsoleViewDisplayModeEnum.StartUp
					Return "StartUp"
				Case ConsoleViewDisplayModeEnum.Home
					Return "True"
				Case Else
					Return "False"
			End Select
		End Get
	End Property

	Public Property ShowLookup As Boolean Implements IConsoleViewModel.ShowLookup
		Get
			Return m_ShowLookup
		End Get
		Set
			If ChangePropertyValue(m_ShowLookup, Value) Then
				RaisePropertyChanged(NameOf(ShowLookup))
				RaisePropertyChanged(NameOf(LookupPanelVisible))
				RaisePropertyChanged(NameOf(SplitterVisible))
				' RecordCardViewModel may be Nothing when no record card is shown, and ?. then
				' skips the toolbar refresh.
				DisplayContainerViewModel.RecordCardViewModel?.ToolbarCoordinator.RefreshToolbarOnce()
				' Any effective change counts as a manual choice. SetLookupVisibility honours that
				' choice once and then clears it.
				UserHasManuallyShownLookup = True
			End If
		End Set
	End Property

	Public Property UserHasManuallyShownLookup As Boolean Implements IConsoleViewModel.UserHasManuallyShownLookup
		Get
			Return m_UserHasManuallyShownLookup
		End Get
		Set
			If ChangePropertyValue(m_UserHasManuallyShownLookup, Value) Then
				RaisePropertyChanged(NameOf(UserHasManuallyShownLookup))
			End If
		End Set
	End Property

	Public ReadOnly Property LookupPanelVisible As Boolean Implements IConsoleViewModel.LookupPanelVisible
		Get
			Return ShowLookup
		End Get
	End Property

	Public ReadOnly Property SplitterVisible As Boolean
		Get
			Return LookupPanelVisible
		End Get
	End Property

	Private m_HamburgerMenuItems As ObservableCollection(Of ToolBarItem)
	Public Property HamburgerMenuItems As ObservableCollection(Of ToolBarItem) Implements IConsoleViewModel.HamburgerMenuItems
		Get
			Return m_HamburgerMenuItems
		End Get
		Set
			If ChangePropertyValue(m_HamburgerMenuItems, Value) Then
				RaisePropertyChanged(NameOf(HamburgerMenuItems))
			End If
		End Set
	End Property

	Public Property HamburgerHelpMenuItems As ObservableCollection(Of ToolBarItem)

	Public Property SubMenuItems As Dictionary(Of String, ObservableCollection(Of ToolBarItem)) Implements IConsoleViewModel.SubMenuItems

	Private m_HamburgerMenuGridAction As String
	Public Property HamburgerMenuGridAction As String
		Get
			Return m_HamburgerMenuGridAction
		End Get
		Set
			If ChangePropertyValue(m_HamburgerMenuGridAction, Value) Then
				RaisePropertyChanged(NameOf(HamburgerMenuGridAction))
			End If
		End Set
	End Property

	Private m_ShowMenuItems As Boolean = True
	Public Property ShowMenuItems As Boolean Implements IConsoleViewModel.ShowMenuItems
		Get
			Return m_ShowMenuItems
		End Get
		Set
			If ChangePropertyValue(m_ShowMenuItems, Value) Then
				RaisePropertyChanged(NameOf(ShowMenuItems))
			End If
		End Set
	End Property

	Private m_ShowCollectionDisplayContainer As Boolean = True
	Public Property ShowCollectionDisplayContainer As Boolean Implements IConsoleViewModel.ShowCollectionDisplayContainer
		Get
			Return m_ShowCollectionDisplayContainer
		End Get
		Set
			If ChangePropertyValue(m_ShowCollectionDisplayContainer, Value) Then
				RaisePropertyChanged(NameOf(ShowCollectionDisplayContainer))
			End If
		End Set
	End Property

	Private m_CurrentSelectedMainMenuItem As MenuItem
	Public Property CurrentSelectedMainMenuItem As MenuItem Implements IConsoleViewModel.CurrentSelectedMainMenuItem
		Get
			Return m_CurrentSelectedMainMenuItem
		End Get
		Set
			If ChangePropertyValue(m_CurrentSelectedMainMenuItem, Value) Then
				RaisePropertyChanged(NameOf(CurrentSelectedMainMenuItem))
				RaisePropertyChanged(NameOf(CurrentSelectedMainMenuItemDsc))
			End If
		End Set
	End Property

	Public ReadOnly Property CurrentSelectedMainMenuItemDsc As String
		Get
			If CurrentSelectedMainMenuItem IsNot Nothing Then
				Return XperiosLanguage.GetLanguageString("Menu_" & CurrentSelectedMainMenuItem.ItemKey, CurrentSelectedMainMenuItem.ItemName)
			End If
			Return Nothing
		End Get
	End Property

	Private m_EnterContentArea As Boolean
	Public Property EnterContentArea As Boolean
		Get
			Return m_EnterContentArea
		End Get
		Set
			m_EnterContentArea = Value
			' Raises "MouseEnterContent" rather than this property's own name, and raises it on
			' every assignment, even when the value is unchanged.
			RaisePropertyChanged("MouseEnterContent")
			' When the pointer enters the content area while a main menu is open, the view is told
			' which grid to collapse: the hamburger grid for the "Hamburger" key, the item grid
			' for any other key.
			If Value AndAlso CurrentSelectedMainMenuItem IsNot Nothing Then
				Select Case CurrentSelectedMainMenuItem.ItemKey
					Case "Hamburger"
						HamburgerMenuGridAction = "CollapseHamburgerMenuGrid"
					Case Else
						HamburgerMenuGridAction = "CollapseItemMenuGrid"
				End Select
				' Clearing the selection also notifies CurrentSelectedMainMenuItemDsc through that
				' property's setter.
				CurrentSelectedMainMenuItem = Nothing
			End If
		End Set
	End Property

	Public ReadOnly Property CurrentMenuSubItems As ObservableCollection(Of ToolBarItem) Implements IConsoleViewModel.CurrentMenuSubItems
		Get
			If CurrentSelectedMainMenuItem IsNot Nothing AndAlso CurrentSelectedMainMenuItem.ItemKey <> "Hamburger" Then
				' The indexer throws KeyNotFoundException when SubMenuItems has no entry for the
				' key, so every non-hamburger main menu key needs one.
				Return SubMenuItems(CurrentSelectedMainMenuItem.ItemKey)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Gets or sets the OK to close flag. While it is False, closing the console first asks the other
	''' open windows whether they may close.
	''' </summary>
	Public Property OKToCloseSoftware As Boolean

	Private m_LKDisplayView As Object
	Public Property LKDisplayView As Object
		Get
			Return m_LKDisplayView
		End Get
		Set
			If ChangePropertyValue(m_LKDisplayView, Value) Then
				RaisePropertyChanged(NameOf(LKDisplayView))
			End If
		End Set
	End Property

	Private m_ShowNewsPanel As Boolean = True
	Public Property ShowNewsPanel As Boolean
		Get
			Return m_ShowNewsPanel
		End Get
		Set
			If ChangePropertyValue(m_ShowNewsPanel, Value) Then
				RaisePropertyChanged(NameOf(ShowNewsPanel))
			End If
		End Set
	End Property

	Private m_ShowAccountsPanel As Boolean
	Public Property ShowAccountsPanel As Boolean Implements IConsoleViewModel.ShowAccountsPanel
		Get
			Return m_ShowAccountsPanel
		End Get
		Set
			If ChangePropertyValue(m_ShowAccountsPanel, Value) Then
				RaisePropertyChanged(NameOf(ShowAccountsPanel))
				' Only a change to True starts the account list load. It runs on the thread pool,
				' so the setter returns before the list is filled.
				If ShowAccountsPanel Then
					Task.Run(Async Function()
								 Await DatabaseManagerViewModel.LoadUserAccountListModelAsync()
							 End Function)
				End If
			End If
		End Set
	End Property

	Private m_ShowInformationPanel As Boolean = False
	Public Property ShowInformationPanel As Boolean Implements IConsoleViewModel.ShowInformationPanel
		Get
			Return m_ShowInformationPanel
		End Get
		Set
			If ChangePropertyValue(m_ShowInformationPanel, Value) Then
				RaisePropertyChanged(NameOf(ShowInformationPanel))
			End If
		End Set
	End Property

	''' <summary>
	''' The container on the right of the menu that shows the chosen record card, list, dialog or report.
	''' </summary>
	Private m_DisplayContainerViewModel As DisplayContainerViewModel
	Public Property DisplayContainerViewModel As DisplayContainerViewModel Implements IConsoleViewModel.DisplayContainerViewModel
		Get
			Return m_DisplayContainerViewModel
		End Get
		Set
			If ChangePropertyValue(m_DisplayContainerViewModel, Value) Then
				RaisePropertyChanged(NameOf(DisplayContainerViewModel))
			End If
		End Set
	End Property

	''' <summary>
	''' Display mode of the container on the right of the menu. Home brings up a new welcome image.
	''' </summary>
	Public Property DisplayMode As ConsoleViewDisplayModeEnum Implements IConsoleViewModel.DisplayMode
		Get
			Return m_DisplayMode
		End Get
		Set
			' The visibility and animation properties depend only on the mode, so they are
			' re-raised together. Any real mode change also closes the news and information
			' panels.
			If ChangePropertyValue(m_DisplayMode, Value) Then
				RaisePropertyChanged(NameOf(DisplayMode))
				RaisePropertyChanged(NameOf(DisplayDataContainerVisible))
				RaisePropertyChanged(NameOf(DisplayHomeVisible))
				RaisePropertyChanged(NameOf(DisplayHomeAnimate))
				ShowNewsPanel = False
				ShowInformationPanel = False
			End If
			' This runs even when the mode was already Home. Resetting LastHomeDisplay to MinValue
			' forces a new random pick, and the raised notice makes bindings read
			' ProductWelcomeImageStream again.
			If Value = ConsoleViewDisplayModeEnum.Home Then
				LastHomeDisplay = DateTime.MinValue
				RaisePropertyChanged("ProductWelcomeImageStream")
			End If
		End Set
	End Property

	''' <summary>
	''' Status bar text for a system maintenance window; empty when none is due.
	''' </summary>
	Private m_SystemMaintenanceMode As String = ""
	Public Property SystemMaintenanceMode As String Implements IConsoleViewModel.SystemMaintenanceMode
		Get
			Return m_SystemMaintenanceMode
		End Get
		Set
			If ChangePropertyValue(m_SystemMaintenanceMode, Value) Then
				RaisePropertyChanged(NameOf(SystemMaintenanceMode))
			End If
		End Set
	End Property

	Public Property ProgressMessage As String Implements IConsoleViewModel.ProgressMessage
		Get
			Return m_ProgressMessage
		End Get
		Set
			If ChangePropertyValue(m_ProgressMessage, Value) Then
				RaisePropertyChanged(NameOf(ProgressMessage))
			End If
		End Set
	End Property

	Public Property FluidProgressBarVisible As Boolean Implements IConsoleViewModel.FluidProgressBarVisible
		Get
			Return m_FluidProgressBarVisible
		End Get
		Set
			If ChangePropertyValue(m_FluidProgressBarVisible, Value) Then
				RaisePropertyChanged(NameOf(FluidProgressBarVisible))
			End If
		End Set
	End Property

	Public Property InformationMessage As String Implements IConsoleViewModel.InformationMessage
		Get
			Return m_InformationMessage
		End Get
		Set
			If ChangePropertyValue(m_InformationMessage, Value) Then
				RaisePropertyChanged(NameOf(InformationMessage))
			End If
		End Set
	End Property

	Public Property LoggedIn As Boolean Implements IConsoleViewModel.LoggedIn
		Get
			Return m_LoggedIn
		End Get
		Set
			' These names are passed as strings. SwitchDatabaseVisible and LogInOutLabelVisible
			' are defined below; the two user name properties are not declared in this code.
			If ChangePropertyValue(m_LoggedIn, Value) Then
				RaisePropertyChanged(NameOf(LoggedIn))
				RaisePropertyChanged("UserName")
				RaisePropertyChanged("UserNameAbbrv")
				RaisePropertyChanged("SwitchDatabaseVisible")
				RaisePropertyChanged("LogInOutLabelVisible")
			End If
		End Set
	End Property

	Private m_DatabaseIsOpen As Boolean
	Public Property DatabaseIsOpen As Boolean Implements IConsoleViewModel.DatabaseIsOpen
		Get
			Return m_DatabaseIsOpen
		End Get
		Set
			If ChangePropertyValue(m_DatabaseIsOpen, Value) Then
				RaisePropertyChanged(NameOf(DatabaseIsOpen))
				RaisePropertyChanged("SwitchDatabaseVisible")
			End If
		End Set
	End Property

	''' <summary>
	''' Tables synchronised so far, listed in the information panel while it is open.
	''' </summary>
	Private m_SyncTableList As List(Of SyncProgressViewModel) = New List(Of SyncProgressViewModel)
	Public Property SyncTableList As List(Of SyncProgressViewModel) Implements IConsoleViewModel.SyncTableList
		Get
			Return m_SyncTableList
		End Get
		Set
			If ChangePropertyValue(m_SyncTableList, Value) Then
				RaisePropertyChanged(NameOf(SyncTableList))
			End If
		End Set
	End Property

	Private m_ShowSyncProgress As Boolean
	Public Property ShowSyncProgress As Boolean Implements IConsoleViewModel.ShowSyncProgress
		Get
			Return m_ShowSyncProgress
		End Get
		Set
			If ChangePropertyValue(m_ShowSyncProgress, Value) Then
				RaisePropertyChanged(NameOf(ShowSyncProgress))
			End If
		End Set
	End Property

	Private m_ShowSyncUploadProgress As Boolean
	Public Property ShowSyncUploadProgress As Boolean Implements IConsoleViewModel.ShowSyncUploadProgress
		Get
			Return m_ShowSyncUploadProgress
		End Get
		Set
			If ChangePropertyValue(m_ShowSyncUploadProgress, Value) Then
				RaisePropertyChanged(NameOf(ShowSyncUploadProgress))
			End If
		End Set
	End Property

	Private m_SyncUploadProgress As Integer
	Public Property SyncUploadProgress As Integer Implements IConsoleViewModel.SyncUploadProgress
		Get
			Return m_SyncUploadProgress
		End Get
		Set
			If ChangePropertyValue(m_SyncUploadProgress, Value) Then
				RaisePropertyChanged(NameOf(SyncUploadProgress))
			End If
		End Set
	End Property

	Private m_ShowSyncDownloadProgress As Boolean
	Public Property ShowSyncDownloadProgress As Boolean Implements IConsoleViewModel.ShowSyncDownloadProgress
		Get
			Return m_ShowSyncDownloadProgress
		End Get
		Set
			If ChangePropertyValue(m_ShowSyncDownloadProgress, Value) Then
				RaisePropertyChanged(NameOf(ShowSyncDownloadProgress))
			End If
		End Set
	End Property

	Private m_SyncDownloadProgress As Integer
	Public Property SyncDownloadProgress As Integer Implements IConsoleViewModel.SyncDownloadProgress
		Get
			Return m_SyncDownloadProgress
		End Get
		Set
			If ChangePropertyValue(m_SyncDownloadProgress, Value) Then
				RaisePropertyChanged(NameOf(SyncDownloadProgress))
			End If
		End Set
	End Property

	Private m_SelectedMenuItem As MenuItem
	Public Property SelectedMenuItem As MenuItem
		Get
			Return m_SelectedMenuItem
		End Get
		Set
			If ChangePropertyValue(m_SelectedMenuItem, Value) Then
				RaisePropertyChanged(NameOf(SelectedMenuItem))
			End If
		End Set
	End Property

	Private m_CurrentAdvertViewModel As AdvertViewModel
	Public Property CurrentAdvertViewModel As AdvertViewModel
		Get
			Return m_CurrentAdvertViewModel
		End Get
		Set
			If ChangePropertyValue(m_CurrentAdvertViewModel, Value) Then
				RaisePropertyChanged(NameOf(CurrentAdvertViewModel))
				RaisePropertyChanged(NameOf(ShowAdverts))
				RaisePropertyChanged(NameOf(ShowAdvertsHoriz))
				RaisePropertyChanged(NameOf(ShowAdvertsVert))
			End If
		End Set
	End Property

	Public ReadOnly Property ShowAdvertsHoriz As Boolean
		Get
			' When an advert exists, the horizontal and vertical placements are exclusive and
			' ShowAdverts picks between them. With no advert, both are False.
			Return CurrentAdvertViewModel IsNot Nothing AndAlso ShowAdverts
		End Get
	End Property

	Public ReadOnly Property ShowAdvertsVert As Boolean
		Get
			Return CurrentAdvertViewModel IsNot Nothing AndAlso Not ShowAdverts
		End Get
	End Property

	Private m_ShowAdverts As Boolean = True
	Public Property ShowAdverts As Boolean
		Get
			Return m_ShowAdverts
		End Get
		Set
			If ChangePropertyValue(m_ShowAdverts, Value) Then
				RaisePropertyChanged(NameOf(ShowAdverts))
				RaisePropertyChanged(NameOf(ShowAdvertsHoriz))
				RaisePropertyChanged(NameOf(ShowAdvertsVert))
			End If
		End Set
	End Property

	Public ReadOnly Property HideAdverts_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("HideAdverts_Label", "Hide Adverts")
		End Get
	End Property

	Public ReadOnly Property ShowAdverts_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ShowAdverts_Label", "Show Adverts")
		End Get
	End Property

	Private m_OpenAIViewModel As OpenAIViewModel
	Public Property OpenAIViewModel As OpenAIViewModel
		Get
			Return m_OpenAIViewModel
		End Get
		Set
			If ChangePropertyValue(m_OpenAIViewModel, Value) Then
				RaisePropertyChanged(NameOf(OpenAIViewModel))
			End If
		End Set
	End Property

	Public ReadOnly Property OpenAIImageStream As Stream
		Get
			Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".OpenAI.png")
		End Get
	End Property

	Public ReadOnly Property OpenAI_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("OpenAI_Label", "Open AI")
		End Get
	End Property

	Public ReadOnly Property OpenAITitle_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("OpenAITitle_Label", "Tortenix Xperios Implementation of Open AI")
		End Get
	End Property

	Private m_ShowOpenAI As Boolean = False
	Public Property ShowOpenAI As Boolean
		Get
			Return m_ShowOpenAI
		End Get
		Set
			If ChangePropertyValue(m_ShowOpenAI, Value) Then
				RaisePropertyChanged(NameOf(ShowOpenAI))
				' Each switch to True replaces any earlier OpenAIViewModel with a fresh one.
				' Switching off keeps the last instance.
				If Value Then
					Me.OpenAIViewModel = New OpenAIViewModel()
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property HideOpenAI_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("HideOpenAI_Label", "Hide OpenAi")
		End Get
	End Property

	Public ReadOnly Property ShowOpenAI_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ShowOpenAI_Label", "Show OpenAI")
		End Get
	End Property

	Public ReadOnly Property FrameworkImageStream As Stream
		Get
			Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".Xperios.png")
		End Get
	End Property

	Private m_ShowUpdateNotification As Boolean
	Public Property ShowUpdateNotification As Boolean
		Get
			Return m_ShowUpdateNotification
		End Get
		Set
			If ChangePropertyValue(m_ShowUpdateNotification, Value) Then
				RaisePropertyChanged(NameOf(ShowUpdateNotification))
			End If
		End Set
	End Property

	Public Sub New()
		' IsBackground lets the process end without waiting for the input thread.
		If Bootstrapper.RunBackgroundThreads Then
			CheckForInputThread = New Thread(AddressOf CheckForInput) With {.IsBackground = True}
			CheckForInputThread.Start()
		End If

		Bootstrapper.SessionManager = New SessionManager
		' When the database manager cancels, the console goes back to Home and shows the menu
		' items again.
		XperiosViewModel.DatabaseManagerViewModel.CancelAction = Sub()
																	 DisplayMode = ConsoleViewDisplayModeEnum.Home
																	 ShowMenuItems = True
																 End Sub
		' The Bootstrapper event keeps a reference to this instance for as long as the handler
		' stays attached.
		AddHandler Bootstrapper.BootStrapperPropertyChanged, AddressOf OnBootstrapperPropertyChanged
		' Created last in the constructor; InitialiseEverydayDataCacheUpdateTaskAsync reads
		' _cts.Token, so it must not run before construction finishes.
		_cts = New CancellationTokenSource()
	End Sub

	''' <summary>
	''' Sets the console mode first and then tells the database manager which page to show.
	''' </summary>
	Public Sub SetViewToRegisterDatabase() Implements IConsoleViewModel.SetViewToRegisterDatabase
		DisplayMode = ConsoleViewDisplayModeEnum.RegisterDatabase
		XperiosViewModel.DatabaseManagerViewModel.DisplayMode = DatabaseManagerViewModel.DisplayModeEnum.RegisterOptionDatabase
	End Sub

	''' <summary>
	''' Reads every file in the WelcomeImages folder (<c>%APPDATA%\Xperios\WelcomeImages</c>),
	''' builds an internal list of their names, and returns one image as an open read-stream.
	''' <para>
	'''   • If <see cref="LastHomeDisplay"/> is min-value (first launch) or at least 2 min
	'''     have elapsed since the previous call, a random wallpaper from the list is chosen.<br/>
	'''   • Otherwise the same image is returned again (keeps the UI stable while the screen
	'''     may refresh a lot).
	'''   • When no valid image can be found, a branded default bitmap is returned instead.
	''' </para>
	''' <remarks>
	''' The caller is responsible for disposing the returned <see cref="System.IO.Stream"/>
	''' when it is no longer required.
	''' </remarks>
	''' </summary>
	Private Function GetNextWelcomeImage() As Stream
		' ─────────────────────────────────────────────────────────────────────────────
		' 1.  Resolve the target directory
		' ─────────────────────────────────────────────────────────────────────────────
		Dim xiDir As String = Path.Combine(Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Production), "WelcomeImages")

		' Populate the in-memory list when it is null.
		If WelcomeImageList Is Nothing Then
			' The folder is read only while the list is Nothing, so files that arrive later,
			' including those from the background download below, are not added during this
			' instance's life.
			WelcomeImageList = New List(Of String)
			Dim dir As System.IO.DirectoryInfo
			dir = New DirectoryInfo(xiDir)
			' The folder depends on whether the data manager is Production, which is passed as the
			' second argument to ApplicationDataFolder.
			If Not dir.Exists Then dir.Create()

			' Purge zero-length artefacts and gather all *proper* image names
			Dim BadImages As New List(Of FileInfo)
			' Zero-length files are left out of the list and deleted just after the scan; a file
			' that cannot be deleted is silently kept on disk but still left out.
			For Each fi As FileInfo In dir.GetFiles()
				If fi.Length = 0 Then
					BadImages.Add(fi)
				Else
					WelcomeImageList.Add(fi.Name)
				End If
			Next
			For Each fileInfo In BadImages
				Try
					fileInfo.Delete()
				Catch ex As Exception

				End Try
			Next
			' The download runs without being awaited, so the first read returns at once with
			' whatever images were already on disk. A failed download is only logged.
			Task.Run(Async Function()
						 Try
							 Await DownloadWelcomeImagesAsync(dir)

						 Catch ex As Exception
							 LogError(ex, "GetNextWelcomeImage", "")
						 End Try


					 End Function)

		End If

		' ─────────────────────────────────────────────────────────────────────────────
		' 2.  Decide whether we need a new wallpaper
		' ─────────────────────────────────────────────────────────────────────────────
		If WelcomeImageList.Count > 0 Then

			' Picks a new image on the first read, after a Home reset, or when more than two
			' minutes have passed since the last read. Reads at 10:00 and 10:01:30 keep the same
			' image; a read at 10:04 picks again.
			If LastHomeDisplay = Nothing OrElse
		   LastHomeDisplay.AddMinutes(2) < DateTime.Now Then

				' Next(0, Count) returns an index from 0 to Count - 1; with 5 files it gives 0 to
				' 4. The same file may be picked again.
				Dim ndx As New Random
				CurrentWelcomeImage = ndx.Next(0, WelcomeImageList.Count)
			End If

			' Set on every read, so the two-minute window restarts each time and frequent reads
			' keep the current image.
			LastHomeDisplay = DateTime.Now

			' ─────────────────────────────────────────────────────────────────────────
			' 3.  Try to open the chosen image
			' ─────────────────────────────────────────────────────────────────────────
			Try

				' Opens read-only by default: File.OpenRead
				Return System.IO.File.OpenRead(Path.Combine(xiDir, WelcomeImageList(CurrentWelcomeImage)))
			Catch ex As Exception
				' Any I/O hiccup → fall back to the embedded default wallpaper
			End Try
		Else
			' Even with no images the timer is stamped, and the embedded default bitmap below is
			' returned.
			LastHomeDisplay = DateTime.Now
		End If

		' ─────────────────────────────────────────────────────────────────────────────
		' 4.  Fallback – return the built-in bitmap
		' ─────────────────────────────────────────────────────────────────────────────
		Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".ProductWelcomeDefault.png")
	End Function


	Public Sub BroadcastRefreshToolbar() Implements IConsoleViewModel.BroadcastRefreshToolbar
		' These visibilities depend on LoggedIn and DatabaseIsOpen. ResetDataCacheVisible gets its
		' change notice only here, not from those setters.
		RaisePropertyChanged(NameOf(SwitchDatabaseVisible))
		RaisePropertyChanged(NameOf(LogInOutLabelVisible))
		RaisePropertyChanged(NameOf(ResetDataCacheVisible))
		Dim message As New WindowMessage With {.WindowMessageType = WindowMessage.WindowMessageTypeEnum.RefreshToolbar}
		' Record card windows outside the console are refreshed through a window message from the
		' view loader.
		CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).MessageRecordCardWindows(message)
		If DisplayContainerViewModel IsNot Nothing Then
			' Only a child that implements IRecordCardBaseViewModel has a toolbar coordinator to
			' refresh; other children, and an empty container, are skipped.
			If DisplayContainerViewModel.ChildViewModel IsNot Nothing AndAlso GetType(IRecordCardBaseViewModel).IsAssignableFrom(DisplayContainerViewModel.ChildViewModel.GetType) Then
				CType(DisplayContainerViewModel.ChildViewModel, IRecordCardBaseViewModel).ToolbarCoordinator.RefreshToolbarOnce()
			End If
		End If
	End Sub

	Private Sub RefreshStatusBar()
		' Asks bindings to re-read every status bar text, each of which is worked out on the fly
		' from the current configuration, user and settings.
		RaisePropertyChanged(NameOf(ConnectionMode))
		RaisePropertyChanged(NameOf(ConnectionID))
		RaisePropertyChanged(NameOf(CustomerName))
		RaisePropertyChanged(NameOf(CurrentTheme))
		RaisePropertyChanged(NameOf(DisplayLanguage))
		RaisePropertyChanged(NameOf(FilterAreaDsc))
	End Sub

	''' <summary>
	''' Backing field for ShowLookup; the lookup panel starts out visible.
	''' </summary>
	Private m_ShowLookup As Boolean = True

	'Used in order to provide a "switch on to view that one frame on the lookup screen". Any changes to anything on the screen
	'will reset this back to default on - ie the user has to instruct the screen to show the LK
	Private m_UserHasManuallyShownLookup As Boolean = False

	Private m_HelpPopupEnabled As Boolean = False

	''' <summary>
	''' Executing assembly used for all reflection lookups and embedded images, so the view model
	''' types and resources must live in this assembly. The field's name hides the Reflection type
	''' inside the class, which is why the type is fully qualified here.
	''' </summary>
	Private Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

	Public Sub SetLookupVisibility(Visible As Boolean) Implements IConsoleViewModel.SetLookupVisibility
		' An automatic request is ignored when the user has just changed ShowLookup. Writing the
		' field directly, rather than through ShowLookup, keeps the manual flag from being set by
		' this call.
		If UserHasManuallyShownLookup = False Then
			m_ShowLookup = Visible
			RaisePropertyChanged(NameOf(ShowLookup))
			RaisePropertyChanged(NameOf(LookupPanelVisible))
			RaisePropertyChanged(NameOf(SplitterVisible))
			' Needs a main display panel with a view model; unlike the ShowLookup setter, there is
			' no Nothing check here.
			DisplayContainerViewModel.MainDisplayPanel.ViewModel.ToolbarCoordinator.RefreshToolbarOnce()
		End If
		' Always cleared, so a manual choice overrides one automatic call only. The next call
		' applies its value.
		Me.UserHasManuallyShownLookup = False
	End Sub

	Private m_MenuBarButtonCommand As Object
	Public ReadOnly Property MenuBarButtonCommand As Object
		Get
			' Built once through the resolved command factory and reused for every later binding.
			If m_MenuBarButtonCommand Is Nothing Then
				Dim cf As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
				m_MenuBarButtonCommand = cf.CreateCommandInstance(AddressOf MenuBarButtonPressed, AddressOf MenuBarButtonCommandCanExecute)
			End If
			Return m_MenuBarButtonCommand
		End Get
	End Property

	''' <summary>
	''' The menu bar command is always enabled.
	''' </summary>
	Private Function MenuBarButtonCommandCanExecute(Arg As Object) As Boolean
		Return True
	End Function

	Private Sub DisplayRecordCardView()
		' ShowLookup may mark the lookup as manually shown; the line after clears that mark,
		' because this display is not a user choice.
		ShowLookup = True
		Try
			UserHasManuallyShownLookup = False
			' True when the container already shows this same menu item in record card mode.
			' Nothing is rebuilt in that case, and only the collection container is shown.
			Dim ThisIsACollectionView As Boolean = Not DisplayContainerViewModel.MenuItem Is Nothing AndAlso DisplayContainerViewModel.MenuItem.ItemKey = SelectedMenuItem.ItemKey AndAlso DisplayMode = ConsoleViewDisplayModeEnum.RecordCardDataDisplay

			If Not ThisIsACollectionView Then
				Dim LKVM As ILKBaseViewModelCollection
				' Lookup view models are found by naming convention. ItemKey "Customer" resolves
				' "Tortenix.Xperios.ViewModels.LKCustomerViewModelCollection" in this assembly
				' only. A missing type gives Nothing rather than an exception.
				Dim t As Type = Assembly.GetType("Tortenix.Xperios.ViewModels.LK" & SelectedMenuItem.ItemKey & "ViewModelCollection")
				If t Is Nothing Then
					DisplayErrorMessage(LoadLookupVM_Label, LookUpVM_Label & " " & SelectedMenuItem.ItemKey & " " & XperiosLanguage.GetLanguageString("NotDefined_Label", "not defined"), True)
					Exit Sub
				End If
				LKVM = CType(Activator.CreateInstance(t), ILKBaseViewModelCollection)
				If LKVM Is Nothing Then
					DisplayErrorMessage(LoadLookupVM_Label, LookUpVM_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
					Exit Sub
				End If
				' EmbeddedInConsole and DisplayContainerViewModel are set by late binding, so the
				' concrete lookup type must expose them; a missing member throws and is reported
				' by the outer Catch.
				CObj(LKVM).EmbeddedInConsole = True
				CObj(LKVM).DisplayContainerViewModel = DisplayContainerViewModel

				LKVM.MenuItem = SelectedMenuItem

				' Clears any task collection before the new lookup collection is attached.
				DisplayContainerViewModel.TaskViewModelCollection = Nothing

				'Set up the context panel at the bottom of the Main Panel only if it is NOT a Collection screen
				DisplayContainerViewModel.LKViewModelCollection = LKVM
				DisplayContainerViewModel.MenuItem = SelectedMenuItem

				' The lookup view is also resolved by menu key; a missing view stops the display
				' with an error message.
				LKDisplayView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemLKView(SelectedMenuItem.ItemKey)
				If LKDisplayView Is Nothing Then
					DisplayErrorMessage(LoadLookup_Label, LookUpView_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
					Exit Sub
				End If

				' DataContext is set by late binding on whatever object the view loader returned.
				LKDisplayView.DataContext = LKVM

				Dim RecordCardVM As IRecordCardBaseViewModel
				' The record card type name is the menu key plus "ViewModel", so the key
				' "Customer" needs Tortenix.Xperios.ViewModels.CustomerViewModel. A missing type
				' makes CreateInstance throw, and the outer Catch reports it.
				RecordCardVM = CType(Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel")), IRecordCardBaseViewModel)
				RecordCardVM.SetDisplayContainerViewModel(DisplayContainerViewModel)
				RecordCardVM.DefineInitialMenu(SelectedMenuItem)

				Dim myPanel As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(SelectedMenuItem.ItemKey)
				If myPanel Is Nothing Then
					DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
					Exit Sub
				End If
				' The panel is attached before the root is set and before the view model is
				' initialised, so the steps below already have their display container and panel.
				DisplayContainerViewModel.SetMainPanel(CType(myPanel, IDisplayPanelChild), RecordCardVM, SelectedMenuItem.ItemKey)
				RecordCardVM.SetRootViewModel(RecordCardVM)
				' Its parts are made as a chosen row's card's are (DisplayContainerViewModel.SelectRecordCardAsync):
				' its toolbar asks them at once (the service type's message content manager).
				RecordCardVM.DefineDependantViewModels()
				' Initialisation runs before the inline toolbar refresh, so the toolbar reflects
				' the initialised state.
				RecordCardVM.InitialiseViewModel()
				RecordCardVM.ToolbarCoordinator.RefreshToolbarInline()
				' A list that fails to load is left empty; its error is shown as the console's other loads show theirs.
				Task.Run(Async Function()
							 Dim Loaded = Await LKVM.InitialLoadLookupItemsAsync()
							 If Not Loaded.Success Then DisplayErrorMessage(LoadLookup_Label, Loaded.ErrorContext, True, Nothing)
						 End Function)
				' The mode switches at once, before the background lookup load completes.
				DisplayMode = ConsoleViewDisplayModeEnum.RecordCardDataDisplay
				CType(LKVM, IHelpPopup).HelpPopupEnabled = True
			Else
				Dim Panel = CType(DisplayContainerViewModel.MainDisplayPanel, DisplayPanelViewModel)
			End If
			' Runs for both a new display and a repeat selection of the current one.
			XperiosViewModel.ConsoleViewModel.ShowCollectionDisplayContainer = True
		Catch ex As Exception
			' Any failure while building, such as a missing type or a failed cast, is reported
			' with the menu key and the exception message instead of being thrown.
			DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
		End Try
	End Sub

	''' <summary>
	''' This method will work out which dialog to dispolay and then display it.
	''' </summary>
	''' <remarks></remarks>
	Private Sub DisplayDialogView()
		Try
			' Dialogs are found by ItemClass rather than ItemKey: the class "Backup" needs
			' Tortenix.Xperios.ViewModels.BackupViewModel. The panel is still registered under
			' ItemKey.
			Dim VM = CType(System.Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemClass & "ViewModel")), IDialogViewModel)

			Dim Panel As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemDialogView(SelectedMenuItem.ItemClass)
			If Panel Is Nothing Then
				DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemClass & " " & NotImplementedError_Label, True)
				Exit Sub
			End If
			' The panel is set before the mode changes to UtilityDisplay, so the utility area
			' already has content when it becomes visible.
			DisplayContainerViewModel.SetMainPanel(CType(Panel, IDisplayPanelChild), VM, SelectedMenuItem.ItemKey)

			DisplayMode = ConsoleViewDisplayModeEnum.UtilityDisplay
			VM.SetDisplayContainerViewModel(DisplayContainerViewModel)
			VM.MenuItem = SelectedMenuItem
			DisplayContainerViewModel.MenuItem = SelectedMenuItem

			' Closing the dialog empties the container and returns to Home, the same way the
			' assistant close methods do.
			VM.CloseAction = Sub()
								 DisplayContainerViewModel.Clear()
								 DisplayMode = ConsoleViewDisplayModeEnum.Home
							 End Sub
			VM.InitialiseViewModel()
			VM.SetRootViewModel(VM)

			' The view model must also implement IUpdateableViewModel; otherwise the cast throws
			' and the outer Catch reports it. The loading indicator starts before the background
			' load.
			CType(VM, IUpdateableViewModel).StartScreenUpdate("Loading...", 0)
			Task.Run(Async Function()
						 Try
							 Await VM.InitialiseDataloadAsync()
						 Catch ex As Exception
						 End Try
						 ' Load errors are swallowed above, so the loading indicator always ends,
						 ' whether or not the load succeeded.
						 CType(VM, IUpdateableViewModel).EndScreenUpdate()
					 End Function)
		Catch ex As Exception
			' The error names ItemKey, while the type and view above are looked up by ItemClass.
			DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
		End Try
	End Sub

	''' <summary>
	''' Cancelled to stop the daily cache refresh loop; created in the constructor.
	''' </summary>
	Private _cts As CancellationTokenSource

	''' <summary>
	''' Gets the Database Manager Viewmodel
	''' </summary>
	Public ReadOnly Property DatabaseManagerViewModel As DatabaseManagerViewModel
		Get
			' Forwards the shared instance held by XperiosViewModel; this class keeps no copy.
			Return XperiosViewModel.DatabaseManagerViewModel
		End Get
	End Property

	Private m_PopupMenuOpen As Boolean
	''' <summary>
	''' Gets or sets the Popup menu open flag
	''' </summary>
	Public Property PopupMenuOpen As Boolean
		Get
			Return m_PopupMenuOpen
		End Get
		Set
			If ChangePropertyValue(m_PopupMenuOpen, Value) Then
				RaisePropertyChanged(NameOf(PopupMenuOpen))
			End If
		End Set
	End Property

	Private m_DashboardMode As DashboardModeEnum = DashboardModeEnum.Home
	''' <summary>
	''' What the home area shows: the welcome page, release notes, dashboards, the get started
	''' library or the knowledge base.
	''' </summary>
	Public Property DashboardMode As DashboardModeEnum
		Get
			Return m_DashboardMode
		End Get
		Set
			If ChangePropertyValue(m_DashboardMode, Value) Then
				RaisePropertyChanged(NameOf(DashboardMode))
			End If
		End Set
	End Property

	Private m_ReleaseNote_SelectLatestViewModel As ReleaseNote_SelectLatestViewModel
	Public Property ReleaseNote_SelectLatestViewModel As ReleaseNote_SelectLatestViewModel
		Get
			Return m_ReleaseNote_SelectLatestViewModel
		End Get
		Set
			If ChangePropertyValue(m_ReleaseNote_SelectLatestViewModel, Value) Then
				RaisePropertyChanged(NameOf(ReleaseNote_SelectLatestViewModel))
			End If
		End Set
	End Property

	Private m_LibraryGetStartedViewModel As LibraryViewModel
	Public Property LibraryGetStartedViewModel As LibraryViewModel
		Get
			Return m_LibraryGetStartedViewModel
		End Get
		Set
			If ChangePropertyValue(m_LibraryGetStartedViewModel, Value) Then
				RaisePropertyChanged(NameOf(LibraryGetStartedViewModel))
			End If
		End Set
	End Property

	''' <summary>
	''' When the advert list was last read from the server; Nothing until the first read.
	''' </summary>
	Private AdvertsLoaded As Date

	Private m_FilterAreaDsc As String = ""
	''' <summary>
	''' Status bar text naming the area the lists are filtered by; empty when no area filter applies.
	''' </summary>
	Public Property FilterAreaDsc As String
		Get
			Return m_FilterAreaDsc
		End Get
		Set
			If ChangePropertyValue(m_FilterAreaDsc, Value) Then
				RaisePropertyChanged(NameOf(FilterAreaDsc))
			End If
		End Set
	End Property

	''' <summary>
	''' The area filter option is offered only to a user who has an area.
	''' </summary>
	Public ReadOnly Property ApplyAreaFilter_Visible As Boolean
		Get
			Return XperiosViewModel.CurrentUserModel IsNot Nothing AndAlso XperiosViewModel.CurrentUserModel.Area.HasValue
		End Get
	End Property

	Public ReadOnly Property DisplayLanguage As String
		Get
			' Empty until the contact view model exists; otherwise it shows that contact's
			' formatted language code.
			If XperiosViewModel.ZendevioContactViewModel Is Nothing Then
				Return ""
			End If
			Return XperiosViewModel.ZendevioContactViewModel.LanguageCode_Formatted
		End Get
	End Property

	''' <summary>
	''' Gets a Stream that represents the next welcome image
	''' </summary>
	Public ReadOnly Property ProductWelcomeImageStream As Stream
		Get
			' Every read opens a new stream and restarts the two-minute window in
			' GetNextWelcomeImage.
			Return GetNextWelcomeImage()
		End Get
	End Property

	''' <summary>
	''' Switch Database Menu Item is visible once the user has signed in
	''' </summary>
	Public ReadOnly Property SwitchDatabaseVisible As Boolean
		Get
			' Follows LoggedIn only. The LoggedIn and DatabaseIsOpen setters both raise this name.
			Return LoggedIn
		End Get
	End Property

	''' <summary>
	''' Shows the Login/Out Button
	''' </summary>
	Public ReadOnly Property LogInOutLabelVisible As Boolean
		Get
			' The login/out label is shown in every state.
			Return True
		End Get
	End Property

	''' <summary>
	''' Resets the Data Cache Menu Item: needs an open database and a signed-in user.
	''' </summary>
	Public ReadOnly Property ResetDataCacheVisible As Boolean
		Get
			' Needs both an open database and a signed-in user.
			Return DatabaseIsOpen AndAlso LoggedIn
		End Get
	End Property

	''' <summary>
	''' These error labels are localised strings with English fallbacks, used to build the messages
	''' in DisplayRecordCardView and DisplayDialogView.
	''' </summary>
	Public ReadOnly Property LoadView_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("LoadView_Label", "Load View")
		End Get
	End Property

	Public ReadOnly Property ViewFor_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ViewFor_Label", "View for")
		End Get
	End Property

	Public ReadOnly Property NotImplementedError_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("NotImplementedError_Label", "not implemented yet or cannot be displayed due to the error")
		End Get
	End Property

	Public ReadOnly Property LoadLookup_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("LoadLookup_Label", "Load Lookup")
		End Get
	End Property

	Public ReadOnly Property LookUpView_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("LookUpView_Label", "Lookup View for")
		End Get
	End Property

	Public ReadOnly Property LoadLookupVM_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("LoadLookupVM_Label", "Load Lookup View Model")
		End Get
	End Property

	Public ReadOnly Property LookUpVM_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("LookUpVM_Label", "Lookup View Model for")
		End Get
	End Property

	''' <summary>
	''' The Bootstrapper's shared settings (such as InShowIDsMode) are passed on to the console's bindings.
	''' </summary>
	Private Sub OnBootstrapperPropertyChanged(sender As Object, e As Tortenix.Core.BootstrapperPropertyChangedEventArgs)
		' The name is forwarded unchanged, so a binding refreshes only when this view model has a
		' property of the same name.
		RaisePropertyChanged(e.PropertyName)
	End Sub

	Private Async Sub MenuBarButtonPressed(Param As Object)
		' In an Async Sub, an exception from the awaited call is rethrown on the synchronisation
		' context rather than returned to the command.
		Await MenuBarButtonCommandExecuteAsync(Param)
	End Sub

	''' <summary>
	''' Closing an assistant empties the container and returns the console to Home.
	''' </summary>
	Private Sub CloseClientAssistant()
		' The issue list is marked out of view before the container is cleared and the console
		' goes back to Home.
		ClientAssistantViewModel.IssueViewModelCollection.InView = False
		DisplayContainerViewModel.Clear()
		DisplayMode = ConsoleViewDisplayModeEnum.Home
	End Sub

	Private Sub CloseUserAssistant()
		' Does the same as CloseClientAssistant, for the user assistant's issue list.
		UserAssistantViewModel.IssueViewModelCollection.InView = False
		DisplayContainerViewModel.Clear()
		DisplayMode = ConsoleViewDisplayModeEnum.Home
	End Sub

	''' <summary>
	''' Once a day (at the first pass after midnight) the local data cache is refreshed in full,
	''' as the Reset Data Cache option does; ends when the console is cancelled.
	''' </summary>
	Private Async Function InitialiseEverydayDataCacheUpdateTaskAsync() As Task
		' Starts from today, so the first refresh happens on the first pass after the next
		' midnight, not at start-up.
		Dim LastUpdate As Date = Date.Today
		Try
			Do While Not _cts.Token.IsCancellationRequested
				' Passing the token makes the delay throw when _cts is cancelled, which ends the
				' loop through the Catch below.
				Await Task.Delay(TimeSpan.FromMinutes(15), _cts.Token)
				' With a start at 23:55 on one day, the pass at 00:10 the next day sees a later
				' date, records it and sets ForceResync once. Later passes that day see the same
				' date and skip.
				If Date.Today > LastUpdate Then
					LastUpdate = Date.Today
					' Only sets the flag; the resync itself is done elsewhere when the local
					' database reads it.
					LocalDatabase.ForceResync = True
				End If
			Loop
		Catch ex As OperationCanceledException
			'cancelled with the console
		End Try
	End Function

End Class
