' Pulls a cached table's records from the server in pages ("takes") and queues each page for a
' later local write, and deletes single records through the same proxy layer. A proxy instance and
' its sync method are found by table name through ProxyHelper and called by reflection, so each
' table's proxy must expose a get-to-sync and a delete-to-sync method with the argument lists
' built here. SyncDatabaseAsync loops over offsets, calling ProcessSyncTakesAsync for each page
' and adding a SyncBean to SyncUpdateQueue. ProcessSyncUpdateQueueAsync drains that queue
' separately, started from the tick callback, so reading and writing run apart.
#Region "Imports"

Imports System.Reflection
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DatabaseCacheModel

#End Region

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Tortenix Sync"

    ''' <summary>
    ''' Syncs a cached table entry
    ''' In controlled takes
    ''' </summary>
    Public Async Function SyncDatabaseAsync(arg As Object) As Task(Of ServerReplyContext)
        ' The argument is an array whose first element is the cache entry; it is read late-bound,
        ' so any other shape fails at run time.
        Dim CacheListItem As CacheListItem = arg(0)
        'Get the take amount
        Dim Take As Integer = DefaultTake

        ' The two activity tables are read 50 rows per take; every other table uses DefaultTake.
        Select Case CacheListItem.TableName
            Case "ContactActivityAttachment"
                Take = 50
            Case "ContactActivity"
                Take = 50
        End Select


        Dim Reply As New ServerReplyContext
        Dim SyncClass = ProxyHelper.GetProxyInstance(CacheListItem.TableName)
        'Create a new instance of a proxy class - based on the sync table
        If SyncClass Is Nothing Then
            ' A missing proxy is reported through the console and the error log, and the new,
            ' unset Reply is returned without looping.
            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, CacheListItem.TableName & " - " &
                                                   "Proxy Class Not found - You may need To regen the proxy code", "", Nothing)
            Await XperiosViewModel.LogErrorAsync(CacheListItem.TableName & " - " & "Proxy Class Not found - You may need To regen the proxy code", "Sync", "")
            Return Reply
        End If
        ' The flag is copied onto the proxy before any call, because ProcessSyncTakesAsync reads
        ' it back to decide whether to pass the customer ID.
        DirectCast(SyncClass, TortenixBaseProxy).UseMasterDatabase = CacheListItem.UseMasterDatabase
        Dim GetMethod As MethodInfo = DirectCast(ProxyHelper.GetProxyGetToSyncMethod(CacheListItem.TableName), MethodInfo)

        ' Same handling as a missing proxy: notify, log and return the unset Reply.
        If GetMethod Is Nothing Then
            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, CacheListItem.TableName & " - " & "GetMethod Not Found - You may need to regen the proxy code", "", Nothing)
            Await XperiosViewModel.LogErrorAsync(CacheListItem.TableName & " - " & "GetMethod Not Found - You may need to regen the proxy code", "Sync", "")
            Return Reply
        End If
        'Process Until all records on the server are synced
        Dim Offset As Integer
        Dim RecordCnt As Integer
        Dim TotalRecords As Integer
        While True

            ' The "Reading" message is shown once, before the first take only.
            If Offset = 0 Then
                DisplayMessageAction.Invoke(CacheListItem.ResolvedTableName, CacheListItem.TableName & " Reading ", "", False)
            End If
            Dim SyncBeaChan As IServerLKModelListReplyContext(Of BaseModel) =
                    Await ProcessSyncTakesAsync(CacheListItem, Offset, Take, SyncClass, GetMethod)
            ' On a failed take the loop stops and the failed reply itself is returned, after the
            ' thread count is decreased; pages already queued stay in the queue.
            If Not SyncBeaChan.Success Then
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, CacheListItem.TableName & " - " & SyncBeaChan.ErrorContext.Message, "", Nothing)
                Await XperiosViewModel.LogErrorAsync(SyncBeaChan.ErrorContext)
                DecreaseThreadCnt()
                Return SyncBeaChan
            End If
            If Offset = 0 Then
                DisplayMessageAction.Invoke(CacheListItem.ResolvedTableName, CacheListItem.TableName & " Data Read ", "", False)
                ' The total is taken from the first reply only; totals on later replies are
                ' ignored.
                TotalRecords = SyncBeaChan.TotalLKRecords
            End If
            RecordCnt += SyncBeaChan.ModelList.Count

            Dim Bean As New SyncBean With
                    {
                        .SyncTable = CacheListItem,
                        .ModelList = SyncBeaChan.ModelList,
                        .TotalRecords = TotalRecords,
                        .Take = Take,
                        .Offset = Offset,
                        .RecordCnt = RecordCnt
                    }

            ' The bean carries offset, take and running count, so the queue consumer can track
            ' progress for each page.
            SyncUpdateQueue.Add(Bean)
            ' Example: with Take 50 and 120 records in total, offsets run 0, 50 and 100 and
            ' RecordCnt goes 50, 100, 120, then the loop exits. An empty page also ends the loop
            ' even if the count is still short.
            If RecordCnt < TotalRecords AndAlso SyncBeaChan.ModelList.Count <> 0 Then
                Offset += Take
            Else
                Exit While
            End If

        End While

        Return Reply
    End Function

    ''' <summary>
    ''' Invokes the proxy's get method with LastSync, offset, take, a customer ID or Nothing, the
    ''' application owner and the Tasks split mode, then awaits the object it returns.
    ''' </summary>
    Private Async Function ProcessSyncTakesAsync(CacheListItem As CacheListItem,
                                                 Offset As Integer,
                                                 Take As Integer,
                                                 SyncClass As TortenixBaseProxy,
                                                 GetMethod As MethodInfo) As Task(Of Object)
        Dim SyncBeaChan As Object
        Try
            ' Only a shared table read from the master database is filtered by the current
            ' customer's ID; every other case passes Nothing in that position.
            If CacheListItem.SharedTable Then
                If DirectCast(SyncClass, BaseProxy).UseMasterDatabase Then
                    SyncBeaChan = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, XperiosViewModel.CurrentCustomerModel.CustomerID,
                                                         LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.Tasks})


                Else
                    SyncBeaChan = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, Nothing,
                                                         LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.Tasks})


                End If

            Else

                SyncBeaChan = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, Nothing,
                                                     LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.Tasks})


            End If
        Catch ex As Exception
            ' Any exception from the invoke becomes a failed reply, so the caller's Success
            ' check handles it; the reply keeps the exception, with the table and offset.
            SyncBeaChan = New ServerLKModelListReplyContext(Of BaseModel)
            SyncBeaChan.SetError("Process Sync Takes", ex, "ProcessSyncTakesAsync", "Get Items on " & CacheListItem.TableName & " from " & Offset)
        End Try

        Return SyncBeaChan
    End Function

    ''' <summary>
    ''' Finds the table's proxy and delete-to-sync method by name and invokes it with True and the
    ''' record ID, returning problems as an error reply instead of throwing.
    ''' </summary>
    Private Async Function SyncDatabaseDeleteAsync(TableName As String, RecordID As Guid,
                                                   UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)
        'Process Deleted ServerModels
        Dim Reply As ServerReplyContext = New ServerReplyContext()
        Dim DeleteSyncClass = ProxyHelper.GetProxyInstance(TableName)
        If DeleteSyncClass Is Nothing Then
            ' A missing proxy or method gives an error reply rather than an exception, so the
            ' caller handles it like any failed delete.
            Reply.SetError("Syncing Local table " & TableName, "Proxy Class not found - You may need to regen the proxy code", "")
            Return Reply
        End If
        DirectCast(DeleteSyncClass, TortenixBaseProxy).UseMasterDatabase = UseMasterDatabase
        Dim DeleteMethod As MethodInfo = DirectCast(ProxyHelper.GetProxyDeleteToSyncMethod(TableName), MethodInfo)
        If DeleteMethod Is Nothing Then
            Reply.SetError("Syncing local table " & TableName, "DeleteMethod Not Found - " &
                                                               "You may need to regen the proxy code", "")
            Return Reply
        End If
        Try
            Reply = Await DeleteMethod.Invoke(DeleteSyncClass, New Object() {True, RecordID})
            ' A failure whose message contains "no such table" is left as it came back; any other
            ' failure is set again from its own error context.
            If Not Reply.Success AndAlso Not Reply.ErrorContext.Message.Contains("no such table") Then
                Reply.SetError(Reply.ErrorContext, "")
            End If
        Catch ex As Exception
            ' Any exception from the reflective call or the await ends up in the reply.
            Reply.SetError("SyncDatabase", ex, "PerformSyncAsync - Delete Items on " & TableName, "")
        End Try
        Return Reply
    End Function

    ''' <summary>Thread pool work item: syncs the cache entry held in the state array.</summary>
    Private Async Sub UpdateThreadPoolCallbackAsync(State As Object)
        ' An Async Sub cannot be awaited, so the thread pool returns at the first await, and
        ' exceptions after that point are not passed back to the caller.
        Await SyncDatabaseAsync(State)
    End Sub

    ''' <summary>Thread pool work item: writes the queued takes to the local database.</summary>
    Private Async Sub SyncUpdateQueueTickEvent(State As Object)
        ' Runs one pass over the pages queued by SyncDatabaseAsync each time the tick fires.
        Await ProcessSyncUpdateQueueAsync()
    End Sub

#End Region

End Class
