' Holds two async routines of the database manager view model. One builds the current user's menu
' rights from their user groups. The other runs a repeating sync loop against the local database
' until it is aborted or the internet connection drops.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Functions"

    ''' <summary>
    ''' Returns a default context unless a group's rights fail to load, in which case the last such
    ''' failure is returned while the other groups are still processed.
    ''' </summary>
    Private Async Function SetUserRightsAsync() As Task(Of ServerReplyContext)

        Dim ServerReplyContext As New ServerReplyContext

        ' Rights are rebuilt from scratch on each call.
        MenuManager.UserFunctionRights = New Hashtable


        ' A user with no rights entries is treated as an administrator.
        If XperiosViewModel.CurrentUserModel.UserRightModels.Count > 0 Then
            Dim UserGroupRightProxy As New UserGroupRightProxy

            For Each UserRightModel As UserRightModel In XperiosViewModel.CurrentUserModel.UserRightModels

                ' A group with this fixed id marks the user as administrator and stops processing
                ' the remaining groups.
                If UserRightModel.UserGroup = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
                    MenuManager.UserIsAnAdministrator = True
                    Exit For

                Else
                    Dim ServerModelListReplyContext As ServerModelListReplyContext(Of UserGroupRightModel)
                    ServerModelListReplyContext = Await UserGroupRightProxy.GetUserGroupRightModelListByUserGroupAsync(UserRightModel.UserGroup)

                    If ServerModelListReplyContext.Success Then
                        For Each UserGroupRightModel As UserGroupRightModel In ServerModelListReplyContext.ModelList

                            ' Write access gives 2, and read or execute adds 1, so each right is 0
                            ' to 3; for example, write with read gives 3 and read alone gives 1.
                            Dim NewUserFunctionRight As Integer = 0
                            If UserGroupRightModel.WriteAccess = True Then
                                NewUserFunctionRight = 2
                            End If

                            If (UserGroupRightModel.ReadAccess Or UserGroupRightModel.ExecuteAccess) = True Then
                                NewUserFunctionRight += 1
                            End If

                            ' When several groups grant the same function, the highest value is
                            ' kept.
                            If MenuManager.UserFunctionRights.ContainsKey(UserGroupRightModel.FunctionKey) = False Then
                                MenuManager.UserFunctionRights.Add(UserGroupRightModel.FunctionKey.ToString, NewUserFunctionRight)
                            Else
                                If MenuManager.UserFunctionRights(UserGroupRightModel.FunctionKey) < NewUserFunctionRight Then
                                    MenuManager.UserFunctionRights(UserGroupRightModel.FunctionKey) = NewUserFunctionRight
                                End If
                            End If

                        Next

                    Else
                        ServerReplyContext = ServerModelListReplyContext.ToServerReplyContext
                    End If

                End If

            Next

        Else
            MenuManager.UserIsAnAdministrator = True
        End If

        Return ServerReplyContext

    End Function

#End Region

#Region "Public Functions"

    Public Async Function ManageDatabaseSyncAsync(DisplayMessageAction As Action(Of String, String, String, Boolean)) As Task(Of ServerReplyContext)

        ' The action is kept on the instance rather than used directly here.
        Me.DisplayMessageAction = DisplayMessageAction
        ' Cleared so an earlier abort does not end this run; setting it elsewhere stops the loop
        ' at its next check.
        Me.AbortWorkerProcesses = False

        Dim ServerObjectReplyContext As ServerObjectReplyContext(Of Date) = LocalDatabase.GetLastSyncDateTime

        ' If the last sync time cannot be read, no sync is attempted.
        If Not ServerObjectReplyContext.Success Then
            Return ServerObjectReplyContext.ToServerReplyContext()
        End If

        Me.LastSyncDateTime = ServerObjectReplyContext.ReplyObject
        Dim Cnt As Integer = 0

        Dim ServerReplyContext As New ServerReplyContext

        ' Cnt resets to 0 on every third failed sync, so it never reaches 5. In practice the loop
        ' ends only on abort or loss of connection.
        Do While Cnt < 5 And BaseProxy.InternetConnection = True

            If Me.AbortWorkerProcesses Then
                Exit Do
            End If

            ' A pass is skipped while another sync is already running.
            If Not LocalDatabase.SyncInProgress Then

                ServerReplyContext = Await Me.PerformSyncAsync()

                If Not ServerReplyContext.Success Then
                    XperiosViewModel.ConsoleViewModel.CurrentProcess = ServerReplyContext.ErrorContext.Message

                    If Cnt >= 2 Then
                        DisplayErrorMessage("Sync database", "The system has not been able to keep you local database in sync due to a network issue - Please Resart Xperios to clear this error", True)
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = ""
                        Cnt = 0
                    Else
                        Cnt += 1
                    End If

                End If

            End If

            ' Waits up to 15 seconds between passes, and ends the wait early when no sync is
            ' running and a resync or cancellation is requested.
            For Idx As Integer = 1 To 15
                If Not LocalDatabase.SyncInProgress AndAlso (LocalDatabase.ForceResync OrElse LocalDatabase.CancellationTokenSource?.IsCancellationRequested = True) Then
                    Exit For
                Else
                    Await Task.Delay(1000)
                End If

            Next

        Loop

        ' This is the result of the last sync pass, or an empty context if no pass ran.
        Return ServerReplyContext
    End Function

#End Region

End Class
