' Checks a PIN against the local database for the selected data connection and, on a match, loads
' the session's customer, configuration and user into EnsembleViewModel.
' ValidateLocalDataConnection works in a fixed order: it closes any open database, opens the local
' one, maps the PIN to an ID, then looks up the customer, the configuration and the user through
' proxies, and finally calls SetUserRights. Each step returns its failing reply at once. A failure
' therefore leaves in place whatever earlier steps already assigned to EnsembleViewModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy

Partial Public Class DatabaseManagerViewModel
  Inherits BaseViewModel
  Implements IHelpPopup

#Region "Public Functions"
  Public Async Function ValidateLocalDataConnection(PIN As Integer) As Task(Of ServerReplyContext)
    ' Any database already open is closed before the local one for this connection is opened.
    CloseDatabase()

    Dim c As New ServerReplyContext
    Dim dp = Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble")
    ' Opens the local database for the connection's customer number, inside the application data
    ' folder found on the line above.
    c = LocalDatabase.OpenLocalDatabase(SelectedDataConnection.CustomerNo, False, dp)
    If c.Success = False Then Return c

    Dim cg As ServerObjectReplyContext(Of Guid) = LocalDatabase.GetZendevioID(PIN)
    ' When no stored ID matches the PIN, the Guid reply stays at its default value, and only that
    ' case is reported as a PIN error.
    If cg.ReplyObject = Nothing Then
      c.SetError("Validate PIN", "PIN does Not match or not found", "")
      Return c
    End If
    Dim ZendevioUserSCCID As Guid = cg.ReplyObject
    Using p As New CustomerProxy
      Dim cm As ServerLKModelListReplyContext(Of LKCustomerModel) = Await p.CustomerLookupAsync("CustomerNo=" & SelectedDataConnection.CustomerNo.ToString, False)
      If cm.Success = False Then Return cm.ToServerReplyContext
      If cm.ModelList.Count = 0 Then
        c.SetError("Validate Local Connection", "A Customer record for this Connection ID was not found", "")
        Return c
      End If
      ' Only the first matching customer is used. Its contact name starts as the connection name.
      Dim cus As LKCustomerModel = cm.ModelList.Item(0)
      Dim contact As New ContactModel With {.ContactID = cus.ID, .ContactName = SelectedDataConnection.ConnectionName}
      Dim Customer As New CustomerModel With {
        .CustomerID = cus.ID,
        .CustomerNo = cus.CustomerNo,
        .ContactModel = contact,
        .CustomerKey = cus.CustomerKey,
        .CustomerNoTxt = cus.CustomerNoTxt,
        .CustomerPrefix = cus.CustomerPrefix,
        .DatabaseMinorVersion = cus.DatabaseMinorVersion
      }
      EnsembleViewModel.CurrentCustomer = Customer
    End Using

    Using p As New ConfigurationProxy
      Dim cm As ServerLKModelListReplyContext(Of LKConfigurationModel) = Await p.ConfigurationLookupAsync("", False)
      If cm.Success = False Then Return cm.ToServerReplyContext
      If cm.ModelList.Count = 0 Then
        c.SetError("Validate Local Connection", "A Configuration record for this Connection ID was not found", "")
        Return c
      End If
      ' As with the customer, only the first configuration record returned is copied into the
      ' session.
      Dim cu As LKConfigurationModel = cm.ModelList.Item(0)
      Dim Configuration As New ConfigurationModel With {
        .Configuration = cu.ID,
        .DatabaseMajor = cu.DatabaseMajor,
        .DatabaseMinor = cu.DatabaseMinor,
        .BusinessName = cu.BusinessName,
        .AddressLine1 = cu.AddressLine1,
        .AddressLine2 = cu.AddressLine2,
        .Town = cu.Town,
        .County = cu.County,
        .CountryCode = cu.CountryCode,
        .PostCode = cu.PostCode,
        .TelNo = cu.TelNo,
        .EmailAddress = cu.EmailAddress,
        .CompanyNo = cu.CompanyNo,
        .VATNumber = cu.VATNumber,
        .LogoutPeriod = cu.LogoutPeriod
      }
      EnsembleViewModel.CurrentConfiguration = Configuration
    End Using

    Dim cm2 As ServerModelListReplyContext(Of LKUserModel)

    ' This replaces the contact name taken from the connection with the configured business name.
    ' It relies on CurrentConfiguration having been set in the block above.
    EnsembleViewModel.CurrentCustomer.ContactModel.ContactName = EnsembleViewModel.CurrentConfiguration.BusinessName
    Using p As New UserProxy
      cm2 = Await p.UserLookupByZendevioContactIDAsync(ZendevioUserSCCID, False)
      If cm2.Success = False Then Return cm2.ToServerReplyContext
      If cm2.ModelList.Count = 0 Then
        ' When no user has this ID, support mode builds a fixed placeholder user with one user
        ' right and marks the menu user as an administrator. Outside support mode, access is
        ' refused.
        If Bootstrapper.inSupportMode = True Then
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
              .Email = "developers@vendor.example"
            },
            .UserRightModels = New List(Of Models.UserRightModel)
          }
          EnsembleViewModel.CurrentUser.UserRightModels.Add(New UserRightModel With {.UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff")})
          MenuManager.UserIsAnAdministrator = True

        Else
          c.SetError("Get User", "Sorry but you are Not Registered to use this database as a user.  Please contact your administrator", "")
          Return c
        End If
      Else
        ' The first matching user is mapped. Its rights are then loaded by the user's ID, and each
        ' record returned adds one UserRightModel.
        Dim usr As LKUserModel = cm2.ModelList.Item(0)
        Dim UserContact As New ContactModel With {
          .ContactID = usr.ID,
          .WorkEmail = usr.WorkEmail,
          .Title = usr.Title,
          .FirstName = usr.FirstName,
          .LastName = usr.LastName,
          .Mobile1 = usr.Mobile1,
          .ZendevioContactID = usr.ZendevioContactID
        }
        Dim User As New UserModel With {.UserID = usr.ID, .LicenceAllocated = usr.LicenceAllocated, .Archive = usr.Archive, .ContactModel = UserContact}
        Using pp As New UserRightProxy
          Dim cmu = Await pp.UserRightLookupAsync("tblUserRight.UserID='" & usr.ID.ToString & "'")
          If cmu.Success = False Then Return cmu.ToServerReplyContext
          For Each ur As LKUserRightModel In cmu.ModelList
            Dim UserRight As New UserRightModel With {.UserGroup = ur.UserGroup, .UserID = ur.UserID, .UserRight = ur.ID}
            User.UserRightModels.Add(UserRight)
          Next
        End Using
        ' CurrentUser is assigned only after every right has been added, so SetUserRights works on
        ' the complete list.
        EnsembleViewModel.CurrentUser = User
      End If
    End Using

    ' This runs for both the looked-up user and the support placeholder.
    c = Await SetUserRights()
    If c.Success = False Then Return c

    ' When every step succeeds, a new reply is returned instead of c.
    Return New ServerReplyContext

  End Function

#End Region
End Class
