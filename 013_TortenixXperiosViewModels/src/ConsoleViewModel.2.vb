' Opens content in the console's main panel, with one routine per kind of menu item, and keeps the
' console's notification list. Each Display routine creates or reuses a view model, asks the
' IViewLoader resolved from Bootstrapper for a matching view, and passes both to
' DisplayContainerViewModel.SetMainPanel. It then sets DisplayMode to record what is showing. The
' routines share SelectedMenuItem, DisplayContainerViewModel, LKDisplayView and DisplayMode, and
' most of them read SelectedMenuItem, so it must be set before they run. AddNotification adds
' notifications, the notification command marks them checked, and SetNoOfNotificationsToShow
' recomputes how many are visible.
Imports System.Collections.ObjectModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.Interfaces
Imports Tortenix.Xperios.Client.VelneNor

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

#Region "Private properties"

    ''' <summary>
    ''' Holds the two assistant view models: the client one for AssistanceManager mode and the user
    ''' one for every other mode. DisplayAssistanceView uses them without a Nothing check, so both
    ''' must be assigned before it runs.
    ''' </summary>
    Private ClientAssistantViewModel As AssistantViewModel
    Private UserAssistantViewModel As AssistantViewModel
#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the lookup list for SelectedMenuItem. The guard skips all work when the container
    ''' already holds a menu item with the same ItemKey and the console is already in
    ''' UtilityListDisplay mode, so reselecting the item on screen does not rebuild it.
    ''' </summary>
    Private Sub DisplayDialogListView()
        Try
            If DisplayContainerViewModel.MenuItem Is Nothing OrElse
                DisplayContainerViewModel.MenuItem.ItemKey <> SelectedMenuItem.ItemKey OrElse
                Me.DisplayMode <> ConsoleViewDisplayModeEnum.UtilityListDisplay Then
                ' The view model type is found by a composed name. For example, ItemClass "Course"
                ' looks up "Tortenix.Xperios.ViewModels.CourseViewModel" in Assembly, and the
                ' instance must implement IDialogViewModel.
                Dim DialogViewModel As IDialogViewModel = System.Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemClass & "ViewModel"))
                DialogViewModel.MenuItem = SelectedMenuItem

                ' The container is attached and InitialiseViewModel runs before InitialiseList. As
                ' a result, the list is built on a view model that is already initialised.
                DialogViewModel.SetDisplayContainerViewModel(DisplayContainerViewModel)
                DialogViewModel.InitialiseViewModel()


                ' InitialiseList returns the lookup collection that becomes the DataContext of the
                ' lookup view. If it returns Nothing, the routine reports the error and leaves
                ' DisplayMode and the main panel unchanged.
                Dim ViewModelCollection As ILKBaseViewModelCollection = DialogViewModel.InitialiseList(SelectedMenuItem.ItemParam)
                If ViewModelCollection Is Nothing Then
                    DisplayErrorMessage(LoadLookup_Label, LookUpView_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                    Exit Sub
                End If

                Dim LKTypeName As String
                LKTypeName = ViewModelCollection.GetType.ToString
                ' Drops the last 19 characters, the length of "ViewModelCollection", and then the
                ' dot plus the two characters after it. For example,
                ' "Tortenix.Xperios.ViewModels.LKCourseViewModelCollection" becomes "...LKCourse"
                ' and then "Course". A type name shorter than 19 characters makes Substring throw,
                ' and the Catch below handles it.
                LKTypeName = LKTypeName.Substring(0, LKTypeName.Length - 19)
                LKTypeName = LKTypeName.Substring(LKTypeName.LastIndexOf(".") + 3)

                ' The trimmed name selects the lookup view, for example "Course" from the trace
                ' above.
                LKDisplayView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemLKView(LKTypeName)
                If LKDisplayView Is Nothing Then
                    DisplayErrorMessage(LoadLookup_Label, LookUpView_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                    Exit Sub
                End If
                ' The lookup view binds to the collection, while the dialog view model drives the
                ' list view that is passed to SetMainPanel further down.
                LKDisplayView.DataContext = ViewModelCollection
                ViewModelCollection.MenuItem = SelectedMenuItem

                ' The list view is chosen by ItemClass, not by the name derived from the
                ' collection type, so the two lookups can use different keys.
                Dim ListView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemDialogListView(SelectedMenuItem.ItemClass)
                If ListView Is Nothing Then
                    DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                    Exit Sub
                End If


                DisplayContainerViewModel.SetMainPanel(ListView, DialogViewModel, SelectedMenuItem.ItemKey)

                ' Lookup items load on a thread-pool task that is not awaited. The panel and
                ' DisplayMode are set while items may still be arriving, and the Catch below does
                ' not see exceptions from that task.
                System.Threading.Tasks.Task.Run(AddressOf ViewModelCollection.InitialLoadLookupItemsAsync)
                DisplayMode = ConsoleViewDisplayModeEnum.UtilityListDisplay
                ' The cast requires the collection to implement IHelpPopup. It runs after the
                ' panel is already set.
                CType(ViewModelCollection, IHelpPopup).HelpPopupEnabled = True
            End If
        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the client or user assistant, depending on OperationMode. If the chosen assistant's
    ''' container is popped out, this only brings that window forward and returns, and that step is
    ''' outside the Try.
    ''' </summary>
    Private Sub DisplayAssistanceView(OperationMode As TortenixEnums.AssistanceOperationModeEnum)
        If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
            If Me.ClientAssistantViewModel.DisplayContainerViewModel.IsPopout Then
                CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).BringWindowIntoView(Me.ClientAssistantViewModel.ViewModelID)
                Exit Sub
            End If
        Else
            If Me.UserAssistantViewModel.DisplayContainerViewModel.IsPopout Then
                CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).BringWindowIntoView(Me.UserAssistantViewModel.ViewModelID)
                Exit Sub
            End If
        End If
        Try

            ' The view loader is resolved once here and reused below, unlike the other routines,
            ' which resolve it on each call.
            Dim ViewLoader = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)

            ' Both operation modes use the same "Assistance" list view, and only the view model
            ' differs.
            Dim MenuItemView As Object = ViewLoader.GetMenuItemListView("Assistance")
            If MenuItemView Is Nothing Then
                DisplayErrorMessage(LoadView_Label,
                                    XperiosLanguage.GetLanguageString("ViewAssistance_Label", "View for Assistance") &
                                    " " &
                                    NotImplementedError_Label, True)
                Exit Sub
            End If
            If OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
                ' Here the container is attached after SetMainPanel, the reverse of the order in
                ' DisplayDialogListView.
                ClientAssistantViewModel.MenuItem = Nothing
                Me.DisplayContainerViewModel.SetMainPanel(MenuItemView, ClientAssistantViewModel, "")
                ClientAssistantViewModel.SetDisplayContainerViewModel(Me.DisplayContainerViewModel)
                ' The issue collection is marked as in view and the toolbar is refreshed inline
                ' once the panel shows the assistant.
                ClientAssistantViewModel.IssueViewModelCollection.InView = True
                ClientAssistantViewModel.ToolbarCoordinator.RefreshToolbarInline()
            Else
                UserAssistantViewModel.MenuItem = Nothing
                Me.DisplayContainerViewModel.SetMainPanel(MenuItemView, UserAssistantViewModel, "")
                UserAssistantViewModel.SetDisplayContainerViewModel(Me.DisplayContainerViewModel)
                UserAssistantViewModel.IssueViewModelCollection.InView = True
                UserAssistantViewModel.ToolbarCoordinator.RefreshToolbarInline()
            End If

            ' Clearing the container's MenuItem makes the guard in DisplayDialogListView rebuild
            ' the list the next time any list item is selected, even the same one.
            Me.DisplayContainerViewModel.MenuItem = Nothing
            DisplayMode = ConsoleViewDisplayModeEnum.UtilityDisplay

        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the submenu of the current main menu item from the desktop task types. The old
    ''' entry is removed first so Add can use the same key again. With no task types the entry stays
    ''' removed and the menu is not expanded.
    ''' </summary>
    Private Sub DisplayTaskMenu()
        SubMenuItems.Remove(CurrentSelectedMainMenuItem.ItemKey)
        If XperiosViewModel.DesktopTasksViewModel.XperiosTaskTypesList.Any Then
            Dim ChildMenu As New ObservableCollection(Of ToolBarItem)
            For Each TaskType As XperiosTaskType In XperiosViewModel.DesktopTasksViewModel.XperiosTaskTypesList
                ' Each task type becomes a small button whose key and path are its TaskType code
                ' and whose count is TaskCnt. The description comes from the language string
                ' "Task_" plus the code, falling back to TaskTypeDsc. The tooltip appends the
                ' untranslated TaskTypeDsc.
                ChildMenu.Add(New ToolBarItem With {.ToolBarItemKey = TaskType.TaskType, .ToolBarDsc = XperiosLanguage.GetLanguageString("Task_" & TaskType.TaskType, TaskType.TaskTypeDsc), .ButtonPath = TaskType.TaskType, .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.SmallButtonWithSideText, .ToolBarToolTip = XperiosLanguage.GetLanguageString("ClicktoOpen_ToolTip", "Click to open") & " " & TaskType.TaskTypeDsc, .ToolBarItemVisibleAction = Nothing, .ToolBarItemVisible = True, .ButtonCountInfo = TaskType.TaskCnt})
            Next
            SubMenuItems.Add(CurrentSelectedMainMenuItem.ItemKey, ChildMenu)
            ' Setting the action to "ExpandItemMenuGrid" and raising CurrentMenuSubItems makes
            ' bindings expand the grid and re-read the new submenu.
            HamburgerMenuGridAction = "ExpandItemMenuGrid"
            RaisePropertyChanged(NameOf(CurrentMenuSubItems))
        End If
    End Sub

    ''' <summary>
    ''' Shows the task list for the task type in SelectedMenuItem, using the shared
    ''' DesktopTasksViewModel instead of creating a view model by name.
    ''' </summary>
    Private Sub DisplayTaskView()
        Try
            XperiosViewModel.DesktopTasksViewModel.TaskItemView = Nothing
            ' The call is not awaited, so the lines below run and read
            ' SelectedTaskViewModelCollection while it may still be in progress.
            XperiosViewModel.DesktopTasksViewModel.CreateXperiosTaskTypeCollectionAsync(SelectedMenuItem.ItemKey)
            LKDisplayView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemLKView(SelectedMenuItem.ItemKey)
            If LKDisplayView Is Nothing Then
                DisplayErrorMessage(LoadLookup_Label, LookUpView_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                Exit Sub
            End If

            LKDisplayView.DataContext = XperiosViewModel.DesktopTasksViewModel.SelectedTaskViewModelCollection


            ' Clearing LKViewModelCollection and setting TaskViewModelCollection switches the
            ' container from lookup content to task content.
            Me.DisplayContainerViewModel.LKViewModelCollection = Nothing
            Me.DisplayContainerViewModel.TaskViewModelCollection = XperiosViewModel.DesktopTasksViewModel.SelectedTaskViewModelCollection
            Me.DisplayContainerViewModel.MenuItem = SelectedMenuItem

            ' The container view comes from GetCoreView("TaskContainerView") for every task type,
            ' while the lookup view above was chosen by ItemKey.
            Dim TaskViewModel = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetCoreView("TaskContainerView", Nothing)


            If TaskViewModel Is Nothing Then
                DisplayErrorMessage(LoadView_Label, XperiosLanguage.GetLanguageString("TaskContainer_Label", "Task Container View not found"), True)
                Exit Sub
            End If
            XperiosViewModel.DesktopTasksViewModel.SetDisplayContainerViewModel(Me.DisplayContainerViewModel)

            Me.DisplayContainerViewModel.SetMainPanel(TaskViewModel, XperiosViewModel.DesktopTasksViewModel, SelectedMenuItem.ItemKey)
            DisplayMode = ConsoleViewDisplayModeEnum.TaskDisplay
            ' Fetching the task list starts last, after the panel, view model and TaskDisplay mode
            ' are in place.
            XperiosViewModel.DesktopTasksViewModel.SelectedTaskViewModelCollection.StartTaskGetList()
        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try

    End Sub
    ''' <summary>
    ''' Shows a dashboard. The view model is created from ItemClass in the same way as in
    ''' DisplayDialogListView, and the view comes from GetMenuItemDialogView. If the view is
    ''' missing, the new instance is simply dropped.
    ''' </summary>
    Private Sub DisplayDashboardView()
        Try
            Dim DashboardViewModel As IDialogViewModel = System.Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemClass & "ViewModel"))
            Dim MenuItemView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemDialogView(SelectedMenuItem.ItemClass)
            If MenuItemView Is Nothing Then
                DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemClass & " " & NotImplementedError_Label, True)
                Exit Sub
            End If
            DisplayContainerViewModel.SetMainPanel(MenuItemView, DashboardViewModel, SelectedMenuItem.ItemKey)
            DisplayMode = ConsoleViewDisplayModeEnum.DashboardDisplay
            DashboardViewModel.SetDisplayContainerViewModel(Me.DisplayContainerViewModel)
            DashboardViewModel.MenuItem = SelectedMenuItem
            Me.DisplayContainerViewModel.MenuItem = SelectedMenuItem
            ' Closing the dashboard clears the container and returns the console to Home mode.
            DashboardViewModel.CloseAction =
                Sub()
                    Me.DisplayContainerViewModel.Clear()
                    DisplayMode = ConsoleViewDisplayModeEnum.Home
                End Sub

            DashboardViewModel.InitialiseViewModel()

            ' InitialiseList runs on a thread-pool task whose result is discarded.
            ' DisplayDialogListView, by contrast, uses the returned collection.
            System.Threading.Tasks.Task.Run(Function() DashboardViewModel.InitialiseList(SelectedMenuItem.ItemParam))
        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try

    End Sub
    ''' <summary>
    ''' Shows a query utility in the same way as the dashboard. It also requires the "QueryInsight"
    ''' report view to resolve, and stops before showing anything if that view is missing. It sets
    ''' UtilityDisplay mode.
    ''' </summary>
    Private Sub DisplayQueryView()


        Try
            Dim UtilityViewModel As IDialogViewModel = System.Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemClass & "ViewModel"))
            Dim MenuItemView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemDialogView(SelectedMenuItem.ItemClass)
            If MenuItemView Is Nothing Then
                DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemClass & " " & NotImplementedError_Label, True)
                Exit Sub
            End If

            Dim ReportView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemReportView("QueryInsight")
            If ReportView Is Nothing Then
                DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                Exit Sub
            End If
            DisplayContainerViewModel.SetMainPanel(MenuItemView, UtilityViewModel, SelectedMenuItem.ItemKey)
            DisplayMode = ConsoleViewDisplayModeEnum.UtilityDisplay
            UtilityViewModel.SetDisplayContainerViewModel(Me.DisplayContainerViewModel)
            UtilityViewModel.MenuItem = SelectedMenuItem
            Me.DisplayContainerViewModel.MenuItem = SelectedMenuItem
            UtilityViewModel.CloseAction =
                Sub()
                    Me.DisplayContainerViewModel.Clear()
                    DisplayMode = ConsoleViewDisplayModeEnum.Home
                End Sub
            UtilityViewModel.InitialiseViewModel()

            ' The cast requires the view model to implement IUpdateableViewModel. It shows
            ' "Loading..." at 0 before the background list load starts.
            CType(UtilityViewModel, IUpdateableViewModel).StartScreenUpdate("Loading...", 0)
            System.Threading.Tasks.Task.Run(Function() UtilityViewModel.InitialiseList(SelectedMenuItem.ItemParam))
        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows a report. Unlike the other routines, the view model type name and the report view are
    ''' both taken from ItemKey, for example ItemKey "Sales" gives
    ''' "Tortenix.Xperios.ViewModels.SalesViewModel". No InitialiseViewModel or list load is started
    ''' here.
    ''' </summary>
    Private Sub DisplayReportView()
        Try


            Dim ReportViewModel As IReportBaseViewModel = System.Activator.CreateInstance(Assembly.GetType("Tortenix.Xperios.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel"))
            Dim ReportView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemReportView(SelectedMenuItem.ItemKey)
            If ReportView Is Nothing Then
                DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label, True)
                Exit Sub
            End If

            ' The container is cleared before SetMainPanelAsReport.
            Me.DisplayContainerViewModel.Clear()
            Me.DisplayContainerViewModel.SetMainPanelAsReport(ReportView, ReportViewModel, SelectedMenuItem.ItemKey)

            DisplayMode = ConsoleViewDisplayModeEnum.ReportDisplay
            ReportViewModel.MenuItem = SelectedMenuItem
            Me.DisplayContainerViewModel.MenuItem = SelectedMenuItem
        Catch ex As Exception
            DisplayErrorMessage(LoadView_Label, ViewFor_Label & " " & SelectedMenuItem.ItemKey & " " & NotImplementedError_Label & " - " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Grants access when ItemLicence is empty, and a Nothing value also counts as empty under VB
    ''' string equality. Otherwise ItemLicence is lowercased and split on commas, and any one
    ''' matching entry is enough. For example, "Tuition,Merit" passes if either module bit is set.
    ''' Entries are not trimmed, so "Tuition, Merit" yields " merit", which matches no case. Unknown
    ''' names are ignored.
    ''' </summary>
    Private Function CheckLicenseExists(MenuItem As MenuItem) As Boolean
        Dim LicenceExists As Boolean = False
        If MenuItem.ItemLicence = "" Then
            LicenceExists = True
        Else
            For Each Licence In MenuItem.ItemLicence.ToLower().Split(",")
                Select Case Licence
                    Case "master"
                        ' "master" is granted only when the current customer number equals 100001.
                        If XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "tortenix"
                        ' "tortenix" is granted by the administrator role rather than by a module
                        ' flag.
                        If XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator Then
                            LicenceExists = True
                            Exit For
                        End If

                    Case "tuition"
                        ' Each module case tests one bit of Modules. A Modules value containing
                        ' the Tuition and Group flags passes "tuition" and "group" but not
                        ' "merit".
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.TuitionModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "resource"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.ResourceModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "group"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.GroupModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "merit"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.MeritModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "encore"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.EncoreModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "audition"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.AuditionModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "rapport"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.RapportModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "appraise"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.AppraisalModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If
                    Case "study"
                        If (XperiosViewModel.CurrentConfiguration.Modules And TortenixCoreEnums.MenuItemModulesEnum.StudyModule) <> 0 Then
                            LicenceExists = True
                            Exit For
                        End If

                End Select
            Next
        End If
        Return LicenceExists
    End Function
#End Region


#Region "Others"

    ''' <summary>
    ''' The notification command can always execute.
    ''' </summary>
    Private Function NotificationCommandCanExecute(arg As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Handles three kinds of parameter. "Update" hides the update notice. "ReleaseNote" marks the
    ''' first new-release notification checked and switches the dashboard to release notes, and does
    ''' nothing if there is none. Any other value is parsed as the Guid of a notification, and
    ''' values that fail to parse are ignored.
    ''' </summary>
    Private Sub NotificationCommandExecute(Param As Object)

        Dim GuidParam As Guid

        If CStr(Param) = "Update" Then

            ShowUpdateNotification = False
            Exit Sub
        ElseIf CStr(Param) = "ReleaseNote" Then

            ' Only the first new-release notification is marked, even if several exist.
            Dim ListNotification = ListNotifications.Where(Function(X) X.NotificationType = TortenixCoreEnums.NotificationTypeEnum.NewRelease_Notification).FirstOrDefault
            If ListNotification IsNot Nothing Then
                ListNotification.NotificationStatus = "C"c
                ' ShowNotifications must be updated before SetNoOfNotificationsToShow runs,
                ' because that method reads it to decide the visible count.
                If System.Linq.Enumerable.Count(ListNotificationsUnchecked) = 0 Then
                    ShowNotifications = False
                End If
                SetNoOfNotificationsToShow()
                ' Both properties are raised so bindings re-read the unchecked list and the icon
                ' state after the status change.
                RaisePropertyChanged(NameOf(ListNotificationsUnchecked))
                RaisePropertyChanged(NameOf(ShowIconNotifications))
                DashboardMode = DashboardModeEnum.ReleaseNotes

                Exit Sub
            End If
        Else

            ' The parameter is matched against the Guid that AddNotification gave each
            ' notification.
            If Guid.TryParse(Param, GuidParam) Then


                Dim ListNotification = ListNotifications.Where(Function(X) X.Notification = GuidParam).FirstOrDefault
                ListNotification.NotificationStatus = "C"c
                If System.Linq.Enumerable.Count(ListNotificationsUnchecked) = 0 Then
                    ShowNotifications = False
                End If
                SetNoOfNotificationsToShow()
                RaisePropertyChanged(NameOf(ListNotificationsUnchecked))
                RaisePropertyChanged(NameOf(ShowIconNotifications))
            End If
        End If
    End Sub
#End Region

#Region "private properties"

    Private m_NotificationCommand As Object

#End Region


#Region "Dashboard bound properties"



    ''' <summary>
    ''' The command is created through ICommandFactory on first read and cached, so later reads
    ''' return the same instance.
    ''' </summary>
    Public ReadOnly Property NotificationCommand As Object
        Get
            If m_NotificationCommand Is Nothing Then
                m_NotificationCommand = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory).CreateCommandInstance(AddressOf NotificationCommandExecute, AddressOf NotificationCommandCanExecute)
            End If
            Return m_NotificationCommand
        End Get
    End Property
    ''' <summary>
    ''' Adds a notification with a fresh Guid, the current time and status "N". It always turns
    ''' ShowNotifications on before recomputing the visible count.
    ''' </summary>
    Public Sub AddNotification(NotificationType As TortenixCoreEnums.NotificationTypeEnum, Description As String, URL As String, Optional DataObject As Object = Nothing) Implements IConsoleViewModel.AddNotification

        Dim ListNotification As New NotificationViewModel With {.Notification = Guid.NewGuid(), .NotificationType = NotificationType _
                            , .NotificationDsc = Description, .NotificationDate = Date.Now _
                            , .NotificationStatus = "N"c, .InfoUrl = URL, .DataObject = DataObject}
        ListNotifications.Add(ListNotification)
        ShowNotifications = True
        SetNoOfNotificationsToShow()
        RaisePropertyChanged(NameOf(ListNotificationsUnchecked))
        RaisePropertyChanged(NameOf(ShowIconNotifications))
        Exit Sub

    End Sub
    ''' <summary>
    ''' Shows up to three unchecked notifications and adds a scrollbar when there are more. For
    ''' example, 5 unchecked gives 3 with a scrollbar, 2 gives 2 without one, and hidden
    ''' notifications give 0.
    ''' </summary>
    Private Sub SetNoOfNotificationsToShow()
        If Me.ShowNotifications Then
            If ListNotificationsUnchecked.Count > 3 Then
                NoOfNotificationsToShow = 3
                ShowNotificationScrollBar = True
            Else
                NoOfNotificationsToShow = ListNotificationsUnchecked.Count
                ShowNotificationScrollBar = False
            End If
        Else
            NoOfNotificationsToShow = 0
            ShowNotificationScrollBar = False
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string for every control name.
    ''' </summary>
    Public Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function

    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only when ChangePropertyValue reports that the stored
            ' value changed.
            If Me.ChangePropertyValue(Of Boolean)(m_HelpPopupEnabled, value) Then
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property
#End Region
End Class
