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

    Protected MustOverride Function UpdateConfigurationAndUserAsync(ServerReplyContext As ServerReplyContext, ZendevioID As Guid) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' The derived class decides which proxy is returned for each value of UseMasterDatabase.
    ''' </summary>
    Protected MustOverride Function GetCustomerProxy(UseMasterDatabase As Boolean) As ICustomerProxy

    ''' <summary>
    ''' Offline login: reopens the local database for SelectedDataConnection and finds the user ID
    ''' stored for the PIN. It then builds CurrentCustomer from the customer lookup before loading
    ''' configuration and user.
    ''' </summary>
    Public Async Function ValidateLocalDataConnectionAsync(ByVal PIN As Int32) As Task(Of ServerReplyContext)
        ' Any open database and its background work are closed first, and this waits until no sync
        ' is in progress.
        Dim PreviousCustomer = XperiosViewModel.CurrentCustomer
        Await CloseDatabaseAsync()

        Dim ReplyContext As New ServerReplyContext
        Dim Path = Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.XamarinUser)

        'Open the local DB with an alternative provider to avoid injecting an updatable provider into the DAl object used for syncing
        Dim ServerSyncDB As ServerObjectReplyContext(Of Boolean) = Await LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, Nothing)

        If Not ServerSyncDB.Success Then
            Return ServerSyncDB
        End If

        'Get the UserID referenced by the PIN in order to try a login
        Dim ServerZendevioID As ServerObjectReplyContext(Of Guid) = LocalDatabase.GetZendevioID(PIN)
        If ServerZendevioID.ReplyObject = Nothing Then
            ServerSyncDB.SetError("Validate PIN", "PIN does Not match or not found", "")
            Return ServerSyncDB
        End If

        Dim ZendevioID = CType(ServerZendevioID.ReplyObject, Guid)

        Using CustomerProxy As ICustomerProxy = GetCustomerProxy(False)
            ' The lookup is filtered by a text criterion built from the connection's customer
            ' number.
            Dim CustLookup As ServerLKModelListReplyContext(Of LKCustomerModel) = Await CustomerProxy.CustomerLookupAsync("CustomerNo=" & SelectedDataConnection.CustomerNo.ToString)
            If Not CustLookup.Success Then
                Return CustLookup.ToServerReplyContext()
            End If

            ' An empty lookup result is an error, so Item(0) below always exists.
            If CustLookup.ModelList.Count = 0 Then
                ServerSyncDB.SetError("Validate Local Connection", "A Customer record for this Connection ID was not found", "")
                Return ServerSyncDB
            End If

            'Save the current cus data to be used on the login screen
            'We update the contact name here as this will be the one displayed to provide a level of confidentiality
            Dim SrcCustomer = CustLookup.ModelList.Item(0)
            Dim model As ContactModel = New ContactModel With {.ContactID = SrcCustomer.ID, .ContactName = SelectedDataConnection.ConnectionName}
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
            ' Unlike the online path, the text message allowance is set to zero here rather than
            ' copied.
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
            ' CurrentCustomer is swapped for the rebuilt record only after every field has been
            ' filled in.
            XperiosViewModel.CurrentCustomer = DestCustomer
        End Using

        'Deal with the current config folder before moving onto users
        ServerSyncDB = CType(Await UpdateConfigurationAndUserAsync(ServerSyncDB, ZendevioID), ServerObjectReplyContext(Of Boolean))

        Return ServerSyncDB

    End Function
    #End Region

#Region "Database"

#End Region

End Class
