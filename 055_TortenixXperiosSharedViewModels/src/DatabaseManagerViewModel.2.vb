' Connects the view model to a customer database and tears that connection down again, reporting
' every failure as a returned reply context rather than an exception. ValidateDataConnectionAsync
' opens the local database with download progress, reads the last sync time, fetches the customer
' remotely, refuses it when bit 32 of its Status is set, then writes a copy back through
' UpdateCustomerToSyncAsync before loading user and customer details.
' ValidateLocalDataConnectionAsync first calls CloseDatabaseAsync, resolves a PIN to an ID in the
' local database, and builds CurrentCustomer from a lookup record plus the previously current
' customer. CloseDatabaseAsync cancels background work, waits for any sync to finish, and clears
' the shared customer, user and configuration.
Imports System.Threading
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

    #Region "Validation"

    ''' <summary>
    ''' Gets the Customer record from the client side database or the remote server in order to setup the environment
    ''' </summary>
    Public Async Function ValidateDataConnectionAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext = New ServerReplyContext()
        XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False
        ' Progress callback handed to OpenLocalDatabase; each report overwrites the console's
        ' SyncDownloadProgress with the bytes processed so far.
        Dim v = New Action(Of Int32)(Sub(BytesProcessed As Int32) XperiosViewModel.ConsoleViewModel.SyncDownloadProgress = BytesProcessed)
        XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = True
        ' The progress bar is shown only while the open is awaited and is hidden again whether or
        ' not the open succeeds.
        Dim ServerOpenLocalDb As ServerObjectReplyContext(Of Boolean) = Await LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, v)
        XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = False
        If Not ServerOpenLocalDb.Success Then
            ' The open failure's error context is copied into a fresh reply so the caller gets a
            ' plain ServerReplyContext.
            ReplyContext.SetError(ServerOpenLocalDb.ErrorContext, "")
            Return ReplyContext
        Else
            ' The last sync time is read only when the open reports True; on False,
            ' LastSyncDateTime keeps whatever value it already had.
            If ServerOpenLocalDb.ReplyObject Then
                Dim ServerLastSync As ServerObjectReplyContext(Of DateTime) = LocalDatabase.GetLastSyncDateTime()
                If Not ServerLastSync.Success Then
                    Return ServerLastSync.ToServerReplyContext
                Else
                    LastSyncDateTime = ServerLastSync.ReplyObject
                End If
            End If
        End If

        ' Set only once the local database is open, so the early returns above leave the flag
        ' unchanged.
        FirstSyncOfThisSession = True

        'Need to get and update customer record in cloud DB from local DB to trigger a sync (With SalesAdvice)
        Using CustomerProxy As ICustomerProxy = GetCustomerProxy(True)
            ' The customer number comes from SelectedDataConnection, so a connection must be
            ' selected before this method is called.
            Dim ServerCustomerReply As ServerModelListReplyContext(Of CustomerModel) = Await CustomerProxy.GetCustomerByCustomerNoAsync(SelectedDataConnection.CustomerNo)
            If Not ServerCustomerReply.Success Then
                Return ServerCustomerReply.ToServerReplyContext()
            End If

            ' A successful reply with an empty list is turned into an error here; only the first
            ' record is used when there are several.
            If (ServerCustomerReply.ModelList.Count = 0) Then
                ServerCustomerReply.SetError("Get Customer Record", "Customer record not found", "")
                Return ServerCustomerReply.ToServerReplyContext()
            End If

            XperiosViewModel.CurrentCustomer = ServerCustomerReply.ModelList(0)        'Keep record for later to trigger a resync

            ' Bitwise test on Status: for example Status 33 (32 + 1) gives 32, which is non-zero,
            ' so the maintenance message is returned before any update is sent.
            If (XperiosViewModel.CurrentCustomer.Status And 32) <> 0 Then
                ReplyContext.SetError("System Message", "Please Note we are currently carrying out some maintenance on this database and it is currently offline.  We will update you sortly once this process has been completed. ", "")
                Return ReplyContext
            End If

            ' The first API key is stored upper-cased on ProxyHelper before the update call below
            ' is made.
            ProxyHelper.CustomerAPIKey = XperiosViewModel.CurrentCustomer.APIKey0.ToString.ToUpper
            ' A new model is filled field by field from CurrentCustomer and sent instead of the
            ' record itself; any field not copied here or below stays at the model's default.
            Dim CustomerModel = New CustomerModel With {
             .CustomerNo = XperiosViewModel.CurrentCustomer.CustomerNo,
             .CustomerKey = XperiosViewModel.CurrentCustomer.CustomerKey,
             .DatabasePassword = XperiosViewModel.CurrentCustomer.DatabasePassword,
             .DatabasePool = XperiosViewModel.CurrentCustomer.DatabasePool,
             .Status = XperiosViewModel.CurrentCustomer.Status,              'Preserve the current status i.e. lock/suspension state
             .CustomerNoTxt = XperiosViewModel.CurrentCustomer.CustomerNoTxt,
             .CustomerPrefix = XperiosViewModel.CurrentCustomer.CustomerPrefix,
             .CustomerSuffix = XperiosViewModel.CurrentCustomer.CustomerSuffix,
             .DatabaseMinorVersion = XperiosViewModel.CurrentCustomer.DatabaseMinorVersion,
             .CustomerID = XperiosViewModel.CurrentCustomer.CustomerID
            }

            CustomerModel.Archive = False       'Do nor archive
            CustomerModel.AvailableTextMsgs = XperiosViewModel.CurrentCustomer.AvailableTextMsgs
            CustomerModel.PaymentProvider = XperiosViewModel.CurrentCustomer.PaymentProvider
            CustomerModel.PaymentProviderAPIUrl = XperiosViewModel.CurrentCustomer.PaymentProviderAPIUrl
            CustomerModel.PaymentProviderClientKey = XperiosViewModel.CurrentCustomer.PaymentProviderClientKey
            CustomerModel.PaymentProviderPassword = XperiosViewModel.CurrentCustomer.PaymentProviderPassword
            CustomerModel.PaymentProviderPortalUrl = XperiosViewModel.CurrentCustomer.PaymentProviderPortalUrl
            CustomerModel.PaymentProviderRef = XperiosViewModel.CurrentCustomer.PaymentProviderRef
            CustomerModel.PaymentProviderServiceKey = XperiosViewModel.CurrentCustomer.PaymentProviderServiceKey
            CustomerModel.SQLServer = XperiosViewModel.CurrentCustomer.SQLServer
            CustomerModel.APIKey0 = XperiosViewModel.CurrentCustomer.APIKey0
            CustomerModel.APIKey1 = XperiosViewModel.CurrentCustomer.APIKey1
            CustomerModel.APIKey2 = XperiosViewModel.CurrentCustomer.APIKey2
            CustomerModel.MailDomain = XperiosViewModel.CurrentCustomer.MailDomain

            ' Writing the copied record back is what the earlier comment relies on to start a
            ' sync; a failed update is returned unchanged and user details are not loaded.
            Dim ServerCustomerUpdate As ServerReplyContext = Await CustomerProxy.UpdateCustomerToSyncAsync(True, CustomerModel)
            If Not ServerCustomerUpdate.Success Then
                Return ServerCustomerUpdate
            End If

            ' The final reply is whatever GetCurrentUserAndCustomerDetailsAsync returns, given the
            ' fetched customer list.
            ReplyContext = Await GetCurrentUserAndCustomerDetailsAsync(ReplyContext, ServerCustomerReply)
        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Expects a current customer to exist on entry, since many of its fields are copied into the
    ''' new CurrentCustomer below.
    ''' </summary>
    Public Async Function ValidateLocalDataConnectionAsync(ByVal PIN As Int32) As Task(Of ServerReplyContext)
        ' Captured before CloseDatabaseAsync, which sets CurrentCustomer to Nothing.
        Dim PreviousCustomer = XperiosViewModel.CurrentCustomer
        Await CloseDatabaseAsync()

        Dim ReplyContext As New ServerReplyContext
        Dim Path = Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.XamarinUser)

        'Open the local DB with an alternative provider to avoid injecting an updatable provider into the DAl object used for syncing
        Dim ServerSyncDB As ServerObjectReplyContext(Of Boolean) = Await LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, Nothing)

        ' The open reply is returned directly, so callers receive a ServerObjectReplyContext(Of
        ' Boolean) typed as its base.
        If Not ServerSyncDB.Success Then
            Return ServerSyncDB
        End If

        'Get the UserID referenced by the PIN in order to try a login
        Dim ServerZendevioID As ServerObjectReplyContext(Of Guid) = LocalDatabase.GetZendevioID(PIN)
        ' When the PIN yields no ID, the error is recorded on the open reply and the method stops
        ' before any remote lookup.
        If ServerZendevioID.ReplyObject = Nothing Then
            ServerSyncDB.SetError("Validate PIN", "PIN does Not match or not found", "")
            Return ServerSyncDB
        End If

        Dim ZendevioID = CType(ServerZendevioID.ReplyObject, Guid)

        Using CustomerProxy As ICustomerProxy = GetCustomerProxy(False)
            ' The lookup filter is a text expression, e.g. customer number 1042 gives
            ' "CustomerNo=1042".
            Dim CustLookup As ServerLKModelListReplyContext(Of LKCustomerModel) = Await CustomerProxy.CustomerLookupAsync("CustomerNo=" & SelectedDataConnection.CustomerNo.ToString)
            If Not CustLookup.Success Then
                Return CustLookup.ToServerReplyContext()
            End If

            ' An empty lookup list is reported as an error; otherwise only the first match is
            ' used.
            If CustLookup.ModelList.Count = 0 Then
                ServerSyncDB.SetError("Validate Local Connection", "A Customer record for this Connection ID was not found", "")
                Return ServerSyncDB
            End If

            'Save the current cus data to be used on the login screen
            'We update the contact name here as this will be the one displayed to provide a level of confidentiality
            Dim SrcCustomer = CustLookup.ModelList.Item(0)
            Dim model As ContactModel = New ContactModel With {.ContactID = SrcCustomer.ID, .ContactName = SelectedDataConnection.ConnectionName}
            ' Identity fields (ID, number, key, text number, prefix, minor version) come from the
            ' lookup, while credentials, status, suffix, payment, server and API key fields come
            ' from the customer captured before closing.
            Dim DestCustomer = New CustomerModel With {
                .CustomerID = SrcCustomer.ID,
                .CustomerNo = SrcCustomer.CustomerNo
            }

            DestCustomer.ContactModel = model
            DestCustomer.CustomerKey = SrcCustomer.CustomerKey
            DestCustomer.CustomerNoTxt = SrcCustomer.CustomerNoTxt
            DestCustomer.CustomerPrefix = SrcCustomer.CustomerPrefix
            DestCustomer.DatabaseMinorVersion = SrcCustomer.DatabaseMinorVersion
            DestCustomer.DatabasePassword = PreviousCustomer.DatabasePassword
            DestCustomer.DatabasePool = PreviousCustomer.DatabasePool
            DestCustomer.Status = PreviousCustomer.Status
            DestCustomer.CustomerSuffix = PreviousCustomer.CustomerSuffix
            ' The text message count is not carried over and always starts at zero.
            DestCustomer.AvailableTextMsgs = 0
            DestCustomer.PaymentProvider = PreviousCustomer.PaymentProvider
            DestCustomer.PaymentProviderAPIUrl = PreviousCustomer.PaymentProviderAPIUrl
            DestCustomer.PaymentProviderClientKey = PreviousCustomer.PaymentProviderClientKey
            DestCustomer.PaymentProviderPassword = PreviousCustomer.PaymentProviderPassword
            DestCustomer.PaymentProviderPortalUrl = PreviousCustomer.PaymentProviderPortalUrl
            DestCustomer.PaymentProviderRef = PreviousCustomer.PaymentProviderRef
            DestCustomer.PaymentProviderServiceKey = PreviousCustomer.PaymentProviderServiceKey
            DestCustomer.SQLServer = PreviousCustomer.SQLServer
            DestCustomer.APIKey0 = PreviousCustomer.APIKey0
            DestCustomer.APIKey1 = PreviousCustomer.APIKey1
            DestCustomer.APIKey2 = PreviousCustomer.APIKey2
            DestCustomer.MailDomain = PreviousCustomer.MailDomain
            ' CurrentCustomer is replaced only after every lookup check above has passed.
            XperiosViewModel.CurrentCustomer = DestCustomer
        End Using

        'Deal with the current config folder before moving onto users
        ServerSyncDB = CType(Await UpdateConfigurationAndUserAsync(ServerSyncDB, ZendevioID), ServerObjectReplyContext(Of Boolean))

        Return ServerSyncDB

    End Function
    #End Region

#Region "Database"

    ''' <summary>
    ''' Overridable; this version always returns True once any running sync has stopped.
    ''' </summary>
    Public Overridable Async Function CloseDatabaseAsync() As Task(Of Boolean)

        'Cancel any background processes
        LocalDatabase.CancellationTokenSource?.Cancel()
        ' The abort flag is raised on the shared DatabaseManagerViewModel, so worker processes
        ' that check it can stop too.
        XperiosViewModel.DatabaseManagerViewModel.AbortWorkerProcesses = True
        Bootstrapper.LogFileWriter.WriteLine(Date.Now.ToString + " - AbortWorkerProcesses")
        ' Polls once a second until LocalDatabase reports no sync in progress, logging each wait;
        ' there is no upper limit on how long it waits.
        While LocalDatabase.SyncInProgress
            Await Task.Delay(1000)
            Bootstrapper.LogFileWriter.WriteLine(Date.Now.ToString + " - AbortWorkerProcesses Waiting")
        End While

        ' Shared state is cleared only after the sync has stopped, so no running sync is left
        ' reading a customer, user or configuration that has already been removed.
        XperiosViewModel.CurrentCustomer = Nothing       'We do not require a refreshed customer record
        XperiosViewModel.CurrentUser = Nothing           'Set current user and config to nothing as we are going to close the database
        XperiosViewModel.CurrentConfiguration = Nothing
        ' The closing message stays visible; ValidateDataConnectionAsync hides the information
        ' panel again when it starts.
        XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True
        XperiosViewModel.ConsoleViewModel.InformationMessage = "Closing Database - Please wait...."

        Return True

    End Function
#End Region


End Class
