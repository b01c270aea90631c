' Fills the line's seven pick-lists (VAT codes, bursaries, remissions, discount codes, ledger
' codes, users and service types) from the server, once per instance. Each list is fetched in turn
' through its own proxy with an empty search text. Each reply's models are wrapped in matching
' lookup view models and stored on the instance. After each list is stored, change notifications
' are raised so bound controls re-read the list and the display names that resolve through it.
Imports System
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Core.Helpers
Imports Tortenix.Core.Utils
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Core.ViewModels
Imports Zendevio.Utils

Partial Public Class DLInvoiceLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Helpers "

  ''' <summary>
  ''' Always returns True, whether the lookups were already loaded, were fetched now, or came back
  ''' unsuccessful. An exception from a proxy call is not caught here and faults the returned task
  ''' instead.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    ' Only the first call does any work; later calls skip straight to the final Return.
    If Not Me.LookupsLoaded Then

      ' The flag is set before the first await. A second call made while this one is still
      ' awaiting returns True at once, even though some lists may not be filled yet. If a proxy
      ' call throws, the flag stays True and the lookups are not retried.
      Me.LookupsLoaded = True

      Dim proxy_VATCode = New VATCodeProxy()
      ' ConfigureAwait(False) lets the rest of the method, including the property change
      ' notifications, continue without returning to the caller's captured context. The same
      ' pattern is used for each of the seven fetches below, which run one after another.
      Dim list_ServerReply1 As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await proxy_VATCode.VATCodeLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_VATCodes = New List(Of LKVATCodeViewModel)()

      ' A failed reply leaves ModelList unread, and the Else branch stores an empty list. The
      ' property is therefore never left unset after this block.
      If list_ServerReply1.Success Then

        ' Wraps each server model unchanged, in reply order; no filtering or sorting happens here.
        For Each serverLKModel As LKVATCodeModel In list_ServerReply1.ModelList
          Dim lookupItem = New LKVATCodeViewModel()
          lookupItem.LKVATCodeModel = serverLKModel
          lookup_VATCodes.Add(lookupItem)
        Next

        Me.VATCodeLK = lookup_VATCodes
      Else
        Me.VATCodeLK = New List(Of LKVATCodeViewModel)()
      End If

      ' The list-source notification is raised after the property is assigned, so bindings read
      ' the new list rather than the old one.
      Me.RaisePropertyChanged("AvailableVATCodeLK")
      Me.RaisePropertyChanged("VATCode_DisplayName")
      Me.RaisePropertyChanged("VATCode_DisplayName")

      Dim proxy_Bursary = New BursaryProxy()
      Dim list_ServerReply2 As ServerLKModelListReplyContext(Of LKBursaryModel) = Await proxy_Bursary.BursaryLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_Bursaries = New List(Of LKBursaryViewModel)()

      If list_ServerReply2.Success Then

        For Each serverLKModel As LKBursaryModel In list_ServerReply2.ModelList
          Dim lookupItem = New LKBursaryViewModel()
          lookupItem.LKBursaryModel = serverLKModel
          lookup_Bursaries.Add(lookupItem)
        Next

        Me.BursaryLK = lookup_Bursaries
      Else
        Me.BursaryLK = New List(Of LKBursaryViewModel)()
      End If

      ' One bursary list serves several display-name properties (the base, Bursary1 and Bursary2),
      ' so each is notified separately.
      Me.RaisePropertyChanged("AvailableBursaryLK")
      Me.RaisePropertyChanged("Bursary_DisplayName")
      Me.RaisePropertyChanged("Bursary1_DisplayName")
      Me.RaisePropertyChanged("Bursary2_DisplayName")

      Dim proxy_Remission = New RemissionProxy()
      Dim list_ServerReply3 As ServerLKModelListReplyContext(Of LKRemissionModel) = Await proxy_Remission.RemissionLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_Remissions = New List(Of LKRemissionViewModel)()

      If list_ServerReply3.Success Then

        For Each serverLKModel As LKRemissionModel In list_ServerReply3.ModelList
          Dim lookupItem = New LKRemissionViewModel()
          lookupItem.LKRemissionModel = serverLKModel
          lookup_Remissions.Add(lookupItem)
        Next

        Me.RemissionLK = lookup_Remissions
      Else
        Me.RemissionLK = New List(Of LKRemissionViewModel)()
      End If

      Me.RaisePropertyChanged("AvailableRemissionLK")
      Me.RaisePropertyChanged("Remission_DisplayName")
      Me.RaisePropertyChanged("Remission_DisplayName")

      Dim proxy_DiscountCode = New DiscountCodeProxy()
      Dim list_ServerReply4 As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await proxy_DiscountCode.DiscountCodeLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_DiscountCodes = New List(Of LKDiscountCodeViewModel)()

      If list_ServerReply4.Success Then

        For Each serverLKModel As LKDiscountCodeModel In list_ServerReply4.ModelList
          Dim lookupItem = New LKDiscountCodeViewModel()
          lookupItem.LKDiscountCodeModel = serverLKModel
          lookup_DiscountCodes.Add(lookupItem)
        Next

        Me.DiscountCodeLK = lookup_DiscountCodes
      Else
        Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)()
      End If

      ' The names notified here are DiscountCode_DisplayName and DiscountCodeID_DisplayName, both
      ' resolved through the discount-code list just stored.
      Me.RaisePropertyChanged("AvailableDiscountCodeLK")
      Me.RaisePropertyChanged("DiscountCode_DisplayName")
      Me.RaisePropertyChanged("DiscountCodeID_DisplayName")

      Dim proxy_LedgerCode = New LedgerCodeProxy()
      Dim list_ServerReply5 As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await proxy_LedgerCode.LedgerCodeLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_LedgerCodes = New List(Of LKLedgerCodeViewModel)()

      If list_ServerReply5.Success Then

        For Each serverLKModel As LKLedgerCodeModel In list_ServerReply5.ModelList
          Dim lookupItem = New LKLedgerCodeViewModel()
          lookupItem.LKLedgerCodeModel = serverLKModel
          lookup_LedgerCodes.Add(lookupItem)
        Next

        Me.LedgerCodeLK = lookup_LedgerCodes
      Else
        Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)()
      End If

      Me.RaisePropertyChanged("AvailableLedgerCodeLK")
      Me.RaisePropertyChanged("LedgerCode_DisplayName")
      Me.RaisePropertyChanged("LedgerCode_DisplayName")

      Dim proxy_User = New UserProxy()
      Dim list_ServerReply6 As ServerLKModelListReplyContext(Of LKUserModel) = Await proxy_User.UserLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_Users = New List(Of LKUserViewModel)()

      If list_ServerReply6.Success Then

        For Each serverLKModel As LKUserModel In list_ServerReply6.ModelList
          Dim lookupItem = New LKUserViewModel()
          lookupItem.LKUserModel = serverLKModel
          lookup_Users.Add(lookupItem)
        Next

        Me.UserLK = lookup_Users
      Else
        Me.UserLK = New List(Of LKUserViewModel)()
      End If

      ' The user list backs the generic user display name as well as the creator and authoriser
      ' display names, so all three are refreshed.
      Me.RaisePropertyChanged("AvailableUserLK")
      Me.RaisePropertyChanged("User_DisplayName")
      Me.RaisePropertyChanged("CreatedBy_DisplayName")
      Me.RaisePropertyChanged("AuthorisedBy_DisplayName")

      Dim proxy_ServiceType = New ServiceTypeProxy()
      Dim list_ServerReply7 As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await proxy_ServiceType.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
      Dim lookup_ServiceTypes = New List(Of LKServiceTypeViewModel)()

      If list_ServerReply7.Success Then

        For Each serverLKModel As LKServiceTypeModel In list_ServerReply7.ModelList
          Dim lookupItem = New LKServiceTypeViewModel()
          lookupItem.LKServiceTypeModel = serverLKModel
          lookup_ServiceTypes.Add(lookupItem)
        Next

        Me.ServiceTypeLK = lookup_ServiceTypes
      Else
        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)()
      End If

      ' The service-type list is the last one loaded. Its notifications finish the refresh before
      ' the flag-guarded block ends.
      Me.RaisePropertyChanged("AvailableServiceTypeLK")
      Me.RaisePropertyChanged("ServiceType_DisplayName")
      Me.RaisePropertyChanged("ServiceType_DisplayName")

    End If

    ' Reached by every path, including the repeat calls skipped by the LookupsLoaded check.
    Return True

  End Function

#End Region


End Class
