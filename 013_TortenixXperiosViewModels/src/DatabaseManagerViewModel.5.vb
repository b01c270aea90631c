' Handles the database manager's startup and its registration and create path. Initialisation
' signs in, checks the customer association, prepares SQLite and the local database folder, and
' marks connections that have a local sync file as favourites. Validation then opens the chosen
' local database and loads the customer record. It relies on SelectedDataConnection being set,
' either during initialisation or by RegisterCreateAsync, because it reads
' SelectedDataConnection.CustomerNo without a check. DatabaseConnections,
' FavoriteDatabaseConnections and SelectedDataConnection are the state these methods share.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "MODEL INIT METHODS"

    ''' <summary>
    ''' If sign-in or the association check fails, that failing context is returned at once.
    ''' Otherwise the context returned is the one left by the file scan, or by the association check
    ''' when no sync files are found.
    ''' </summary>
    Public Async Function InitialiseDatabaseManagerViewModelAsync() As Task(Of ServerReplyContext)


        Dim _Context As New ServerReplyContext

        ' Both lists are rebuilt on each call, so calling this again does not keep entries from an
        ' earlier run.
        Me.DatabaseConnections = New List(Of DataConnection)
        Me.FavoriteDatabaseConnections = New List(Of DataConnection)

        _Context = Await Me.SignInAsync()

        If _Context.Success = False Then
            Return _Context
        End If


        ' The sign-in reply is passed in, and the reply that comes back replaces it.
        _Context = Await VerifyCustomerAssociationAsync(_Context)

        If _Context.Success = False Then
            Return _Context
        End If

        ' The SQLite native provider is set up before the local database path is used or any
        ' database is opened.
        SQLitePCL.Batteries_V2.Init()

        ' The second argument is True only when the data manager instance is V1_API.
        LocalDatabase.LocalDatabasePath = Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = Core.DataEnums.DataMgrInstanceEnum.V1_API)

        Try
            Dim _DirectoryInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(LocalDatabase.LocalDatabasePath)

            If _DirectoryInfo.Exists Then
                Dim _FileInfoArr As System.IO.FileInfo() = _DirectoryInfo.GetFiles("TortenixLocal*.sync", IO.SearchOption.TopDirectoryOnly)
                For Each _FileInfo In _FileInfoArr
                    ' Each matching file resets the context, so when files exist the method ends
                    ' with a fresh context.
                    _Context = New ServerReplyContext

                    ' The prefix "TortenixLocal_" (LocalDatabase's file name) is 14 characters
                    ' long, so the next six are read as the customer number. For example,
                    ' TortenixLocal_120001.sync gives 120001. A shorter or non-numeric name
                    ' throws, and the scan stops for all remaining files.
                    Dim _Customer As Integer = CInt(_FileInfo.Name.Substring(14, 6))

                    ' Favourites come only from connections already in DatabaseConnections when
                    ' the scan runs. Files with no match are skipped. Two files whose six
                    ' characters give the same number add the same connection twice.
                    Dim _DataConnection As DataConnection = Me.DatabaseConnections.Where(Function(m) m.CustomerNo = _Customer).FirstOrDefault
                    If _DataConnection IsNot Nothing Then
                        Me.FavoriteDatabaseConnections.Add(_DataConnection)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are shown to the user but not returned, so initialisation still goes on to
            ' choose a selection.
            BaseViewModel.DisplayMessage("Reading List Of Local Databases - Error - ", ex.Message)
            BaseViewModel.DisplayErrorMessage("Reading List Of Local Databases", ex, True)
        End Try

        ' An existing selection is kept. With an empty list it stays Nothing.
        If SelectedDataConnection Is Nothing AndAlso DatabaseConnections.Count > 0 Then
            SelectedDataConnection = DatabaseConnections(0)
        End If

        Return _Context

    End Function


    ''' <summary>
    ''' Shows download progress while the local database opens, then reads the last sync time and
    ''' loads the customer. It refuses any customer that is in maintenance, and finally loads the
    ''' user and customer details.
    ''' </summary>
    Public Async Function ValidateDataConnectionAsync() As Task(Of ServerReplyContext)

        Dim _Context As New ServerReplyContext

        XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False

        ' The callback copies each bytes-processed count to the console's progress value.
        Dim _SyncDownloadProgressUI As Action(Of Integer) = New Action(Of Integer)(Sub(BytesProcessed) XperiosViewModel.ConsoleViewModel.SyncDownloadProgress = BytesProcessed)

        XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = True
        Dim _OpenLocalDBContext As ServerObjectReplyContext(Of Boolean) = Await LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, _SyncDownloadProgressUI)
        XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = False

        If _OpenLocalDBContext.Success = False Then
            _Context.SetError(_OpenLocalDBContext.ErrorContext, "")
            Return _Context
        End If

        ' The last sync time is read only when ReplyObject is True. Otherwise LastSyncDateTime
        ' keeps its previous value.
        If _OpenLocalDBContext.ReplyObject = True Then

            Dim _LastSyncDTContext As ServerObjectReplyContext(Of DateTime) = LocalDatabase.GetLastSyncDateTime()
            If _LastSyncDTContext.Success = False Then
                Return _LastSyncDTContext.ToServerReplyContext
            End If

            Me.LastSyncDateTime = _LastSyncDTContext.ReplyObject
        End If

        Me.FirstSyncOfThisSession = True

        ' Using disposes the proxy on every return path, including the early error returns.
        Using _CustomerProxy As ICustomerProxy = New CustomerProxy(True, False)

            Dim _CustomerListReplyContext As ServerModelListReplyContext(Of CustomerModel) = Await _CustomerProxy.GetCustomerByCustomerNoAsync(Me.SelectedDataConnection.CustomerNo)

            If _CustomerListReplyContext.Success = False Then
                Return _CustomerListReplyContext.ToServerReplyContext
            End If

            ' An empty list is turned into an error, so CurrentCustomerModel is never set from a
            ' missing record.
            If _CustomerListReplyContext.ModelList.Count = 0 Then
                _CustomerListReplyContext.SetError("Get Customer Record", "Customer record Not found", "")
                Return _CustomerListReplyContext.ToServerReplyContext
            End If

            ' When several records come back, only the first is used.
            XperiosViewModel.CurrentCustomerModel = _CustomerListReplyContext.ModelList(0)

            ' Status is a bit set. Any customer with the MaintenanceMode bit set is refused as under
            ' maintenance.
            If (XperiosViewModel.CurrentCustomerModel.Status And CustomerModel.StatusEnum.MaintenanceMode) <> 0 Then
                _Context.SetError("System Message", "Please Note we are currently carrying out some maintenance On this database And it Is currently offline.  We will update you sortly once this process has been completed. ", "")
                Return _Context
            End If

            _Context = Await GetCurrentUserAndCustomerDetailsAsync(_Context, _CustomerListReplyContext)

        End Using

        Return _Context

    End Function

#End Region


#Region "REGISTER METHODS"

    ''' <summary>
    ''' Registers the language, then saves a customer association keyed by a new random GUID. On
    ''' success it adds connection 120001 and switches to database selection. On failure it only
    ''' shows the error.
    ''' </summary>
    Protected Async Function RegisterCreateAsync() As Task
        Await Me.RegisterLanguageAsync(Me.LanguageName)

        Dim _CustomerAssociationModel As CustomerAssociationModel
        Dim _ServerReplyContenxt As ServerReplyContext

        Dim _CustomerAssociationProxy As New CustomerAssociationProxy

        _CustomerAssociationModel = New CustomerAssociationModel With {
            .CustomerAssociation = System.Guid.NewGuid(),
            .CustomerID = System.Guid.Parse("CF180CCA-4CAD-4B12-A670-EE04786A9C0F"), ' This GUID could change so the appropirate value is to be entered here.
            .ZendevioID = System.Guid.Parse("75ee0f88-4E1b-44Fe-9627-6Ff8cd430789")
        }

        _ServerReplyContenxt = Await _CustomerAssociationProxy.UpdateCustomerAssociationModelAsync(_CustomerAssociationModel)

        If _ServerReplyContenxt.Success = False Then
            BaseViewModel.DisplayErrorMessage("Create Database", _ServerReplyContenxt.ErrorContext, True, Nothing)
        Else

            ' For example, the business name Cafe gives the name "Cafe (120001)".
            SelectedDataConnection = New DataConnection With {
                    .CustomerNo = 120001,
                    .ConnectionName = Me.Register_ConfigurationViewModel.BusinessName & " (120001)"
                }

            DatabaseConnections.Add(SelectedDataConnection)

            Me.DisplayMode = DisplayModeEnum.SelectDatabase

        End If


    End Function

#End Region


End Class
