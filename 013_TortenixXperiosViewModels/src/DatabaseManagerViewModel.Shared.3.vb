Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Subs / Functions"

    ''' <summary>
    ''' Manage Database Sync
    ''' </summary>
    ''' <param name="DisplayMessageAction">An action to display a message as soon as it happens.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function ManageDatabaseSyncAsync(DisplayMessageAction As Action(Of String, String, String, Boolean)) As Task(Of ServerReplyContext)

        'Set Events
        Me.DisplayMessageAction = DisplayMessageAction

        'Reset abort flag
        Me.AbortWorkerProcesses = False

        'Get Last Sync DateTime
        Dim LastSyncDateTime As ServerObjectReplyContext(Of DateTime) = LocalDatabase.GetLastSyncDateTime()
        If Not LastSyncDateTime.Success Then Return LastSyncDateTime.ToServerReplyContext()
        Me.LastSyncDateTime = LastSyncDateTime.ReplyObject

        'Variables
        Dim SyncAttemptsInt As Integer = 0
        ' Returned unchanged if no sync runs, for example when offline or aborted.
        Dim SyncContext As New ServerReplyContext

        'Check attempts and internet connection
        While SyncAttemptsInt < 5 And BaseProxy.InternetConnection

            'Break if exit
            If Me.AbortWorkerProcesses Then Exit While

            'Only sync when no sync is already in progress.  This will reattempt the loop later.
            If Not LocalDatabase.SyncInProgress Then

                'Perform selected sync
                SyncContext = Await Me.PerformSyncAsync()

                'Check sync result
                If Not SyncContext.Success Then
                    XperiosViewModel.ConsoleViewModel.CurrentProcess = SyncContext.ErrorContext.Message
                    ' Only failed syncs count toward the five-attempt limit. Successful runs
                    ' and passes skipped because a sync is already in progress do not, so the
                    ' loop keeps going while online.
                    SyncAttemptsInt += 1
                Else

                    'Update last sync datetime
                    SyncContext = LocalDatabase.UpdateLastSyncDateTime(Me.LastSyncDateTime)
                    ' A failed timestamp update ends the method at once rather than being
                    ' retried like a failed sync.
                    If Not SyncContext.Success Then Return SyncContext

                End If

            End If

            'Wait up to 15 seconds while sync processes before checking again.
            For i As Integer = 1 To 15
                ' While no sync is in progress, ForceResync or a cancellation request cuts the
                ' wait short so the next pass starts immediately. A missing token source counts as
                ' not cancelled.
                If Not LocalDatabase.SyncInProgress AndAlso (LocalDatabase.ForceResync OrElse LocalDatabase.CancellationTokenSource?.IsCancellationRequested) Then Exit For
                Await Task.Delay(1000)
            Next

        End While

        'Return
        Return SyncContext
    End Function

#End Region

End Class
