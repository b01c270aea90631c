Imports System.Reflection
Imports System.Text.Json
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports System.Collections.Concurrent

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Sync Update Queue"

#End Region

#Region "Run Tasks Methods"

    ''' <summary>
    ''' This procedure waits for any running sync to finish, then loops until aborted, refreshing the task counts
    ''' and waiting 30 seconds between each refresh.
    ''' </summary>
    Public Async Function ManageTasksAsync() As Task(Of ServerReplyContext)

        ' Clears any earlier abort so a new run is not stopped straight away.
        AbortWorkerProcesses = False

        'Skip if the DB is syncing
        Do While LocalDatabase.SyncInProgress

            If AbortWorkerProcesses Then Return New ServerReplyContext

            If LocalDatabase.IsNewDatabase Then

                ' A new database has a long first sync, so it is polled less often.
                Await Task.Delay(60000)

            Else

                Await Task.Delay(5000)

            End If

        Loop

        Dim lSR As ServerReplyContext = Nothing

        Do Until AbortWorkerProcesses

            ' Counts are not refreshed while a later sync runs.
            Do While LocalDatabase.SyncInProgress

                Await Task.Delay(1000)

            Loop

            ' TasksAreRunning is cleared on every path that leaves this block.
            TasksAreRunning = True
            If Not GetTasksInProgress Then

                lSR = Await PerformGetTasksAsync()

                If lSR.Success = False Then

                    TasksAreRunning = False
                    Return lSR

                End If

            End If

            TasksAreRunning = False

            Dim lEndTime As DateTime = DateTime.Now.AddSeconds(30)

            ' Waits 30 seconds in 5-second slices, so an abort is seen within about 5 seconds.
            ' Task.Delay yields the calling thread instead of blocking it.
            While DateTime.Now < lEndTime

                ' Exit Do leaves the outer loop, not just this wait.
                If AbortWorkerProcesses Then Exit Do

                Try

                    Await Task.Delay(5000)

                Catch ex As System.Threading.ThreadInterruptedException

                    Return New ServerReplyContext

                Catch ex As Exception

                    lSR.SetError("Manage Tasks", ex, NameOf(ManageTasksAsync), "")
                    Return lSR

                End Try

            End While

        Loop

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' This function will loop through the TaskViewModelCollections and load and store the number of open tasks for each type.
    ''' The total number of tasks are re-counted for each loop. A quick summary count of all tasks are placed in the Navigation Menu Item
    ''' </summary>
    Private Async Function PerformGetTasksAsync() As Task(Of ServerReplyContext)

        Dim lTotalTaskCnt As Integer = 0

        Dim lToolBarItem As ToolBarItem = XperiosViewModel.ConsoleViewModel.HamburgerMenuItems.Where(Function(X) X.ToolBarItemKey = "Tasks_Band").FirstOrDefault

        For Each lTaskType As TaskViewModelCollection In XperiosViewModel.TasksViewModel.TaskTypesList

            Dim lTasks As ServerReplyContext = Await lTaskType.GetTaskCountAsync 'Note: This will be a resync of Tasks

            If lTasks.Success = False Then

                Await XperiosViewModel.LogErrorAsync(lTasks.ErrorContext)
                ' One failing task type stops the refresh. The total button keeps its old value,
                ' while buttons set earlier in this pass keep their new ones.
                Return lTasks

            End If

            lTotalTaskCnt += lTaskType.TaskCount

            'If the Active Menu is Tasks then update the button info
            If XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing AndAlso XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then

                ' Sub-buttons are matched on the task type of each task collection.
                Dim lToolBarButton As ToolBarItem = XperiosViewModel.ConsoleViewModel.CurrentMenuSubItems.Where(Function(X) X.ToolBarItemKey = lTaskType.TaskType).FirstOrDefault

                If lToolBarButton IsNot Nothing Then

                    lToolBarButton.ButtonCountInfo = lTaskType.TaskCount

                End If

            End If

        Next

        If lToolBarItem IsNot Nothing Then

            lToolBarItem.ButtonCountInfo = lTotalTaskCnt

        End If

        Return New ServerReplyContext()

    End Function

#End Region

End Class
