' Waits for the local database to finish synchronising, then builds the console's hamburger menus,
' assistant view models and global list-filter flags, and starts the background work that runs
' after that. Control runs one way in a fixed order: sync wait, menu load from an embedded XML
' resource, toolbar collections, assistant setup, contact statistics, bank holidays, update check,
' desktop tasks, release-note check and advert fetch. The _cts token ends the sync wait and is
' passed to the task monitor loop. MenuManager and the shared XperiosViewModel hold the state that
' later screens read.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Helpers
Imports VelneNor.SDK
Imports Tortenix.Xperios.Processes

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

#Region "XMLDoc - Public Procedures"


    ''' <summary>
    ''' Returns an empty reply when cancelled during the sync wait, the failed reply when the menu
    ''' cannot load, and otherwise the successful menu-load reply once every later step has run.
    ''' </summary>
    Private Async Function RunPostLocalDatabaseOpenFunctionsAsync() As Task(Of ServerReplyContext)

        'Resolve Authentication to initialise settings from SharedInformation
        Bootstrapper.Resolve(Of IZendevioAuthentication)()

        'Ensure Database is fully synchronised before any further processing starts
        'This can take some time
        While LocalDatabase.SyncInProgress

            ' Checked once per pass; a cancel during a delay makes Task.Delay throw a cancellation
            ' exception instead of reaching this return.
            If _cts.Token.IsCancellationRequested Then
                Return New ServerReplyContext
            End If

            ' A new database is polled every 60 seconds and an existing one every 5, so a new
            ' database whose sync ends just after a check can wait nearly a full minute more.
            If LocalDatabase.IsNewDatabase = True Then
                Await Task.Delay(60000, _cts.Token)
            Else
                Await Task.Delay(5000, _cts.Token)
            End If

        End While

        ' The resource name is the assembly name plus ".Menu.xml", so an assembly named X reads
        ' X.Menu.xml.
        Dim f As Stream = Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".Menu.xml")
        Dim menuLoadReply As ServerReplyContext = MenuManager.LoadMenu(f, Assembly)
        ' Stopping here leaves the menu collections, assistants and flags below unset.
        If Not menuLoadReply.Success Then
            Return menuLoadReply
        End If

        'Define the Help Menu Items Collection
        HamburgerHelpMenuItems = New ObservableCollection(Of ToolBarItem) From {
                New ToolBarItem With {.ToolBarItemKey = "Assistance", .ToolBarDsc = XperiosLanguage.GetLanguageString("Menu_Assistance", "Assistance"), .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ButtonWithSideText, .ToolBarToolTip = XperiosLanguage.GetLanguageString("Assistance", "Click to get Assistance"), .ToolBarItemVisibleAction = Nothing, .ToolBarItemVisible = True}
        }


        ' Both are replaced on every run, and the same display container is handed to both
        ' assistants below so they share it.
        SubMenuItems = New Dictionary(Of String, ObservableCollection(Of ToolBarItem))
        DisplayContainerViewModel = New DisplayContainerViewModel

        'Define the Function Menu Items Collection 
        Dim tmpToolBarItemColletion As New ObservableCollection(Of ToolBarItem)
        ' Sorting by path and then key keeps the toolbar order stable; an item passes only if it
        ' is included, visible to this user and licensed.
        For Each itm As MenuItem In From childItem In MenuManager.MenuStack.ChildItems Order By childItem.ItemPath, childItem.ItemKey
            'Only add item if functional
            If itm.IncludeInMenu Then
                'Only add the menu item if the user is an administrator, has access to at least one sub child menu item, or its deemed to be always displayed
                If MenuManager.UserIsAnAdministrator = True OrElse itm.IsFunctionHasAllowedChildren = True OrElse itm.AlwaysDisplay = True Then
                    'Add the menu item if licenses exist
                    If CheckLicenseExists(itm) = True Then
                        ' The text falls back to ItemName when no language string exists for
                        ' "Menu_" plus the key; the tooltip is the "Click to open" text followed
                        ' by that same description.
                        tmpToolBarItemColletion.Add(New ToolBarItem With {.ToolBarItemKey = itm.ItemKey, .ToolBarDsc = XperiosLanguage.GetLanguageString("Menu_" & itm.ItemKey, itm.ItemName), .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ButtonWithSideText, .ToolBarToolTip = XperiosLanguage.GetLanguageString("ClicktoOpen_ToolTip", "Click to open") & " " & XperiosLanguage.GetLanguageString("Menu_" & itm.ItemKey, itm.ItemName), .ToolBarItemVisibleAction = Nothing, .ToolBarItemVisible = True})
                    End If
                End If
            End If
        Next

        ' Training and OnlineResource are added after every menu item and skip the inclusion,
        ' access and licence checks.
        tmpToolBarItemColletion.Add(New ToolBarItem With {.ToolBarItemKey = "Training", .ToolBarDsc = XperiosLanguage.GetLanguageString("Menu_OnlineTraining", "Online Training"), .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ButtonWithSideText, .ToolBarToolTip = XperiosLanguage.GetLanguageString("OnlineTraining_ToolTip", "Click to open your online training"), .ToolBarItemVisibleAction = Nothing, .ToolBarItemVisible = True})
        tmpToolBarItemColletion.Add(New ToolBarItem With {.ToolBarItemKey = "OnlineResource", .ToolBarDsc = XperiosLanguage.GetLanguageString("Menu_OnlineResource", "Online Resource"), .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ButtonWithSideText, .ToolBarToolTip = XperiosLanguage.GetLanguageString("OnlineResource_ToolTip", "Click to open your online resources"), .ToolBarItemVisibleAction = Nothing, .ToolBarItemVisible = True})

        'Initialise Assistant View Models and the Desktop Tasks View Model (before the menu shows, as a menu press uses them)
        XperiosViewModel.DesktopTasksViewModel = New DesktopTasksViewModel()
        ' The manager-mode assistant is tied to the toolbar item keyed "Assistance" in the
        ' function menu list; FirstOrDefault gives Nothing when no menu item has that key.
        ClientAssistantViewModel = New AssistantViewModel(TortenixEnums.AssistanceOperationModeEnum.AssistanceManager)
        ClientAssistantViewModel.SetDisplayContainerViewModel(DisplayContainerViewModel)
        ClientAssistantViewModel.InitialiseViewModel()
        Await ClientAssistantViewModel.InitialiseDataloadAsync()
        ClientAssistantViewModel.IssueViewModelCollection.ToolBarItem = (From TmpObj In tmpToolBarItemColletion Where TmpObj.ToolBarItemKey = "Assistance").FirstOrDefault
        ClientAssistantViewModel.CloseAction = AddressOf CloseClientAssistant

        ' The user-mode assistant is bound to index 0 of the help menu, the only item created
        ' above.
        UserAssistantViewModel = New AssistantViewModel(TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired)
        UserAssistantViewModel.SetDisplayContainerViewModel(DisplayContainerViewModel)
        UserAssistantViewModel.InitialiseViewModel()
        Await UserAssistantViewModel.InitialiseDataloadAsync()
        UserAssistantViewModel.IssueViewModelCollection.ToolBarItem = HamburgerHelpMenuItems(0)
        UserAssistantViewModel.CloseAction = AddressOf CloseUserAssistant

        ' The menu is published only after both assistants are ready, so a menu press never
        ' reaches an uninitialised assistant.
        HamburgerMenuItems = tmpToolBarItemColletion

        RaisePropertyChanged(NameOf(HamburgerMenuItems))
        RaisePropertyChanged(NameOf(HamburgerHelpMenuItems))

        'Show the menu items in the Main Menu
        ShowMenuItems = True

        'Populate global stats flag to dictate whether screens default to date filters
        Using proxy As New ContactProxy
            ' Each flag is true only when its count is strictly above 250: 250 pupils gives False
            ' and 251 gives True. A missing statistic key yields the default pair with Value 0, so
            ' its flag is False. A failed call leaves all five flags unchanged.
            Dim result As ServerObjectListReplyContext(Of KeyValuePair(Of Integer, Integer)) = Await proxy.GetContactStatsAsync()
            If result.Success Then
                'Get schools count from db
                Dim schoolscount As KeyValuePair(Of Integer, Integer) = (From MyKeyValuePair In result.ObjectList Where MyKeyValuePair.Key = DatabaseEnums.ContactStatisticSchool).FirstOrDefault
                XperiosViewModel.SchoolsRequireFilter = (schoolscount.Value > 250)

                'Get pupils count from db
                Dim pupilscount As KeyValuePair(Of Integer, Integer) = (From MyKeyValuePair In result.ObjectList Where MyKeyValuePair.Key = DatabaseEnums.ContactStatisticPupil).FirstOrDefault
                XperiosViewModel.PupilsRequireFilter = (pupilscount.Value > 250)

                'Get debtors count from db
                Dim debtorscount As KeyValuePair(Of Integer, Integer) = (From MyKeyValuePair In result.ObjectList Where MyKeyValuePair.Key = DatabaseEnums.ContactStatisticDebtor).FirstOrDefault
                XperiosViewModel.DebtorsRequireFilter = (debtorscount.Value > 250)

                'Get bookers count from db
                Dim bookerscount As KeyValuePair(Of Integer, Integer) = (From MyKeyValuePair In result.ObjectList Where MyKeyValuePair.Key = DatabaseEnums.ContactStatisticBooker).FirstOrDefault
                XperiosViewModel.BookersRequireFilter = (bookerscount.Value > 250)

                'Get teachers count from db
                Dim teacherscount As KeyValuePair(Of Integer, Integer) = (From MyKeyValuePair In result.ObjectList Where MyKeyValuePair.Key = DatabaseEnums.ContactStatisticStaff).FirstOrDefault
                XperiosViewModel.TeachersRequireFilter = (teacherscount.Value > 250)
            End If
        End Using

        Dim loadCalendarsResult As ServerReplyContext = Await ScheduleViewModel.LoadBankHolidaysAsync()
        ' The update check is started without being awaited, so loading continues straight away.
        If XperiosViewModel.IsUpdatingAvailable = True Then
            FireOffSoftwareUpdateCheckTask()
        End If

        'Initialise Desktop Tasks
        Await XperiosViewModel.DesktopTasksViewModel.DefineXperiosTasksAsync()
        ' The task counts are refreshed each minute from here on, as the user tasks start in V5.
        If Bootstrapper.RunBackgroundThreads Then Task.Run(Function() XperiosViewModel.DatabaseManagerViewModel.RunXperiosTasksMonitorLoopAsync(_cts.Token))
        ' Started without an await, so the cache update runs alongside the rest of this method and
        ' later user actions.
        Task.Run(AddressOf InitialiseEverydayDataCacheUpdateTaskAsync)

        If XperiosViewModel.CurrentUserModel.UserID <> Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff") AndAlso (XperiosViewModel.CurrentUserModel.ReleaseNoteVersion = "" OrElse System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() <> XperiosViewModel.CurrentUserModel.ReleaseNoteVersion) Then
            XperiosViewModel.CurrentUserModel.ReleaseNoteVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
            Await UpdateUserDetailsAsync()
            Await LoadReleaseNoteAsync()
            AddNotification(TortenixCoreEnums.NotificationTypeEnum.NewRelease_Notification, $"Version {System.Reflection.Assembly.GetExecutingAssembly().GetName().Version} of Xperios Installed", "")
        End If
        Dim advertreply As ServerReplyContext = Await GetNextAdvertAsync()
        ' The reset-cache visibility may depend on state set above, so bound views re-read it at
        ' the end.
        RaisePropertyChanged(NameOf(ResetDataCacheVisible))

        ' Reaching this line means the menu loaded; later steps do not change the reply.
        Return menuLoadReply

    End Function

#End Region

End Class
