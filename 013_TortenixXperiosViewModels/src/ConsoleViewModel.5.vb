' Runs three background jobs for the console: the local database sync, rotating through a cached
' queue of adverts, and downloading missing welcome images from blob storage. The sync callback
' writes its progress into the console's status text and per-table list. The advert helper keeps
' its queue and load time between calls, so each call moves the rotation on. Failures become reply
' contexts or are logged rather than thrown; the sync helper also shows an error message.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

#Region " Private Functions "

    Private Async Function FireOffLocalDatabaseSyncTaskAsync() As Task
        ' The callback runs on each progress report. It sets CurrentProcess whenever SyncProgress
        ' is non-empty, but touches the per-table list and ProgressMessage only while the
        ' information panel is shown and the list exists.
        Dim ServerReply As ServerReplyContext = Await XperiosViewModel.DatabaseManagerViewModel.ManageDatabaseSyncAsync(Sub(TableName As String, TableProgress As String, SyncProgress As String, Complete As Boolean)
                                                                                                                            If SyncProgress <> "" Then
                                                                                                                                XperiosViewModel.ConsoleViewModel.CurrentProcess = "Synchronising " & TableProgress
                                                                                                                            End If

                                                                                                                            If XperiosViewModel.ConsoleViewModel.ShowInformationPanel AndAlso XperiosViewModel.ConsoleViewModel.SyncTableList IsNot Nothing Then
                                                                                                                                ' Rows are matched by table name; a report for a
                                                                                                                                ' table with no row leaves the list unchanged.
                                                                                                                                Dim SyncTable As SyncProgressViewModel = XperiosViewModel.ConsoleViewModel.SyncTableList.Where(Function(x) x.TableName = TableName).FirstOrDefault()

                                                                                                                                If SyncTable IsNot Nothing Then
                                                                                                                                    SyncTable.Msg = "Synchronising " & TableProgress
                                                                                                                                    SyncTable.Complete = Complete
                                                                                                                                End If

                                                                                                                                If SyncProgress <> "" Then
                                                                                                                                    XperiosViewModel.ConsoleViewModel.ProgressMessage = "Synchronising " & SyncProgress
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End Sub)

        ' The message is extended before it is displayed and logged, so both the dialog and the
        ' error log get the longer text.
        If Not ServerReply.Success Then
            ServerReply.ErrorContext.Message += ". The system has encountered this error more than 10 times. It is recommended you close and restart Xperios and if the problem persists please contact support"

            BaseViewModel.DisplayErrorMessage("Synchronisation", ServerReply.ErrorContext, True, Nothing)

            Await New DataProxy.ErrorLogProxy().WriteErrorLogAsync(ServerReply.ErrorContext, XperiosViewModel.CurrentUserModel.UserID)
        End If
    End Function

    Private Async Function GetNextAdvertAsync() As Task(Of ServerReplyContext)
        Try
            ' The queue is rebuilt only when a customer is loaded and either AdvertsLoaded still
            ' has its default value or more than an hour has passed. For example, after a load at
            ' 09:00, a call at 09:59 reuses the queue and one at 10:01 fetches again.
            If XperiosViewModel.CurrentCustomerModel IsNot Nothing AndAlso (Me.AdvertsLoaded = Nothing OrElse Date.Now > Me.AdvertsLoaded.AddHours(1)) Then
                ' Clearing happens before the fetch, so a failed fetch returns with an empty queue
                ' and AdvertsLoaded unchanged, and the next call retries.
                Me.Adverts.Clear()

                If XperiosViewModel.CurrentCustomerModel.IsMasterDatabase Then
                    Using objAdvertProxy As New DataProxy.AdvertProxy(True, False)
                        Dim ServerReply = Await objAdvertProxy.SelectCurrentAsync(1)

                        If ServerReply.Success Then
                            For Each Advert_SelectCurrentModel In ServerReply.ModelList
                                ' The True flag marks an advert as coming from the master
                                ' database; it is later passed back as the proxy's first
                                ' constructor argument when the advert is loaded.
                                Me.Adverts.Enqueue(New KeyValuePair(Of Guid, Boolean)(Advert_SelectCurrentModel.AdvertID, True))
                            Next
                        Else
                            Return ServerReply.ToServerReplyContext()
                        End If
                    End Using
                Else
                    Using objAdvertProxy As New DataProxy.AdvertProxy()
                        Dim ServerReply = Await objAdvertProxy.SelectCurrentAsync(1)

                        If ServerReply.Success Then
                            ' Outside the master database, only unarchived adverts with no expiry
                            ' date or an expiry later than now are queued; master adverts are
                            ' queued unfiltered.
                            For Each Advert_SelectCurrentModel In ServerReply.ModelList.Where(Function(x) x.Archive = False AndAlso (Not x.ExpiresDate.HasValue OrElse x.ExpiresDate > Date.Now))
                                Me.Adverts.Enqueue(New KeyValuePair(Of Guid, Boolean)(Advert_SelectCurrentModel.AdvertID, False))
                            Next
                        Else
                            Return ServerReply.ToServerReplyContext()
                        End If
                    End Using
                End If

                ' Stamped only after a successful fetch, so the one-hour reuse window starts here.
                Me.AdvertsLoaded = Date.Now
            End If

            If Me.Adverts.Count <> 0 Then
                ' Dequeuing and re-enqueuing rotates the queue: with A, B, C this call shows A and
                ' leaves B, C, A, so the next call shows B.
                Dim AdvertQueueItem As KeyValuePair(Of Guid, Boolean) = Me.Adverts.Dequeue()

                Me.Adverts.Enqueue(AdvertQueueItem)

                Using objAdvertProxy As New DataProxy.AdvertProxy(AdvertQueueItem.Value, False)
                    Dim ServerReply As ServerModelReplyContext(Of AdvertModel) = Await objAdvertProxy.GetAdvertModelAsync(AdvertQueueItem.Key)

                    If ServerReply.Success Then
                        ' On failure the previously shown advert stays in CurrentAdvertViewModel.
                        Me.CurrentAdvertViewModel = New AdvertViewModel(Nothing, Nothing, False) With {.ItemModel = ServerReply.Model}
                    Else
                        Return ServerReply.ToServerReplyContext()
                    End If
                End Using
            Else
                ' An empty queue, for example when no adverts pass the filter, clears the
                ' displayed advert.
                Me.CurrentAdvertViewModel = Nothing
            End If

            Return New ServerReplyContext()
        Catch ex As Exception
            ' Any exception is turned into an error reply, so callers never see it thrown.
            Dim Reply As New ServerReplyContext
            Reply.SetError("Get Next Advert", ex, "GetNextAdvertAsync")
            Return Reply
        End Try
    End Function

    Private Async Function DownloadWelcomeImagesAsync(DirInfo As IO.DirectoryInfo) As Task
        Dim objAzureBlobManagerProxy As New AzureBlobManagerProxy()
        Dim ServerReply As ServerObjectListReplyContext(Of String) = Await objAzureBlobManagerProxy.ListTortenixContainerAsync(DataEnums.AzureStoreAccountEnum.QuickLaunchStore, "xperios", "WelcomeImages")

        ' If the listing fails, the error is logged and no image is downloaded.
        If Not ServerReply.Success Then
            Await XperiosViewModel.LogErrorAsync(ServerReply.ErrorContext)

            Exit Function
        End If

        For Each WelcomeImage In ServerReply.ObjectList
            ' Names already in WelcomeImageList are skipped by exact string comparison, so only
            ' new images are fetched.
            If Not Me.WelcomeImageList.Any(Function(x) x = WelcomeImage) Then
                Dim FilePath As String = IO.Path.Combine(DirInfo.FullName, WelcomeImage)
                Dim Reply As ServerURIReplyContext = Await objAzureBlobManagerProxy.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.QuickLaunchStore, "xperios", "WelcomeImages", WelcomeImage, 60)

                ' A failed URI request is logged and the loop goes on with the remaining images.
                If Reply.Success Then
                    Await Me.DownloadFileAsync(Reply.URI, FilePath, WelcomeImage)
                Else
                    Await XperiosViewModel.LogErrorAsync(Reply.ErrorContext)
                End If
            End If
        Next
    End Function

#End Region

End Class
