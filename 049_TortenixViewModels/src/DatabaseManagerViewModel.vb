' Holds the state behind the database manager screen: the list of known and favourite connections,
' the selected connection, the current display mode, the sign-up view models and several session
' flags. Most properties store a private field and raise a change notification only when
' ChangePropertyValue returns True, so assigning the current value again stays silent. The
' environment switches (LocalDirect, Staging, Production and their Connector counterparts) and
' WorkOffline keep no state of their own. They read and write shared ProxyHelper and BaseProxy
' values, so every instance sees the same selection. CloseDatabase must finish its wait for any
' running sync before the current customer, user and configuration are cleared. ValidateTable
' finds a table's proxy through ProxyHelper and calls its Validate method by reflection.
Imports System.Linq
Imports Ensemble.DataProxy
Imports ErrorEventCode = Tortenix.Core.DebugHelper.ErrorEventCode

Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ServerProxy

Imports Tortenix.Core.Extensions
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports System.Data.SqlClient

Partial Public Class DatabaseManagerViewModel

    Inherits Tortenix.Core.ViewModels.BaseViewModel
    Implements Tortenix.Core.ViewModels.IHelpPopup

    ''' <summary>
    ''' Handlers receive the sender and a plain EventArgs; the event carries no sync details of its
    ''' own.
    ''' </summary>
    Public Event InitialCoreTableSyncComplete(sender As Object, e As EventArgs)

    Private LKUserViewModelCollection As LKUserViewModelCollection 'This is a list of LKUsers - i.e. user only information | same information as T_User but without login information such as password.|  parses LK data into LKUserModel
    ''' <summary>
    ''' Plain auto-property with no change notification; starts False.
    ''' </summary>
    Public Property GetTasksInProgress As Boolean = False
    ''' <summary>
    ''' CloseDatabase sets this flag to True on the instance held by
    ''' EnsembleViewModel.DatabaseManagerViewModel, which is not necessarily Me, before it waits for
    ''' a running sync to end.
    ''' </summary>
    Public Property AbortWorkerProcesses As Boolean = False
    ''' <summary>
    ''' Plain auto-property with no change notification; starts False, so a local sync database is
    ''' not validated unless something sets it.
    ''' </summary>
    Public Property ValidateLocalSyncDatabase As Boolean = False
    ''' <summary>
    ''' Plain auto-property; starts False for each new instance.
    ''' </summary>
    Public Property FirstSyncOfThisSession As Boolean = False

    ''' <summary>
    ''' The screen states held in DisplayMode; the Register values cover the steps of signing up a
    ''' new database.
    ''' </summary>
    Enum DisplayModeEnum
        OpenNewDatabase
        CreateNewDatabase
        DeleteDatabase
        DisplayDetail
        ' The sign-up steps that DatabaseManagerViewModel.2 and ConsoleViewModel move through.
        SelectDatabase
        NoRegisterDatabase
        RegisterOptionDatabase
        RegisterContact
        RegisterParameters
        RegisterSchools
        RegisterImport
        RegisterFinish
    End Enum

    ''' <summary>
    ''' Returns the same constant path-markup string on every read; nothing builds or changes it at
    ''' run time.
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    Private m_DisplayMode As DisplayModeEnum
    Public Property DisplayMode() As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(ByVal Value As DisplayModeEnum)
            ' The notification is raised only when ChangePropertyValue returns True, so setting
            ' the mode it already has raises nothing.
            If ChangePropertyValue(Of DisplayModeEnum)(m_DisplayMode, Value) Then
                RaisePropertyChanged("DisplayMode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' It starts at 1 January 2000 when the instance is created, so LastSyncDateTime is never
    ''' left at DateTime.MinValue.
    ''' </summary>
    Private m_LastSyncDateTime As DateTime = New DateTime(2000, 1, 1)

    ''' <summary>
    ''' Read afresh from BaseProxy.LiveConnection on every get, with no notification when that
    ''' changes, so a binding shows the value from its last read.
    ''' </summary>
    Public ReadOnly Property AllowDatabaseRegister As Boolean
        Get
            Return BaseProxy.LiveConnection
        End Get
    End Property

    ''' <summary>
    ''' The setter raises no change notification, unlike most properties here, so views bound to it
    ''' do not refresh when a sync time is stored.
    ''' </summary>
    Public Property LastSyncDateTime As DateTime
        Get
            Return m_LastSyncDateTime
        End Get
        Set(ByVal value As DateTime)
            m_LastSyncDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so any reader that checks it before an assignment treats the dialog as
    ''' cancelled.
    ''' </summary>
    Public Property Cancelled As Boolean = True

    Private m_DatabaseConnections As List(Of Tortenix.Models.DataConnection)
    Public Property DatabaseConnections() As List(Of Tortenix.Models.DataConnection)
        Get
            Return Me.m_DatabaseConnections
        End Get
        Set(ByVal value As List(Of Tortenix.Models.DataConnection))
            ' Only replacing the list raises a notification; adding or removing items in the same
            ' List(Of T) object raises nothing, because List(Of T) has no change events.
            If Me.ChangePropertyValue(Of List(Of Tortenix.Models.DataConnection))(Me.m_DatabaseConnections, value) Then
                Me.RaisePropertyChanged("DatabaseConnections")
            End If
        End Set
    End Property

    Private m_FavoriteDatabaseConnections As List(Of DataConnection)
    Public Property FavoriteDatabaseConnections() As List(Of DataConnection)
        Get
            Return Me.m_FavoriteDatabaseConnections
        End Get
        Set(ByVal value As List(Of DataConnection))
            ' As with DatabaseConnections, only replacing the whole list raises a notification.
            If Me.ChangePropertyValue(Of List(Of DataConnection))(Me.m_FavoriteDatabaseConnections, value) Then
                Me.RaisePropertyChanged("FavoriteDatabaseConnections")
            End If
        End Set
    End Property

    Private m_SelectedDataConnection As Tortenix.Models.DataConnection
    Public Property SelectedDataConnection() As DataConnection
        Get
            Return Me.m_SelectedDataConnection
        End Get
        Set(ByVal value As DataConnection)
            If Me.ChangePropertyValue(Of DataConnection)(Me.m_SelectedDataConnection, value) Then
                Me.RaisePropertyChanged("SelectedDataConnection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain auto-property with no notification; it starts as Nothing.
    ''' </summary>
    Public Property Previous_SelectedDataConnection As DataConnection = Nothing

    ''' <summary>
    ''' Mirrors Bootstrapper.inSupportMode on each read and raises no notification if that flag
    ''' changes later.
    ''' </summary>
    Public ReadOnly Property TortenixSupportOptionsVisible As Boolean
        Get
            If Bootstrapper.inSupportMode Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' The setter stores the delegate without raising a notification, unlike CancelAction below.
    ''' </summary>
    Private m_CloseAction As System.Action
    Public Property CloseAction() As System.Action
        Get
            Return Me.m_CloseAction
        End Get
        Set(ByVal value As System.Action)
            Me.m_CloseAction = value
        End Set
    End Property

    Private m_CancelAction As System.Action
    Public Property CancelAction() As System.Action
        Get
            Return Me.m_CancelAction
        End Get
        Set(ByVal value As System.Action)
            If Me.ChangePropertyValue(Of System.Action)(Me.m_CancelAction, value) Then
                Me.RaisePropertyChanged("CancelAction")
            End If
        End Set
    End Property

    Private m_EmulateUser As Boolean
    ''' <summary>
    ''' When the value changes to True, LoadUsers runs after the notification; changing it to False
    ''' calls nothing.
    ''' </summary>
    Public Property EmulateUser As Boolean
        Get
            Return Me.m_EmulateUser
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_EmulateUser, value) Then
                Me.RaisePropertyChanged("EmulateUser")
                If value Then
                    LoadUsers()
                End If
            End If
        End Set
    End Property

    Private m_EmulateUserFromParam As String
    Public Property EmulateUserFromParam As String
        Get
            Return Me.m_EmulateUserFromParam
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Of String)(Me.m_EmulateUserFromParam, value) Then
                Me.RaisePropertyChanged("EmulateUserFromParam")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until LKUserViewModelCollection is assigned. OrderBy is deferred, so each
    ''' enumeration sorts the collection's current vmFilteredLK contents by LastName again.
    ''' </summary>
    Public ReadOnly Property UservmFilteredLK() As IEnumerable(Of LKUserViewModel)
        Get
            If Me.LKUserViewModelCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.LKUserViewModelCollection.vmFilteredLK.OrderBy(Function(x) x.LastName)
            End If
        End Get
    End Property

    Private m_CurrentUserLKModel As Tortenix.ViewModels.LKUserViewModel
    Public Property CurrentUserLKModel() As Tortenix.ViewModels.LKUserViewModel
        Get
            Return Me.m_CurrentUserLKModel
        End Get
        Set(ByVal value As Tortenix.ViewModels.LKUserViewModel)
            If Me.ChangePropertyValue(Of Tortenix.ViewModels.LKUserViewModel)(Me.m_CurrentUserLKModel, value) Then
                Me.RaisePropertyChanged("CurrentUserLKModel")
            End If
        End Set
    End Property

    Public Property LocalDirect() As Boolean
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDirect
        End Get
        Set(ByVal value As Boolean)
            ' Assigning True selects LocalDirect; assigning False is ignored.
            ' The sibling properties are notified because all three getters read the same
            ' ProxyHelper.DataMgrInstance.
            If value Then
                ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDirect
                Me.RaisePropertyChanged("LocalDirect")
                Me.RaisePropertyChanged("Production")
                Me.RaisePropertyChanged("Staging")
            End If
        End Set
    End Property

    Public Property Staging() As Boolean
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Staging
        End Get
        Set(ByVal value As Boolean)
            ' As with LocalDirect, only an assignment of True selects Staging.
            If value Then
                ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Staging
                Me.RaisePropertyChanged("Staging")
                Me.RaisePropertyChanged("Production")
                Me.RaisePropertyChanged("LocalDirect")
            End If
        End Set
    End Property


    Public Property Production() As Boolean
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Production
        End Get
        Set(ByVal value As Boolean)
            ' As with LocalDirect, only an assignment of True selects Production.
            If value Then
                ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Production
                Me.RaisePropertyChanged("Production")
                Me.RaisePropertyChanged("Staging")
                Me.RaisePropertyChanged("LocalDirect")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works like LocalDirect but on ProxyHelper.APIConnectorInstance, which is separate from
    ''' DataMgrInstance, so the API connector and the data manager can point at different
    ''' environments.
    ''' </summary>
    Public Property ConnectorLocalDirect() As Boolean
        Get
            Return ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.LocalDirect
        End Get
        Set(ByVal value As Boolean)
            ' Only an assignment of True changes the instance; False is ignored. All three
            ' Connector properties are notified because they read the same shared value.
            If value Then
                ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.LocalDirect
                Me.RaisePropertyChanged("ConnectorLocalDirect")
                Me.RaisePropertyChanged("ConnectorProduction")
                Me.RaisePropertyChanged("ConnectorStaging")
            End If
        End Set
    End Property

    Public Property ConnectorStaging() As Boolean
        Get
            Return ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Staging
        End Get
        Set(ByVal value As Boolean)
            ' Assigning True selects Staging for the API connector; False is ignored.
            If value Then
                ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Staging
                Me.RaisePropertyChanged("ConnectorStaging")
                Me.RaisePropertyChanged("ConnectorProduction")
                Me.RaisePropertyChanged("ConnectorLocalDirect")
            End If
        End Set
    End Property

    Public Property ConnectorProduction() As Boolean
        Get
            Return ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Production
        End Get
        Set(ByVal value As Boolean)
            ' Assigning True selects Production for the API connector; False is ignored.
            If value Then
                ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Production
                Me.RaisePropertyChanged("ConnectorProduction")
                Me.RaisePropertyChanged("ConnectorStaging")
                Me.RaisePropertyChanged("ConnectorLocalDirect")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value lives in the shared BaseProxy.WorkOffline rather than in this instance, so every
    ''' reader sees one setting.
    ''' </summary>
    Public Property WorkOffline As Boolean
        Get
            Return BaseProxy.WorkOffline
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(BaseProxy.WorkOffline, value) Then
                Tortenix.Core.BaseProxy.WorkOffline = value

                Me.RaisePropertyChanged(NameOf(WorkOffline))
            End If
        End Set
    End Property

#Region "IHelpPopup"

    ''' <summary>
    ''' Help popups are always reported as disabled, and the setter discards whatever is assigned.
    ''' </summary>
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string for any control name.
    ''' </summary>
    Private Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function

#End Region

    ''' <summary>
    ''' The getter treats any nonzero stored integer as True. For example, a stored -1 or 1 reads as
    ''' True and 0 reads as False.
    ''' </summary>
    Public Property MultiScreen As Boolean
        Get
            Return Tortenix.Core.ViewModels.Bootstrapper.MultiScreen <> 0
        End Get
        Set(ByVal value As Boolean)
            ' True is stored as -1 and False as 0, matching the integer value of True in Visual
            ' Basic. The notification is raised on every assignment, even when the value is
            ' unchanged.
            Dim intValue As Integer = If(value, -1, 0)
            Tortenix.Core.ViewModels.Bootstrapper.MultiScreen = intValue
            RaisePropertyChanged(NameOf(MultiScreen))
        End Set
    End Property

    ''' <summary>
    ''' InitialiseRegistration replaces this with a new create-mode instance each time it runs.
    ''' </summary>
    Private m_Register_ConfigurationViewModel As ConfigurationViewModel
    Public Property Register_ConfigurationViewModel() As ConfigurationViewModel
        Get
            Return Me.m_Register_ConfigurationViewModel
        End Get
        Set(ByVal value As ConfigurationViewModel)
            If Me.ChangePropertyValue(Of ConfigurationViewModel)(Me.m_Register_ConfigurationViewModel, value) Then
                Me.RaisePropertyChanged("Register_ConfigurationViewModel")
            End If
        End Set
    End Property

    Private m_Register_ContactViewModel As ContactViewModel
    Public Property Register_ContactViewModel() As ContactViewModel
        Get
            Return Me.m_Register_ContactViewModel
        End Get
        Set(ByVal value As ContactViewModel)
            If Me.ChangePropertyValue(Of ContactViewModel)(Me.m_Register_ContactViewModel, value) Then
                Me.RaisePropertyChanged("Register_ContactViewModel")
            End If
        End Set
    End Property

    Private m_Register_ParameterPortalViewModel As ParameterPortalViewModel
    Public Property Register_ParameterPortalViewModel() As ParameterPortalViewModel
        Get
            Return Me.m_Register_ParameterPortalViewModel
        End Get
        Set(ByVal value As ParameterPortalViewModel)
            If Me.ChangePropertyValue(Of ParameterPortalViewModel)(Me.m_Register_ParameterPortalViewModel, value) Then
                Me.RaisePropertyChanged("Register_ParameterPortalViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string property with the usual change notification and no validation of its format.
    ''' </summary>
    Private m_SchoolPostCodeAreas As String
    Public Property SchoolPostCodeAreas() As String
        Get
            Return Me.m_SchoolPostCodeAreas
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Of String)(Me.m_SchoolPostCodeAreas, value) Then
                Me.RaisePropertyChanged("SchoolPostCodeAreas")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises a notification only when the string actually changes; it starts as Nothing.
    ''' </summary>
    Private m_TeacherTemplateExported As String
    Public Property TeacherTemplateExported() As String
        Get
            Return Me.m_TeacherTemplateExported
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Of String)(Me.m_TeacherTemplateExported, value) Then
                Me.RaisePropertyChanged("TeacherTemplateExported")
            End If
        End Set
    End Property

    Private m_PupilTemplateExported As String
    Public Property PupilTemplateExported() As String
        Get
            Return Me.m_PupilTemplateExported
        End Get
        Set(ByVal value As String)
            If Me.ChangePropertyValue(Of String)(Me.m_PupilTemplateExported, value) Then
                Me.RaisePropertyChanged("PupilTemplateExported")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Notifies only on change; it starts False.
    ''' </summary>
    Private m_Individual As Boolean
    Public Property Individual() As Boolean
        Get
            Return Me.m_Individual
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_Individual, value) Then
                Me.RaisePropertyChanged("Individual")
            End If
        End Set
    End Property


    Private m_MenuBarButtonCommand As Object

    ''' <summary>
    ''' The command is created on the first read through the ICommandFactory resolved from
    ''' Bootstrapper. The same instance is returned on every later read, so bindings all share one
    ''' command object.
    ''' </summary>
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            If m_MenuBarButtonCommand Is Nothing Then
                Dim iface As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = iface.CreateCommandInstance(AddressOf Me.MenuBarButtonCommandExecute, AddressOf Me.MenuBarButtonCommandCanExecute)
            End If

            Return m_MenuBarButtonCommand
        End Get
    End Property
    ''' <summary>
    ''' Always returns True, so this check never disables the menu bar button.
    ''' </summary>
    Private Function MenuBarButtonCommandCanExecute() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' Tells worker processes to stop, waits for any local sync to end, and then clears the
    ''' session's customer, user and configuration. It returns True in every case.
    ''' </summary>
    Public Function CloseDatabase() As Boolean
        EnsembleViewModel.DatabaseManagerViewModel.AbortWorkerProcesses = True

        ' Blocks the calling thread and checks LocalDatabase.SyncInProgress once per second, so
        ' the session fields below are never cleared while a sync is still running.
        While LocalDatabase.SyncInProgress
            System.Threading.Thread.Sleep(1000)
        End While

        EnsembleViewModel.CurrentCustomer = Nothing
        EnsembleViewModel.CurrentUser = Nothing
        EnsembleViewModel.CurrentConfiguration = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Adds AlterBy to one collection's TaskCount (a negative AlterBy lowers it) and then
    ''' recomputes the Tasks menu badge from all collections. For example, with collections at 3 and
    ''' 5 and AlterBy = 1 on the first, the first becomes 4 and the Tasks_Band badge becomes 9.
    ''' </summary>
    Public Sub AlterTaskCount(CurrentCommonTaskViewModelCollection As CommonTaskViewModelCollection, AlterBy As Integer)

        CurrentCommonTaskViewModelCollection.TaskCount += AlterBy
        'now update the mainmenu
        Dim nCount As Integer = 0
        ' Finds the Tasks entry among the hamburger menu items by its key; FirstOrDefault gives
        ' Nothing when no entry has that key.
        Dim ToolBarItem As ToolBarItem = (EnsembleViewModel.ConsoleViewModel.HamburgerMenuItems).Where(Function(X) X.ToolBarItemKey = "Tasks_Band").FirstOrDefault
        For Each TaskCollection As CommonTaskViewModelCollection In EnsembleViewModel.TasksViewModel.CommonTaskViewModelCollectionList
            nCount += TaskCollection.TaskCount
            ' Sub-item badges are refreshed only while Tasks_Band is the selected main menu item;
            ' the total below is recomputed either way.
            If EnsembleViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing Then
                If EnsembleViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then
                    ' Sub-items are matched to collections by TaskType, the key the console
                    ' gives each task sub-item. A collection with no matching sub-item still
                    ' counts toward the total.
                    Dim SuggestionToolBarItem As ToolBarItem = EnsembleViewModel.ConsoleViewModel.CurrentMenuSubItems.Where(Function(y) y.ToolBarItemKey = TaskCollection.TaskType).FirstOrDefault
                    If SuggestionToolBarItem IsNot Nothing Then
                        SuggestionToolBarItem.ButtonCountInfo = TaskCollection.TaskCount
                    End If
                End If
            End If
        Next
        ' The total is written once, after every collection's count has been added.
        ToolBarItem.ButtonCountInfo = nCount
    End Sub


    ''' <summary>
    ''' Only refreshes the console's current user; it changes no state on this view model.
    ''' </summary>
    Public Sub ZendevioContactChanged()
        EnsembleViewModel.ConsoleViewModel.RefreshCurrentUser()
    End Sub

    ''' <summary>
    ''' This wrapper runs the table's Validate method and returns a tri-state response:
    ''' - Nothing = Validation was not performed
    ''' - True / False = the validation result returned for the table
    ''' </summary>
    ''' <param name="TableName">Name of the table to be synchronised.</param>
    ''' <param name="UseMasterDatabase">Passed on to the proxy's Validate method.</param>
    ''' <returns>Boolean?</returns>
    Private Function ValidateTable(TableName As String, UseMasterDatabase As Boolean) As Boolean?

        Dim MethodInstance As Object
        Dim ValidateMethodInfo As Reflection.MethodInfo
        Dim UpdateMethodInfo As Reflection.MethodInfo
        Dim bValidateResult As Boolean

        Dim result As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)

        ' The proxy object is found by table name. Validation runs only if the proxy, its Validate
        ' method and its update method are all found; each missing piece posts its own error
        ' notification and returns Nothing.
        MethodInstance = ProxyHelper.GetProxyInstance(TableName)

        If MethodInstance Is Nothing Then
            EnsembleViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Syncing Local table " & TableName & " Proxy Class not found", "")
            Return Nothing
        End If

        ValidateMethodInfo = CType(ProxyHelper.GetProxyGetValidateMethod(TableName), Reflection.MethodInfo)
        If ValidateMethodInfo Is Nothing Then
            EnsembleViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Syncing Local table " & TableName & " Validate method not found", "")
            Return Nothing
        End If

        UpdateMethodInfo = CType(ProxyHelper.GetProxyUpdateListToSyncMethod(TableName), Reflection.MethodInfo)
        If UpdateMethodInfo Is Nothing Then
            EnsembleViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Syncing Local table " & TableName & " Update method not found", "")
            Return Nothing
        End If

        Try
            ' The Validate method is called with UseMasterDatabase as its only argument, and the
            ' reply is cast to ServerObjectReplyContext(Of Boolean).
            result = CType(ValidateMethodInfo.Invoke(MethodInstance, New Object() {UseMasterDatabase}), ServerObjectReplyContext(Of Boolean))

            ' A reply that reports failure is treated like an error: its ErrorContext message is
            ' posted and Nothing is returned, so callers cannot confuse a failure with a False
            ' validation result.
            If result.Success Then
                bValidateResult = result.ReplyObject
            Else
                EnsembleViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Syncing Local table " & TableName & " " & result.ErrorContext.Message, "")
                Return Nothing
            End If
        Catch ex As Exception
            EnsembleViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Syncing Local table " & TableName & " " & ex.Message, "")
            Return Nothing
        End Try

        Return bValidateResult

    End Function

    ''' <summary>
    ''' Copies an embedded resource into the "Ensemble" application data folder, under a file name
    ''' equal to ResourceName. The manifest name is the executing assembly's name, a dot and
    ''' ResourceName; for example, assembly MyAssembly and Pupils.xlsx give MyAssembly.Pupils.xlsx.
    ''' Any exception shows an error message and returns False.
    ''' </summary>
    Private Function SaveTemplateFile(ResourceName As Object) As Boolean

        Try
            Dim currentAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

            Using stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(currentAssembly.GetName.Name & "." & ResourceName)
                ' FileMode.Create overwrites a file that already exists at this path instead of
                ' failing.
                Using fileStream = New IO.FileStream(IO.Path.Combine(Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble"), ResourceName), IO.FileMode.Create, IO.FileAccess.Write)
                    stream.CopyTo(fileStream)
                End Using
            End Using

            Return True

        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Can't Create Template", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds fresh create-mode view models for configuration, contact and portal parameters. Each
    ''' call replaces earlier instances and any values typed into them.
    ''' </summary>
    Private Sub InitialiseRegistration()

        Me.Register_ConfigurationViewModel = New ConfigurationViewModel
        Me.Register_ConfigurationViewModel.ItemModel = New ConfigurationModel
        Me.Register_ConfigurationViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Create
        Me.Register_ConfigurationViewModel.StartAcademicYearMonth = 9


        Me.Register_ContactViewModel = New ContactViewModel
        Me.Register_ContactViewModel.ItemModel = New ContactModel
        Me.Register_ContactViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Create
        ' The contact starts as an individual, and its name, email and mobile are prefilled from
        ' the signed-in Zendevio contact.
        Me.Register_ContactViewModel.Individual = True
        ' Prefilling reads ZendevioContactViewModelCollection.CurrentListViewModel, which must
        ' be non-null when registration is initialised.
        Me.Register_ContactViewModel.FirstName = EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.GivenName
        Me.Register_ContactViewModel.LastName = EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.Surname
        Me.Register_ContactViewModel.WorkEmail = EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.EmailSignIn
        Me.Register_ContactViewModel.Mobile1 = EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.Mobile

        ' The portal parameters start from an empty ParameterPortalModel, with no prefilled
        ' values.
        Me.Register_ParameterPortalViewModel = New ParameterPortalViewModel
        Me.Register_ParameterPortalViewModel.ItemModel = New ParameterPortalModel
        Me.Register_ParameterPortalViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Create

    End Sub

    ''' <summary>
    ''' Nested data holder pairing a table name with two flags; it has no behaviour of its own.
    ''' </summary>
    Class ResetTable
        Public Property TableName As String
        Public Property CoreTable As Boolean
        Public Property OKToCancel As Boolean

    End Class
End Class
