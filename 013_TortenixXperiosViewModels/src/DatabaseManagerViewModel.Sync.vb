Imports System.Reflection
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel

#Region "Sync Database"


    ''' <summary>
    ''' Syncs the database here
    ''' </summary>
    ''' <param name="arg"></param>
    Public Async Function SyncDatabaseAsync(arg As Object) As Task(Of ServerReplyContext)

        'We take the cache list here
        Dim CacheListItem As DatabaseCacheModel.CacheListItem = arg(0)

        ' Only the two tables listed below read 50 records per call; every other table uses
        ' DefaultTake.
        Dim Take = DefaultTake

        'We check if we need to use a different Take/Chunk value.
        Select Case CacheListItem.TableName
            Case "ContactActivityAttachment"
                Take = 50
            Case "ContactActivity"
                Take = 50
            Case Else

        End Select

        ' The missing-proxy, missing-method and completed paths all return this reply as
        ' created; a read with no reply returns it with the error set, and any other failed
        ' read returns the server's reply.
        Dim rvalue As New ServerReplyContext

        Dim SyncClass = ProxyHelper.GetProxyInstance(CacheListItem.TableName)

        If SyncClass Is Nothing Then
            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Bad, $"{CacheListItem.TableName} - Proxy Class Not found - You may need To regen the proxy code", "", Nothing)
            'We log the error here
            Await XperiosViewModel.LogErrorAsync($"{CacheListItem.TableName} - Proxy Class Not found - You may need To regen the proxy code", "Sync", "")
            Return rvalue
        End If

        ' This must be set before any read, because ProcessSyncTakesAsync checks it to decide
        ' whether a shared table sends the current CustomerID.
        CType(SyncClass, TortenixBaseProxy).UseMasterDatabase = CacheListItem.UseMasterDatabase

        'We get the method here
        Dim GetMethod = ProxyHelper.GetProxyGetToSyncMethod(CacheListItem.TableName)

        If GetMethod Is Nothing Then
            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Bad, $"{CacheListItem.TableName} - GetMethod Not Found - You may need to regen the proxy code", "", Nothing)
            'We log the error here
            Await XperiosViewModel.LogErrorAsync($"{CacheListItem.TableName} - GetMethod Not Found - You may need to regen the proxy code", "Sync", "")
            Return rvalue
        End If

        Dim Result

        'We try the pull the stuff here
        Dim offset = 0
        Dim ReadCount = 0

        Dim TotalLKRecords = 0

        Do
            ' Only the first chunk shows the "Reading" message and supplies the total record
            ' count.
            If offset = 0 Then
                'We call something here
                DisplayMessageAction.Invoke(CacheListItem.ResolvedTableName, CacheListItem.TableName & " Reading ", "", False)
            End If

            ' This call already retries, so a failure here has failed every attempt.
            Result = Await ProcessSyncTakesAsync(CacheListItem, offset, Take, SyncClass, GetMethod)

            ' The thread count is decreased only on these failure paths within this method.
            If Result Is Nothing Then
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Bad, $"{CacheListItem.TableName} - No reply from the server", "", Nothing)
                Await XperiosViewModel.LogErrorAsync($"{CacheListItem.TableName} - No reply from the server", "Sync", "")
                DecreaseThreadCnt()
                rvalue.SetError($"Syncing local table {CacheListItem.TableName}", "No reply from the server", "")
                Return rvalue
            End If

            If Result.Success = False Then
                'We log the error here
                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Bad, CacheListItem.TableName & " - " & Result.ErrorContext.Message, "", Nothing)
                'We log the error here
                Await XperiosViewModel.LogErrorAsync(Result.ErrorContext)

                'We remove a thread count.
                DecreaseThreadCnt()

                'We return here
                Return Result.ToServerReplyContext
            Else
                'We check if the totalr
                If offset = 0 Then
                    'We call something here
                    DisplayMessageAction.Invoke(CacheListItem.ResolvedTableName, CacheListItem.TableName & " Data Read ", "", False)

                    ' The total from the first reply is used for every later chunk; totals in
                    ' later replies are ignored.
                    TotalLKRecords = Result.TotalLKRecords
                End If

                'We check if we have a reutn value here
                ReadCount += Result.ModelList.Count

                ' Each chunk is queued on its own with the running count. For example, with
                ' Take 50 and 120 records, offsets 0, 50 and 100 queue RecordCnt values of 50,
                ' 100 and 120.
                Dim SyncBeanInstance = New SyncBean() With {.SyncTable = CacheListItem,
                                                            .ModelList = Result.ModelList,
                                                            .TotalRecords = TotalLKRecords,
                                                            .Take = Take,
                                                            .Offset = offset,
                                                            .RecordCnt = ReadCount}

                Me.SyncUpdateQueue.Add(SyncBeanInstance)
            End If

            'We add the number of models hnerte
            If (ReadCount < TotalLKRecords AndAlso Result.ModelList.Count <> 0) Then
                ' The offset always advances by Take, not by the size of the chunk received.
                ' An empty chunk ends the loop even if the total has not been reached.
                offset += Take
            Else
                Exit Do
            End If

        Loop

        Return rvalue

    End Function

    ''' <summary>
    ''' This processes the sync takes and returns an objecets, this was done so it would loop through several times if need be
    ''' </summary>
    ''' <returns></returns>
    Private Async Function ProcessSyncTakesAsync(CacheListItem As DatabaseCacheModel.CacheListItem, Offset As Integer, Take As Integer, SyncClass As TortenixBaseProxy, GetMethod As MethodInfo) As Task(Of Object)

        ' A read is tried at most four times.
        Dim tryCount = 0
        Dim Result

        Do
            ' A call that throws counts as a failed attempt, just like an unsuccessful reply.
            Dim attemptError As Exception = Nothing
            Try

                ' CustomerID is sent only for a shared table that uses the master database;
                ' otherwise Nothing is passed in its place.
                If CacheListItem.SharedTable Then
                    If SyncClass.UseMasterDatabase Then
                        ' The argument order must match the proxy's get-to-sync signature,
                        ' since the method is invoked by reflection.
                        Result = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, XperiosViewModel.CurrentCustomer.CustomerID, LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.None})
                    Else
                        Result = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, Nothing, LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.None})
                    End If
                Else
                    Result = Await GetMethod.Invoke(SyncClass, New Object() {CacheListItem.LastSync, Offset, Take, Nothing, LocalDatabase.ApplicationOwner, DataEnums.SyncSplitModeEnum.None})
                End If

            Catch ex As Exception
                attemptError = ex
            End Try

            If attemptError IsNot Nothing Then
                Await XperiosViewModel.LogErrorAsync($"{CacheListItem.TableName} - {attemptError.Message}", "Sync", "")
            End If

            If Result IsNot Nothing AndAlso Result.Success Then
                Exit Do
            Else
                'We increase the number of times we have tried to process the queue
                tryCount += 1
                ' After the fourth failure the last result is returned. It is Nothing if every
                ' attempt threw.
                If tryCount >= 4 Then
                    Exit Do
                End If
            End If

        Loop

        Return Result

    End Function

#End Region

#Region "SyncDelete"


    ''' <summary>
    ''' Deletes the record if hidden or deleted
    ''' </summary>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    Private Async Function SyncDatabaseDeleteAsync(TableName As String, RecordID As Guid, UseMasterDatabase As Boolean) As Task(Of ServerReplyContext)

        Dim rvalue As New ServerReplyContext

        'We attempt to get the instance of the proxy delete method here
        Dim DeleteClass = ProxyHelper.GetProxyInstance(TableName)

        If DeleteClass Is Nothing Then
            rvalue.SetError($"Syncing Local table {TableName}", "Proxy Class not found - You may need to regen the proxy code", "")
            Return rvalue
        End If

        ' This must be set before DeleteMethod is invoked, because the call runs against this
        ' proxy instance.
        CType(DeleteClass, TortenixBaseProxy).UseMasterDatabase = UseMasterDatabase

        'We get the Sync delete method here then call it and wait for it to return something.
        Dim DeleteMethod = ProxyHelper.GetProxyDeleteToSyncMethod(TableName)

        'We check if we have one or not
        If DeleteMethod Is Nothing Then
            rvalue.SetError($"Syncing local table {TableName}", "DeleteMethod Not Found - You may need to regen the proxy code", "")
            Return rvalue
        End If

        'We push up the ID with the RecordID to the server, so it can delete it
        Try

            rvalue = Await DeleteMethod.Invoke(DeleteClass, New Object() {True, RecordID})

            ' A failure that mentions "no such table" is returned as received; any other
            ' failure is set again from its own error context.
            If rvalue.Success = False AndAlso rvalue.ErrorContext.Message.Contains("no such table") = False Then
                rvalue.SetError(rvalue.ErrorContext, "")
            End If

        Catch ex As Exception
            ' An exception becomes an error reply, so the caller never receives a throw from
            ' the delete call.
            rvalue.SetError("SyncDatabase", ex, $"PerformSyncAsync - Delete Items on {TableName}", "")
        End Try

        Return rvalue


    End Function


#End Region


End Class
