Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

''' <summary>
''' Signing in and out of Zendevio, the signed-in user's rights, and the console's two worker
''' loops: the local database sync and the task counts.
''' </summary>
Partial Public Class DatabaseManagerViewModel

#Region "Sign In / Sign Out"

    ''' <summary>
    ''' Signs in through the identity service (Bootstrapper.ZendevioAuthentication) and reads the
    ''' signed-in account from the directory; it becomes EnsembleViewModel's current Zendevio
    ''' contact. A user who cancels the sign-in is not shown an error.
    ''' </summary>
    Public Async Function SignIn() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await Bootstrapper.ZendevioAuthentication.SignInAsync(Nothing)
        If Not result.Success Then
            If Not result.ErrorContext.Message = "User canceled authentication. " Then DisplayErrorMessage("Zendevio Sign In", result.ErrorContext, Nothing)
            Return result
        End If

        Dim Claims = Bootstrapper.ZendevioAuthentication.ZendevioClaim
        Dim UserReply = Await New ZendevioADProxy().GetUserByIDAsync(Claims.ZendevioID.Value, ZendevioEnums.ZendevioContactReadEnum.All)
        If Not UserReply.Success Then
            DisplayErrorMessage("Zendevio Sign In", UserReply.ErrorContext, Nothing)
            Return UserReply
        End If

        Dim Contacts As New ZendevioContactViewModelCollection
        ' Made current at once (the setter waits for a pause in the user's selection).
        Await Contacts.SetCurrentListItemAsync(New ZendevioContactViewModel(Contacts, True, UserReply.Model))
        EnsembleViewModel.ZendevioContactViewModelCollection = Contacts
        EnsembleViewModel.ConsoleViewModel.LoggedIn = True
        ZendevioContactChanged()
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Signs out of the identity service; the current Zendevio contact is cleared.
    ''' </summary>
    Public Async Function SignOut() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await Bootstrapper.ZendevioAuthentication.SignOutAsync()
        If result.Success Then
            EnsembleViewModel.ZendevioContactViewModelCollection = Nothing
            EnsembleViewModel.ConsoleViewModel.LoggedIn = False
            EmulateUser = False
        Else
            DisplayErrorMessage("Zendevio Sign Out", result.ErrorContext, Nothing)
        End If
        Return result
    End Function

#End Region

#Region "User Rights"

    ''' <summary>
    ''' Builds MenuManager's function rights from the groups of the current user: for each
    ''' function key the highest right any of the user's groups gives (1 read or execute, 2
    ''' write, 3 both). Membership of the administrators' group (all F's), or of no group at
    ''' all, makes the user an administrator.
    ''' </summary>
    Private Async Function SetUserRights() As Task(Of ServerReplyContext)
        Dim ServerReplyContext As New ServerReplyContext
        Dim AdministratorGroup As Guid = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
        MenuManager.UserFunctionRights = New Hashtable
        MenuManager.UserIsAnAdministrator = False

        Dim UserRights As List(Of UserRightModel) = EnsembleViewModel.CurrentUser.UserRightModels
        If UserRights Is Nothing OrElse UserRights.Count = 0 Then
            MenuManager.UserIsAnAdministrator = True
            Return ServerReplyContext
        End If

        Using UserGroupRightProxy As New UserGroupRightProxy
            For Each UserRight As UserRightModel In UserRights
                If UserRight.UserGroup = AdministratorGroup Then
                    MenuManager.UserIsAnAdministrator = True
                    Exit For
                End If
                Dim GroupRights = Await UserGroupRightProxy.UserGroupRightLookupByUserGroupAsync(UserRight.UserGroup, False)
                If Not GroupRights.Success Then
                    ServerReplyContext = GroupRights
                    Continue For
                End If
                For Each GroupRight As LKUserGroupRightModel In GroupRights.ModelList
                    Dim NewRight As Integer = If(GroupRight.WriteAccess, 2, 0) + If(GroupRight.ReadAccess OrElse GroupRight.ExecuteAccess, 1, 0)
                    If Not MenuManager.UserFunctionRights.ContainsKey(GroupRight.FunctionKey) Then
                        MenuManager.UserFunctionRights.Add(GroupRight.FunctionKey, NewRight)
                    ElseIf CInt(MenuManager.UserFunctionRights(GroupRight.FunctionKey)) < NewRight Then
                        MenuManager.UserFunctionRights(GroupRight.FunctionKey) = NewRight
                    End If
                Next
            Next
        End Using
        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' Loads the users of the open database for the emulate-user list.
    ''' </summary>
    Private Async Sub LoadUsers()
        Dim Users As New LKUserViewModelCollection
        Dim Reply = Await Users.LoadLookupItemsAsync("", False)
        If Not Reply.Success Then
            DisplayErrorMessage("Load Users", Reply.ErrorContext, Nothing)
            Exit Sub
        End If
        LKUserViewModelCollection = Users
        RaisePropertyChanged("UservmFilteredLK")
    End Sub

#End Region

#Region "Worker Loops"

    Private TasksAreRunning As Boolean = False

    ''' <summary>
    ''' Keeps the local database in step with the server while the console is open: every 15
    ''' seconds (sooner when a resync is asked for) the tables changed since the last sync are
    ''' fetched and written locally. Five failed passes, going offline or AbortWorkerProcesses
    ''' end the loop.
    ''' </summary>
    Public Async Function ManageDatabaseSyncAsync() As Task(Of ServerReplyContext)
        AbortWorkerProcesses = False
        Dim LastSync As ServerObjectReplyContext(Of DateTime) = LocalDatabase.GetLastSyncDateTime()
        If Not LastSync.Success Then Return LastSync.ToServerReplyContext
        LastSyncDateTime = LastSync.ReplyObject

        Dim SyncContext As New ServerReplyContext
        Dim SyncAttempts As Integer = 0
        Do While SyncAttempts < 5 AndAlso BaseProxy.LiveConnection AndAlso Not AbortWorkerProcesses
            If Not LocalDatabase.SyncInProgress Then
                SyncContext = Await PerformSyncAsync()
                If Not SyncContext.Success Then
                    EnsembleViewModel.ConsoleViewModel.CurrentProcess = SyncContext.ErrorContext.Message
                    SyncAttempts += 1
                Else
                    SyncContext = LocalDatabase.UpdateLastSyncDateTime(LastSyncDateTime)
                    If Not SyncContext.Success Then Return SyncContext
                End If
            End If
            For i As Integer = 1 To 15
                If LocalDatabase.ForceResync OrElse AbortWorkerProcesses Then Exit For
                Await Task.Delay(1000)
            Next
        Loop
        Return SyncContext
    End Function

    ''' <summary>
    ''' One sync pass: the server lists the tables changed and the rows deleted since the last
    ''' sync; each changed table is fetched (from the beginning when its local table was just
    ''' made, or when a resync is asked for) and the deleted rows removed. The first pass of a
    ''' new database reads the user's rights and raises InitialCoreTableSyncComplete.
    ''' </summary>
    Private Async Function PerformSyncAsync() As Task(Of ServerReplyContext)
        Do While TasksAreRunning
            Await Task.Delay(1000)
        Loop
        LocalDatabase.SyncInProgress = True
        EnsembleViewModel.ConsoleViewModel.CurrentProcess = "Sync Starting"
        Try
            Dim FullSync As Boolean = LocalDatabase.ForceResync OrElse LocalDatabase.IsNewDatabase
            LocalDatabase.ForceResync = False
            Dim ChangedSince As DateTime = If(FullSync, DateTime.MinValue, LastSyncDateTime)
            Dim CacheReply = Await New syncCacheManagerProxy().GetCacheChangedListAsync(ChangedSince)
            If Not CacheReply.Success Then Return CacheReply.ToServerReplyContext
            Dim Cache = CacheReply.ReplyObject

            Dim Local As New LocalDatabase
            Dim CustomerID As Guid = If(EnsembleViewModel.CurrentCustomer Is Nothing, Guid.Empty, EnsembleViewModel.CurrentCustomer.CustomerID)
            Dim UserID As Guid = If(EnsembleViewModel.CurrentUser Is Nothing, Guid.Empty, EnsembleViewModel.CurrentUser.UserID)
            For Each Item In Cache.CacheList
                If AbortWorkerProcesses Then Return New ServerReplyContext
                EnsembleViewModel.ConsoleViewModel.CurrentProcess = "Syncing " & Item.TableName
                Dim TableSince As DateTime = ChangedSince
                If FullSync OrElse Cache.FullSyncRequired OrElse ValidateTable(Item.TableName, Item.UseMasterDatabase) = False Then TableSince = DateTime.MinValue
                Dim TableReply = Await Local.SyncDatabaseAsync(Item.TableName, TableSince, Item.SharedTable, Item.UseMasterDatabase, CustomerID, UserID,
                                                                Sub(Message) EnsembleViewModel.ConsoleViewModel.CurrentProcess = Message)
                If Not TableReply.Success Then Return TableReply
            Next
            For Each Deleted In Cache.DeleteList
                If AbortWorkerProcesses Then Return New ServerReplyContext
                Dim DeleteReply = Await Local.SyncDatabaseDeleteAsync(Deleted.TableName, Deleted.RecordID, Deleted.UseMasterDatabase)
                If Not DeleteReply.Success Then Return DeleteReply
            Next

            LastSyncDateTime = Cache.LastSyncDateTime
            EnsembleViewModel.ConsoleViewModel.CurrentProcess = "All data is up to date"
            If LocalDatabase.IsNewDatabase Then
                ' The user's group rights stand locally once this first pass has brought them.
                Dim RightsReply As ServerReplyContext = Await SetUserRights()
                If Not RightsReply.Success Then Return RightsReply
                LocalDatabase.IsNewDatabase = False
                RaiseEvent InitialCoreTableSyncComplete(Me, EventArgs.Empty)
            End If
            Return New ServerReplyContext
        Finally
            LocalDatabase.SyncInProgress = False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the task counts on the Tasks menu up to date: once any sync running has finished,
    ''' every 30 seconds each kind of task counts its open tasks, until AbortWorkerProcesses.
    ''' </summary>
    Public Async Sub ManageTasksAsync()
        AbortWorkerProcesses = False
        Do Until AbortWorkerProcesses
            Do While LocalDatabase.SyncInProgress AndAlso Not AbortWorkerProcesses
                Await Task.Delay(1000)
            Loop
            If AbortWorkerProcesses Then Exit Do

            If Not GetTasksInProgress Then
                TasksAreRunning = True
                Try
                    Dim Reply = Await PerformGetTasksAsync()
                    If Not Reply.Success Then
                        EnsembleViewModel.LogError(Reply.ErrorContext)
                        Exit Do
                    End If
                Finally
                    TasksAreRunning = False
                End Try
            End If

            For i As Integer = 1 To 30
                If AbortWorkerProcesses Then Exit Do
                Await Task.Delay(1000)
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Counts the open tasks of each kind and sets the counts on the Tasks menu button and, while
    ''' the Tasks menu is open, on each kind's sub-item.
    ''' </summary>
    Private Async Function PerformGetTasksAsync() As Task(Of ServerReplyContext)
        Dim TotalTasks As Integer = 0
        For Each TaskType As CommonTaskViewModelCollection In EnsembleViewModel.TasksViewModel.CommonTaskViewModelCollectionList
            Dim Reply As ServerReplyContext = Await TaskType.CountAction.Invoke(TaskType)
            If Not Reply.Success Then Return Reply
            TotalTasks += TaskType.TaskCount
            If EnsembleViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing AndAlso EnsembleViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then
                Dim SubItem As ToolBarItem = EnsembleViewModel.ConsoleViewModel.CurrentMenuSubItems.Where(Function(x) x.ToolBarItemKey = TaskType.TaskType).FirstOrDefault
                If SubItem IsNot Nothing Then SubItem.ButtonCountInfo = TaskType.TaskCount
            End If
        Next
        Dim TasksItem As ToolBarItem = EnsembleViewModel.ConsoleViewModel.HamburgerMenuItems.Where(Function(x) x.ToolBarItemKey = "Tasks_Band").FirstOrDefault
        If TasksItem IsNot Nothing Then TasksItem.ButtonCountInfo = TotalTasks
        Return New ServerReplyContext
    End Function

#End Region

End Class
