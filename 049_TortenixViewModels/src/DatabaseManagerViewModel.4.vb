' Opens the local database for the selected data connection and then builds the session state from
' it: the current customer, the configuration, the proxy settings and the current user. Each step
' runs in order and returns the first failed reply, so earlier steps may already have changed
' shared state when a later one fails. The customer record is read and then written back through a
' sync model before configuration and user are loaded. If no user matches the current contact,
' support mode supplies a built-in administrator user; otherwise the method returns an error. The
' final reply comes from SetUserRights.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.Data.SqlClient
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class DatabaseManagerViewModel
  Inherits BaseViewModel

  ''' <summary>
  ''' Opens the local database of the selected connection and loads the customer, configuration and current user
  ''' </summary>
  Public Async Function ValidateDataConnection() As Task(Of ServerReplyContext)

    ' Any open database is closed before the one for the newly selected connection is opened.
    CloseDatabase()

    Dim DataFolder As String = PlatformHelper.GetApplicationDataFolder("Ensemble")
    Dim replyHelper = LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, DataFolder)

    ' A failed open returns its reply at once, so none of the session state below is touched.
    If Not replyHelper.Success Then
      Return replyHelper
    End If

    ' Set as soon as the database opens, even if a later step in this method fails.
    FirstSyncOfThisSession = True

    Using cp As New CustomerProxy
      Dim customerReply = Await cp.GetCustomerByCustomerNoAsync(SelectedDataConnection.CustomerNo, 1, True)
      If Not customerReply.Success Then
        Return customerReply.ToServerReplyContext
      End If

      'Check that we have customer records
      If customerReply.ModelList.Count = 0 Then
        customerReply.SetError("Get Customer Record", "Customer record not found", "")
        Return customerReply.ToServerReplyContext
      End If

      EnsembleViewModel.CurrentCustomer = customerReply.ModelList(0)
      ' The proxies receive APIKey0 upper-cased.
      ProxyHelper.CustomerAPIKey = EnsembleViewModel.CurrentCustomer.APIKey0.ToString.ToUpper

      ' The sync model copies the identity, payment-provider, server and API-key fields from the
      ' current customer, with Archive forced to False. A failed save stops the method before
      ' configuration is loaded.
      Dim customerUpdate As New syncCustomerModel
      customerUpdate.CustomerNo = EnsembleViewModel.CurrentCustomer.CustomerNo
      customerUpdate.CustomerKey = EnsembleViewModel.CurrentCustomer.CustomerKey
      customerUpdate.CustomerNoTxt = EnsembleViewModel.CurrentCustomer.CustomerNoTxt
      customerUpdate.CustomerPrefix = EnsembleViewModel.CurrentCustomer.CustomerPrefix
      customerUpdate.DatabaseMinorVersion = EnsembleViewModel.CurrentCustomer.DatabaseMinorVersion
      customerUpdate.CustomerID = EnsembleViewModel.CurrentCustomer.CustomerID
      customerUpdate.Archive = False

      'Properties we need to pick up on sync of Database
      customerUpdate.AvailableTextMsgs = EnsembleViewModel.CurrentCustomer.AvailableTextMsgs

      customerUpdate.IsTestDatabase = EnsembleViewModel.CurrentCustomer.IsTestDatabase
      customerUpdate.PaymentProvider = EnsembleViewModel.CurrentCustomer.PaymentProvider
      customerUpdate.PaymentProviderAPIUrl = EnsembleViewModel.CurrentCustomer.PaymentProviderAPIUrl
      customerUpdate.PaymentProviderClientKey = EnsembleViewModel.CurrentCustomer.PaymentProviderClientKey
      customerUpdate.PaymentProviderPassword = EnsembleViewModel.CurrentCustomer.PaymentProviderPassword
      customerUpdate.PaymentProviderPortalUrl = EnsembleViewModel.CurrentCustomer.PaymentProviderPortalUrl
      customerUpdate.PaymentProviderRef = EnsembleViewModel.CurrentCustomer.PaymentProviderRef
      customerUpdate.PaymentProviderServiceKey = EnsembleViewModel.CurrentCustomer.PaymentProviderServiceKey
      customerUpdate.SQLServer = EnsembleViewModel.CurrentCustomer.SQLServer
      customerUpdate.APIKey0 = EnsembleViewModel.CurrentCustomer.APIKey0
      customerUpdate.APIKey1 = EnsembleViewModel.CurrentCustomer.APIKey1
      customerUpdate.APIKey2 = EnsembleViewModel.CurrentCustomer.APIKey2

      Dim customerSaveReply As ServerReplyContext = Await cp.UpdateCustomerToSyncAsync(True, customerUpdate, False)
      If Not customerSaveReply.Success Then
        Return customerSaveReply
      End If

      Using configProxy As New ConfigurationProxy
        Dim configReply = Await configProxy.GetConfigurationAsync(False)
        If Not configReply.Success Then
          Return configReply.ToServerReplyContext
        End If
        ' Configuration is stored only after a successful read.
        EnsembleViewModel.CurrentConfiguration = configReply.Model

        ' The connection's customer number and connection name are placed on ProxyHelper before
        ' the user lookup below.
        ProxyHelper.CustomerNo = SelectedDataConnection.CustomerNo
        ProxyHelper.DatabaseName = SelectedDataConnection.ConnectionName
        EnsembleViewModel.CurrentCustomer = customerReply.ModelList(0)
        ProxyHelper.CustomerAPIKey = EnsembleViewModel.CurrentCustomer.APIKey0.ToString.ToUpper

        ' Reset here so an administrator flag from an earlier session does not carry over; in this
        ' method only the support-mode branch sets it back to True.
        MenuManager.UserIsAnAdministrator = False

        Using up As New UserProxy
          ' The user is found through the ZendevioID of the contact collection's current list view
          ' model.
          Dim userReply = Await up.GetUserByZendevioContactIDAsync(EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID, 1, False)
          If Not userReply.Success Then
            Return userReply.ToServerReplyContext
          End If

          ' If no user matches, support mode builds a user in memory. One fixed GUID is used for
          ' the user, its contact and the group of its single user right, and the administrator
          ' menu is enabled.
          If userReply.ModelList.Count = 0 Then
            If Bootstrapper.inSupportMode Then
              EnsembleViewModel.CurrentUser = New UserModel With {
                                                  .UserID = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"),
                                                  .EmailSignature = "",
                                                  .Theme = "Black",
                                                  .Archive = False,
                                                  .LicenceAllocated = True,
                                                  .ContactModel = New ContactModel With {
                                                                    .ContactID = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff"),
                                                                    .FirstName = "Tortenix",
                                                                    .LastName = "Support",
                                                                    .Individual = True,
                                                                    .Email = "developers@support.example",
                                                                    .WorkEmail = "developers@support.example"
                                                                  },
                                                  .UserRightModels = New List(Of UserRightModel)
                                                }
              EnsembleViewModel.CurrentUser.UserRightModels.Add(New UserRightModel With {.UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff")})
              MenuManager.UserIsAnAdministrator = True
            Else
              ' replyHelper still holds the successful open-database reply, so SetError turns that
              ' reply into the failure returned here.
              replyHelper.SetError("Get User", "Sorry but you are Not Registered to use this database as a user.  Please contact your administrator", "")
              Return replyHelper
            End If

          Else
            EnsembleViewModel.CurrentUser = userReply.ModelList(0)
          End If
          ' This replaces the open-database reply, so the outcome of SetUserRights decides the
          ' method's final result.
          replyHelper = Await SetUserRights()

        End Using
      End Using
    End Using
    ' Reached only when every earlier step succeeded, and returns the reply from SetUserRights.
    Return replyHelper
  End Function

End Class
