' Routes every menu-bar and popup-menu command, identified by a string key, to the view-model
' change it requests. Panel toggles and theme changes are handled at once. Every other key first
' asks TerminateExistingOptionAsync whether the current option may end, and stops with False if it
' may not. After that, the method switches dashboard modes, signs in or out, switches databases,
' or opens a menu item, using MenuManager lookups and the shared CurrentSelectedMainMenuItem
' state. Submenus are built from the menu tree once per main item and then cached in SubMenuItems.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.ClientPayloads
Imports Tortenix.Xperios.Core

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel, IHelpPopup


    ''' <summary>
    ''' Param is read as a string key throughout. The result is False only when the current option
    ''' refuses to end; every handled or unrecognised key returns True.
    ''' </summary>
    Private Async Function MenuBarButtonCommandExecuteAsync(Param As Object) As Task(Of Boolean)
        ' Keys in this first Select change only panel or theme state, so they return before the
        ' current option is asked to terminate.
        Select Case CStr(Param)
            Case "ShowNotifications"
                ' The new visibility is set before the notification count is recalculated, so the
                ' count sees the updated state.
                ShowNotifications = Not ShowNotifications
                SetNoOfNotificationsToShow()
                Return True
            Case "HideLookup"
                ShowLookup = False
                Return True
            Case "ShowLookup"
                ShowLookup = True
                Return True
            ' Both keys flip the same flag, so the panel toggles whichever key is sent.
            Case "ShowNews", "HideNews"
                ShowNewsPanel = Not ShowNewsPanel
                Return True
            Case "popup_RoyalLightTheme", "popup_RoyalDarkTheme", "popup_IGTheme", "popup_MetroTheme", "popup_MetroDarkTheme", "popup_Office2013Theme"
                ' The theme name is cut out between the prefix and the first "Theme". For example,
                ' "popup_MetroDarkTheme" gives start 6, IndexOf 15 and length 9, which yields
                ' "MetroDark".
                Dim ThemeKey As Object = Param.Substring("popup_".Length, Param.IndexOf("Theme") - "popup_".Length)
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle(ThemeKey)
                ' The style is applied even with no signed-in user; it is stored on the user and
                ' saved only when a user model exists.
                If XperiosViewModel.CurrentUserModel IsNot Nothing Then
                    XperiosViewModel.CurrentUserModel.Theme = ThemeKey
                    Await UpdateUserDetailsAsync()
                End If
                PopupMenuOpen = False
                ' Raised by hand so bindings to CurrentTheme re-read the value after the style
                ' manager has switched.
                RaisePropertyChanged("CurrentTheme")
                Return True
        End Select

        ' Everything below runs only if the current option agrees to end. False is returned
        ' with the earlier state unchanged.
        If Await TerminateExistingOptionAsync() = False Then Return False

        ' Keys from here on change the main view, so they run only after the previous option has
        ' been terminated.
        Select Case CStr(Param)
            Case "Dashboard"
                ' The mode is set after the load is awaited, so the dashboard view switches only
                ' once its data is present.
                Await LoadDashboardAsync()
                DashboardMode = DashboardModeEnum.Dashboards
            Case "GetStarted"
                Await LoadLibraryAsync()
                DashboardMode = DashboardModeEnum.GetStarted
            Case "Documentation"
                ' UseShellExecute must be True for the shell to open the address in the default
                ' handler rather than treat it as an executable.
                Dim DocsAddress As String = "http:\\help.example"
                Process.Start(New ProcessStartInfo(DocsAddress) With {.UseShellExecute = True})
            Case "KnowledgeBase"
                DashboardMode = DashboardModeEnum.KnowledgeBase
            Case "ReleaseInfo"
                ' Release notes are loaded only on first use; later visits reuse the existing view
                ' model.
                If ReleaseNote_SelectLatestViewModel Is Nothing Then
                    Await LoadReleaseNoteAsync()
                End If
                DashboardMode = DashboardModeEnum.ReleaseNotes
            Case Else

                ' Any other key first resets the dashboard to Home, even if a later branch then
                ' returns early.
                DashboardMode = DashboardModeEnum.Home

                ' Pressing the already-open main item again collapses its grid and clears the
                ' selection. For example, with "Hamburger" selected, sending "Hamburger" sets
                ' "CollapseHamburgerMenuGrid" and returns. "Home" never counts as a repeat press.
                If CurrentSelectedMainMenuItem IsNot Nothing Then
                    If CurrentSelectedMainMenuItem.ItemKey <> "Home" AndAlso CurrentSelectedMainMenuItem.ItemKey = CStr(Param) Then
                        Select Case CurrentSelectedMainMenuItem.ItemKey
                            Case "Hamburger"
                                HamburgerMenuGridAction = "CollapseHamburgerMenuGrid"
                            Case Else
                                HamburgerMenuGridAction = "CollapseItemMenuGrid"
                        End Select
                        CurrentSelectedMainMenuItem = Nothing
                        Return True
                    Else
                        ' Any other key quickly collapses the open grid before the new key is
                        ' handled. CurrentSelectedMainMenuItem stays set here, and the child-item
                        ' branch further down depends on that.
                        Select Case CurrentSelectedMainMenuItem.ItemKey
                            Case "Hamburger"
                                HamburgerMenuGridAction = "FastCollapseHamburgerMenuGrid"
                            Case Else
                                HamburgerMenuGridAction = "FastCollapseItemMenuGrid"
                        End Select
                    End If
                End If

                ' HomeMenuItem holds the top-level item whose key matches Param. It stays Nothing
                ' when the stack is missing or no top-level key matches, for example when Param is
                ' a child item's key.
                Dim HomeMenuItem As MenuItem = Nothing
                If MenuManager.MenuStack IsNot Nothing Then
                    HomeMenuItem = MenuManager.MenuStack.ChildItems.Where(Function(x) x.ItemKey = CStr(Param)).FirstOrDefault()
                End If

                Select Case CStr(Param)
                    ' Both key pairs flip their flag, whichever of the two keys is sent.
                    Case "ShowAdvert", "HideAdvert" : ShowAdverts = Not ShowAdverts

                    Case "ShowOpenAI", "HideOpenAI" : ShowOpenAI = Not ShowOpenAI

                    Case "popup_AccountSettings"
                        ShowAccountsPanel = Not ShowAccountsPanel
                        PopupMenuOpen = False
                        ' Returns before the closing Return True; the result is the same.
                        Return True

                    Case "popup_LogInOut"
                        PopupMenuOpen = False

                        ' LoggedIn selects the action. Logging out needs the database closed
                        ' first. Logging in goes straight to the sign-in call.
                        If LoggedIn = True Then

                            ' Exit Select leaves only the innermost Select, so a refused close
                            ' falls through to the final Return True with only the popup closed.
                            If Await DatabaseManagerViewModel.CloseDatabaseAsync = False Then Exit Select

                            ' Status-bar and user-name bindings are refreshed right after the
                            ' database is marked closed, before sign-out is attempted.
                            DatabaseIsOpen = False
                            RefreshStatusBar()

                            RaisePropertyChanged("UserName")
                            RaisePropertyChanged("UserNameAbbrv")

                            DisplayContainerViewModel?.Clear()
                            Dim SignOutResult As ServerReplyContext

                            SignOutResult = Await DatabaseManagerViewModel.SignOutAsync
                            ' The display returns to Home only when sign-out succeeds. The
                            ' information panel below is cleared either way.
                            If SignOutResult.Success = True Then
                                DisplayMode = ConsoleViewDisplayModeEnum.Home
                                ShowMenuItems = False
                            End If
                            XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False
                            XperiosViewModel.ConsoleViewModel.InformationMessage = ""
                        Else
                            Dim SignInResult As ServerReplyContext

                            SignInResult = Await DatabaseManagerViewModel.SignInAsync
                            ' A failed sign-in leaves the display unchanged and still ends with
                            ' True.
                            If SignInResult.Success = False Then Exit Select

                            ' After a successful sign-in the user must pick a database, so menu
                            ' items stay hidden until one is opened.
                            DisplayMode = ConsoleViewDisplayModeEnum.SelectDatabase
                            ShowMenuItems = False
                            RefreshStatusBar()
                            RaisePropertyChanged("UserName")
                            RaisePropertyChanged("UserNameAbbrv")
                        End If
                        Return True

                    Case "popup_SwitchDatabase"

                        ' Worker processes are told to abort before the waits, so running work can
                        ' stop. The sync flag is then polled every 500 ms, then the task flag
                        ' every 5000 ms. Neither loop has a time limit.
                        DatabaseManagerViewModel.AbortWorkerProcesses = True
                        Do While LocalDatabase.SyncInProgress = True
                            XperiosViewModel.ConsoleViewModel.CurrentProcess = "Waiting for Sync to Complete"
                            Await Task.Delay(500)
                        Loop

                        Do While DatabaseManagerViewModel.TasksAreRunning = True
                            XperiosViewModel.ConsoleViewModel.CurrentProcess = "Waiting for Tasks to Complete"
                            Await Task.Delay(5000)
                        Loop

                        DisplayMode = ConsoleViewDisplayModeEnum.SelectDatabase
                        ' The first connection is preselected when any exist. With an empty list,
                        ' the selection is left as it was.
                        If DatabaseManagerViewModel.DatabaseConnections.Count > 0 Then
                            DatabaseManagerViewModel.SelectedDataConnection = DatabaseManagerViewModel.DatabaseConnections(0)
                        End If

                        PopupMenuOpen = False
                        ShowMenuItems = False
                        DisplayContainerViewModel?.Clear()

                    Case "popup_ResetCache"
                        ShowMenuItems = False

                        ' Only the resync flag is set here; the menu is hidden and the popup
                        ' closed.
                        LocalDatabase.ForceResync = True
                        PopupMenuOpen = False

                    ' For these keys, the only change made here is closing the popup.
                    Case "popup_ShowArchive", "popup_ApplyAreaFilter", "popup_AutoCollapse"
                        PopupMenuOpen = False
                    Case "popup_CloseTortenix"
                        ' Displayed content is cleared before the close action is invoked.
                        DisplayContainerViewModel?.Clear()
                        XperiosViewModel.CloseAction.Invoke()
                    Case "Hamburger"
                        ' Opens the hamburger grid and records the matched top-level item as the
                        ' current main item.
                        HamburgerMenuGridAction = "ExpandHamburgerMenuGrid"
                        CurrentSelectedMainMenuItem = HomeMenuItem
                    Case "Home"
                        DisplayMode = ConsoleViewDisplayModeEnum.Home
                        CurrentSelectedMainMenuItem = HomeMenuItem
                        ' Returning Home also clears the current task type of the desktop tasks
                        ' view model.
                        XperiosViewModel.DesktopTasksViewModel.ClearCurrentTaskType()
                    Case "Assistance"
                        DisplayMode = ConsoleViewDisplayModeEnum.Home
                        CurrentSelectedMainMenuItem = HomeMenuItem
                        DisplayAssistanceView(TortenixEnums.AssistanceOperationModeEnum.AssistanceRequired)
                    Case "Training"
                        DisplayMode = ConsoleViewDisplayModeEnum.Home
                        CurrentSelectedMainMenuItem = HomeMenuItem
                        ' Training and OnlineResource share the library view and differ only in
                        ' the Boolean passed: True for Training, False for OnlineResource.
                        Await DisplayLibraryViewAsync(True, Param)
                    Case "OnlineResource"
                        DisplayMode = ConsoleViewDisplayModeEnum.Home
                        CurrentSelectedMainMenuItem = HomeMenuItem
                        Await DisplayLibraryViewAsync(False, Param)

                    Case Else
                        ' A matching top-level item becomes the current main item. How it opens
                        ' then depends on its children.
                        If HomeMenuItem IsNot Nothing Then

                            CurrentSelectedMainMenuItem = HomeMenuItem

                            ' A main item with any Tasks child always shows the task menu,
                            ' whatever else it contains.
                            If CurrentSelectedMainMenuItem.ChildItems.Any(Function(x) x.ItemType = MenuCommandType.Tasks) = True Then
                                DisplayTaskMenu()
                            Else
                                ' A single child is opened directly without a submenu. Types with
                                ' empty branches, and types not listed, change nothing beyond
                                ' SelectedMenuItem.
                                If CurrentSelectedMainMenuItem.ChildItems.Count = 1 Then
                                    SelectedMenuItem = CurrentSelectedMainMenuItem.ChildItems(0)
                                    Select Case SelectedMenuItem.ItemType
                                        Case MenuCommandType.All

                                        Case MenuCommandType.Hamburger

                                        Case MenuCommandType.Home

                                        Case MenuCommandType.Help


                                        Case MenuCommandType.Menu


                                        Case MenuCommandType.Section


                                        Case 6

                                        Case 7

                                        Case 8

                                        Case 9

                                        Case MenuCommandType.RecordCard
                                            ' RecordCard and Dashboard also clear the task type.
                                            ' Every view-opening branch hides both assistant issue
                                            ' collections first.
                                            XperiosViewModel.DesktopTasksViewModel.ClearCurrentTaskType()
                                            ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                            UserAssistantViewModel.IssueViewModelCollection.InView = False
                                            DisplayRecordCardView()

                                        Case MenuCommandType.Dashboard
                                            XperiosViewModel.DesktopTasksViewModel.ClearCurrentTaskType()
                                            ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                            UserAssistantViewModel.IssueViewModelCollection.InView = False
                                            DisplayDashboardView()

                                        Case MenuCommandType.Utility
                                            ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                            UserAssistantViewModel.IssueViewModelCollection.InView = False
                                            DisplayDialogView()

                                        Case MenuCommandType.QuerySelector
                                            ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                            UserAssistantViewModel.IssueViewModelCollection.InView = False
                                            DisplayQueryView()

                                    End Select
                                Else
                                    ' Submenus are built only once per main item key and cached.
                                    ' Later presses reuse the cached list. When SubMenuItems is
                                    ' Nothing, nothing is built but the grid still expands.
                                    If (SubMenuItems IsNot Nothing) AndAlso (SubMenuItems.ContainsKey(CurrentSelectedMainMenuItem.ItemKey) = False) Then
                                        Dim SMI As New ObservableCollection(Of ToolBarItem)
                                        ' Children appear by ItemPosition, with ItemName breaking
                                        ' ties.
                                        For Each MI As MenuItem In CurrentSelectedMainMenuItem.ChildItems.OrderBy(Function(x) x.ItemPosition).ThenBy(Function(x) x.ItemName)
                                            ' Non-section items are dropped without access or a
                                            ' licence. Sections always pass here, and their
                                            ' children are checked one by one below.
                                            If MI.ItemType <> MenuCommandType.Section AndAlso (MenuManager.CanAccess(MI) = False OrElse CheckLicenseExists(MI) = False) Then
                                                Continue For
                                            End If

                                            If MI.ItemType = MenuCommandType.Section Then
                                                ' A section becomes a header item carrying
                                                ' MenuBarButtonCommand. Its child buttons are set up
                                                ' without a command here.
                                                Dim STBI_MI As New ToolBarItem With
                                    {
                                        .ToolBarItemKey = MI.ItemKey,
                                        .ToolBarDsc = XperiosLanguage.GetLanguageString($"Menu_{MI.ItemKey}", MI.FullDesc),
                                        .ButtonPath = MI.ItemIconName,
                                        .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Section,
                                        .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("ContainsSettings_ToolTip", "Contains settings relating to ")}{XperiosLanguage.GetLanguageString($"Menu_{MI.ItemKey}", MI.ItemName)}",
                                        .ToolBarItemVisibleAction = Nothing,
                                        .ToolBarItemVisible = True,
                                        .MenuBarButtonCommand = MenuBarButtonCommand
                                    }

                                                For Each CMI As MenuItem In MI.ChildItems.OrderBy(Function(x) x.ItemPosition).ThenBy(Function(x) x.ItemName)
                                                    If MenuManager.CanAccess(CMI) = False OrElse CheckLicenseExists(CMI) = False Then
                                                        Continue For
                                                    End If

                                                    ' RemoveItem starts True, so children with keys not
                                                    ' listed below are always added. Listed keys are
                                                    ' added only when their configuration flag is True.
                                                    Dim RemoveItem As Boolean = True

                                                    Select Case CMI.ItemKey
                                                        Case "Area"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseArea
                                                        Case "Bursary"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseBursary
                                                        Case "Department"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseDepartment
                                                        Case "EthnicGroup"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseEthnicGroups
                                                        Case "Faculty"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseFaculty
                                                        Case "UserGroup"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseGroups
                                                        Case "Genre"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseGenre
                                                        Case "PayScale"
                                                            ' PayScale and TeacherContract share one flag, as do
                                                            ' LocalAuthority and Ward.
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseTeacherContracts
                                                        Case "TeacherContract"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseTeacherContracts
                                                        Case "LocalAuthority"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseLocalAuthority
                                                        Case "Funding"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseFunding
                                                        Case "Remission"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseRemission
                                                        Case "Ward"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseLocalAuthority
                                                        Case "CreditReason"
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UseCreditReason
                                                        Case "ExamBoard"
                                                            ' ExamBoard is added when UsePupilExams is set or
                                                            ' when Modules masked with 8 is non-zero.
                                                            RemoveItem = XperiosViewModel.CurrentConfiguration.UsePupilExams Or (XperiosViewModel.CurrentConfiguration.Modules And 8)
                                                    End Select


                                                    ' A True value adds the child as a small button with
                                                    ' side text under the section header.
                                                    If RemoveItem = True Then
                                                        STBI_MI.ChildToolBarItems.Add(New ToolBarItem With
                                            {
                                                .ToolBarItemKey = CMI.ItemKey,
                                                .ToolBarDsc = XperiosLanguage.GetLanguageString($"Menu_{CMI.ItemKey}", CMI.FullDesc),
                                                .ButtonPath = CMI.ItemIconName,
                                                .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.SmallButtonWithSideText,
                                                .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("ClicktoOpen_ToolTip", "Click to open")} {XperiosLanguage.GetLanguageString($"Menu_{CMI.ItemKey}", CMI.ItemName)}",
                                                .ToolBarItemVisibleAction = Nothing,
                                                .ToolBarItemVisible = True
                                            })
                                                    End If
                                                Next
                                                ' Sections left with no visible children are omitted
                                                ' entirely.
                                                If STBI_MI.ChildToolBarItems.Count > 0 Then
                                                    SMI.Add(STBI_MI)
                                                End If

                                            Else
                                                SMI.Add(New ToolBarItem With
                                    {
                                        .ToolBarItemKey = MI.ItemKey,
                                        .ToolBarDsc = XperiosLanguage.GetLanguageString($"Menu_{MI.ItemKey}", MI.FullDesc),
                                        .ButtonPath = MI.ItemIconName,
                                        .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.SmallButtonWithSideText,
                                        .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("ClicktoOpen_ToolTip", "Click to open")} {XperiosLanguage.GetLanguageString($"Menu_{MI.ItemKey}", MI.ItemName)}",
                                        .ToolBarItemVisibleAction = Nothing,
                                        .ToolBarItemVisible = True
                                    })
                                            End If
                                        Next
                                        ' The list is cached under the main item's key, which also
                                        ' stops it being rebuilt on the next press.
                                        SubMenuItems.Add(CurrentSelectedMainMenuItem.ItemKey, SMI)
                                    End If

                                    ' Wide main items open the wide item grid; all other sizes use
                                    ' the normal grid.
                                    HamburgerMenuGridAction = If(CurrentSelectedMainMenuItem.ItemSize = TortenixCoreEnums.MenuSizeEnum.Wide, "ExpandWideItemMenuGrid", "ExpandItemMenuGrid")
                                    ' Bindings to CurrentMenuSubItems are refreshed so the newly
                                    ' selected or cached submenu is shown.
                                    RaisePropertyChanged("CurrentMenuSubItems")
                                End If

                            End If
                        ElseIf CurrentSelectedMainMenuItem IsNot Nothing Then
                            ' Reached when Param is not a top-level key but a main item is still
                            ' selected, as when a submenu button is pressed. When neither holds,
                            ' nothing happens and True is returned.
                            XperiosViewModel.DesktopTasksViewModel.ClearCurrentTaskType()

                            Dim CurrentSelectedMainMenuItemKey As String = CurrentSelectedMainMenuItem.ItemKey

                            ' Child keys are resolved through MenuManager, and the item's type
                            ' chooses the view to open.
                            SelectedMenuItem = MenuManager.GetMenuItem(CStr(Param))
                            Select Case SelectedMenuItem.ItemType
                                Case MenuCommandType.RecordCard
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayRecordCardView()
                                Case MenuCommandType.Report
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayReportView()
                                Case MenuCommandType.Utility
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayDialogView()
                                Case MenuCommandType.UtilityList
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayDialogListView()
                                Case MenuCommandType.QuerySelector
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayQueryView()
                                Case MenuCommandType.Action
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    DisplayTaskView()
                                Case MenuCommandType.Assistance
                                    ' Only the Assistance type leaves the assistant issue
                                    ' collections as they are, because it opens the assistance
                                    ' manager view itself.
                                    DisplayAssistanceView(TortenixEnums.AssistanceOperationModeEnum.AssistanceManager)
                                Case MenuCommandType.SingleRecordCard
                                    ClientAssistantViewModel.IssueViewModelCollection.InView = False
                                    UserAssistantViewModel.IssueViewModelCollection.InView = False
                                    ' SingleRecordCard is the only child type whose view is
                                    ' awaited.
                                    Await DisplaySingleRecordCardView()
                                Case Else
                                    Stop
                            End Select

                        End If

                End Select
        End Select
        ' All paths that got past termination and did not return early end here with True.
        Return True
    End Function


End Class
