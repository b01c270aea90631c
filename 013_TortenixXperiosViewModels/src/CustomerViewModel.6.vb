' Pushes a customer's edited values to the server through the customer proxy and keeps a customer
' lookup list in step with the saved or deleted record, then validates payment provider settings
' before a save. Both UpdateLKDataAsync overloads copy the view model's properties into a fresh
' CustomerModel when the item was added or modified, and call the proxy's delete when it was
' deleted. Only the overload that takes a collection refreshes the lookup list, by re-reading the
' saved lookup item from the server. OKToSaveAsync runs its own payment checks first and hands
' over to the base class only if they all pass.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class CustomerViewModel
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Save path with lookup sync: which branch runs depends only on ItemModel's added, modified or
    ''' deleted flags, so an unchanged item causes no server call and no list change.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(CustomerProxy As CustomerProxy, LKCustomerViewModelCollection As LKCustomerViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            Dim SaveModel As CustomerModel
            ' Every property goes into a new model rather than sending ItemModel itself; a
            ' property added to CustomerModel must be added here and in the other overload, or it
            ' will be sent unset.
            SaveModel = New CustomerModel With {.CustomerID = CustomerID, .CustomerNo = CustomerNo, .CustomerKey = CustomerKey,
                        .DatabaseMinorVersion = DatabaseMinorVersion, .SQLServer = SQLServer, .DatabasePool = DatabasePool,
                        .DatabasePassword = DatabasePassword, .CustomerPrefix = CustomerPrefix, .CustomerSuffix = CustomerSuffix,
                        .AvailableTextMsgs = AvailableTextMsgs, .CustomerNoTxt = CustomerNoTxt, .MailDomain = MailDomain,
                        .Status = Status, .PaymentProvider = PaymentProvider, .PaymentProviderAPIUrl = PaymentProviderAPIUrl,
                        .PaymentProviderPortalUrl = PaymentProviderPortalUrl, .PaymentProviderClientKey = PaymentProviderClientKey,
                        .PaymentProviderServiceKey = PaymentProviderServiceKey, .PaymentProviderPassword = PaymentProviderPassword,
                        .PaymentProviderRef = PaymentProviderRef, .APIKey0 = APIKey0, .APIKey1 = APIKey1,
                        .APIKey2 = APIKey2}
            SaveModel.Federated = Federated
            SaveModel.CustomerType = CustomerType
            SaveModel.CurrentUserLicences = CurrentUserLicences
            SaveModel.CurrentSupportLicences = CurrentSupportLicences
            SaveModel.PaymentFundCode = PaymentFundCode
            SaveModel.PaymentBudgetCode = PaymentBudgetCode
            SaveModel.PaymentVATCode = PaymentVATCode
            SaveModel.PaymentProviderAPIClientKey = PaymentProviderAPIClientKey
            SaveModel.PaymentProviderAPIPassword = PaymentProviderAPIPassword
            SaveModel.Archive = Archive
            ' The lookup refresh below runs only after this save completes, so the lookup item
            ' read back reflects the stored values.
            Await CustomerProxy.UpdateCustomerToSyncAsync(True, SaveModel)
            If LKCustomerViewModelCollection IsNot Nothing Then
                ' The lookup item is fetched again by CustomerID; on a failed reply or a null
                ' model the list is left untouched, though the save has already happened.
                Dim SR As ServerLKModelReplyContext(Of LKCustomerModel) = Await CustomerProxy.CustomerLookupItemAsync(CustomerID)
                If SR.Success AndAlso SR.Model IsNot Nothing Then
                    With SR.Model
                        ' A new customer is appended to the list and made current; a modified one
                        ' only has the model of its matching entry swapped, and if no entry has
                        ' that CustomerID nothing changes.
                        If ItemModel.WasAdded Then
                            If LKCustomerViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVM As New LKCustomerViewModel With {.LKCustomerModel = SR.Model}
                                LKCustomerViewModelCollection.VMLK.Add(LKVM)
                                Await LKCustomerViewModelCollection.SetCurrentLKViewModelAsync(LKVM)
                            End If
                        Else
                            If LKCustomerViewModelCollection IsNot Nothing AndAlso LKCustomerViewModelCollection.VMLK IsNot Nothing Then
                                ' Matching is by CustomerID alone, so with duplicate IDs only the
                                ' first entry is updated.
                                Dim LKVM As LKCustomerViewModel = LKCustomerViewModelCollection.VMLK.Where(Function(x) x.LKCustomerModel.CustomerID = CustomerID).FirstOrDefault
                                If LKVM IsNot Nothing Then
                                    LKVM.LKCustomerModel = SR.Model
                                End If
                            End If
                        End If
                    End With
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' On delete the list entry is removed before the server delete is awaited, so the list
            ' already lacks the customer while that call runs.
            Dim LKCustomerViewModel As LKCustomerViewModel = Nothing
            If LKCustomerViewModelCollection IsNot Nothing Then
                LKCustomerViewModel = LKCustomerViewModelCollection.VMLK.Where(Function(x) x.LKCustomerModel.CustomerID = CustomerID).FirstOrDefault
                With If(LKCustomerViewModel Is Nothing, Nothing, LKCustomerViewModel.LKCustomerModel)
                    LKCustomerViewModelCollection.VMLK.Remove(LKCustomerViewModel)
                    ' The count is taken from VMFilteredLK, not VMLK: when the filtered view is
                    ' now empty the current item is cleared, otherwise SetSelectedAsync is called
                    ' with -1.
                    If LKCustomerViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKCustomerViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKCustomerViewModelCollection.SetSelectedAsync(-1)
                    End If
                End With
            End If
            ' This runs whether or not a list entry was found.
            Await CustomerProxy.DeleteCustomerToSyncAsync(True, CustomerID)
        End If
    End Function
    ''' <summary>
    ''' Same save and delete as the overload above, without reading back or changing any lookup
    ''' list; use it where no lookup collection is shown.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(CustomerProxy As CustomerProxy) As Task
        'Only save if form has been edited...
        If ItemModel.WasAddedOrModified Then
            Dim SaveModel As CustomerModel
            ' This property copy must stay identical to the one in the collection overload.
            SaveModel = New CustomerModel With {.CustomerID = CustomerID, .CustomerNo = CustomerNo, .CustomerKey = CustomerKey,
                        .DatabaseMinorVersion = DatabaseMinorVersion, .SQLServer = SQLServer, .DatabasePool = DatabasePool,
                        .DatabasePassword = DatabasePassword, .CustomerPrefix = CustomerPrefix, .CustomerSuffix = CustomerSuffix,
                        .AvailableTextMsgs = AvailableTextMsgs, .CustomerNoTxt = CustomerNoTxt, .MailDomain = MailDomain,
                        .Status = Status, .PaymentProvider = PaymentProvider, .PaymentProviderAPIUrl = PaymentProviderAPIUrl,
                        .PaymentProviderPortalUrl = PaymentProviderPortalUrl, .PaymentProviderClientKey = PaymentProviderClientKey,
                        .PaymentProviderServiceKey = PaymentProviderServiceKey, .PaymentProviderPassword = PaymentProviderPassword,
                        .PaymentProviderRef = PaymentProviderRef, .APIKey0 = APIKey0, .APIKey1 = APIKey1,
                        .APIKey2 = APIKey2}
            SaveModel.Federated = Federated
            SaveModel.CustomerType = CustomerType
            SaveModel.CurrentUserLicences = CurrentUserLicences
            SaveModel.CurrentSupportLicences = CurrentSupportLicences
            SaveModel.PaymentFundCode = PaymentFundCode
            SaveModel.PaymentBudgetCode = PaymentBudgetCode
            SaveModel.PaymentVATCode = PaymentVATCode
            SaveModel.PaymentProviderAPIClientKey = PaymentProviderAPIClientKey
            SaveModel.PaymentProviderAPIPassword = PaymentProviderAPIPassword
            SaveModel.Archive = Archive
            Await CustomerProxy.UpdateCustomerToSyncAsync(True, SaveModel)
        ElseIf ItemModel.WasDeleted Then
            Await CustomerProxy.DeleteCustomerToSyncAsync(True, CustomerID)
        End If
    End Function


    ''' <summary>
    ''' No lookups are fetched for this view model; the method just marks them loaded and reports
    ''' success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'don't remove this at the end.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Builds a reply that stays successful unless a check below sets an error; the base class
    ''' checks run only when these pass.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim SR As New ServerReplyContext

        ' The check reads CustomerNo from the application's current customer model, not from this
        ' view model, and returns at once, so for that customer any provider other than 1 fails
        ' without reaching the base checks. Example: current CustomerNo 100201 with
        ' PaymentProvider 3 gives an error reply here.
        If XperiosViewModel.CurrentCustomerModel.CustomerNo = 100201 Then
            If Not PaymentProvider = 1 Then        '-----Override to Customer No 100201
                SR.SetError("PaymentProviderError", "Demo Databases 100201 Can only be set to ZendevioPay", "")
                Return SR
            End If
        End If

        'Check Payment Provider has been allocated the correct details

        Select Case PaymentProvider
            Case 3        'SagePay
                ' Each provider case passes its own requirements list from CustomerModel to
                ' CheckValueProviderDetails and sets the same localized error when that check
                ' fails.
                If Not CheckValueProviderDetails(CustomerModel.SagePayRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                                    XperiosLanguage.GetLanguageString("PaymentProviderErrorDetail", "Payment Provider details must be filled in"),
                                    "")
                End If

            Case 6        'Civica
                If Not CheckValueProviderDetails(CustomerModel.CivicaIconRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                                    XperiosLanguage.GetLanguageString("PaymentProviderErrorDetail", "Payment Provider details must be filled in"),
                                    "")
                End If

            Case 8        'Civica Paylink
                If Not CheckValueProviderDetails(CustomerModel.CivicaPaylinkRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                                    XperiosLanguage.GetLanguageString("PaymentProviderErrorDetail", "Payment Provider details must be filled in"),
                                    "")
                End If


            Case 2        'WorldPay
                If Not CheckValueProviderDetails(CustomerModel.WorldPayRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                                    XperiosLanguage.GetLanguageString("PaymentProviderErrorDetail", "Payment Provider details must be filled in"),
                                    "")
                End If

            Case 5        'WorldPayGateway
                If Not CheckValueProviderDetails(CustomerModel.WorldPayGatewayRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                                    XperiosLanguage.GetLanguageString("PaymentProviderErrorDetail", "Payment Provider details must be filled in"),
                                    "")
                End If

            Case 10        'Stripe
                ' Stripe uses its own detail message key, and then also checks the key prefixes
                ' below, so both checks can set an error on the same reply.
                If Not CheckValueProviderDetails(CustomerModel.StripeCardRequirments) Then
                    SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                           XperiosLanguage.GetLanguageString("PaymentProviderErrorDetailStripe", "Payment Provider details must be filled in"),
                           "")
                End If


                ' The mode is chosen from bit value 4 of the current customer's Status. Example:
                ' Status 5 (binary 101) And 4 gives 4, so test prefixes are required; Status 3
                ' gives 0, so live prefixes are required.
                If (XperiosViewModel.CurrentCustomerModel.Status And 4) <> 0 Then
                    'Version 5
                    If Left(PaymentProviderServiceKey, 8) <> "pk_test_" OrElse Left(PaymentProviderClientKey, 8) <> "sk_test_" Then
                        SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                               XperiosLanguage.GetLanguageString("PaymentProviderErrorDetailStripe", "Payment Provider details must be filled in and contain correct values"),
                               "")
                    End If
                Else
                    'Version 4
                    If Left(PaymentProviderServiceKey, 8) <> "pk_live_" OrElse Left(PaymentProviderClientKey, 8) <> "sk_live_" Then
                        SR.SetError(XperiosLanguage.GetLanguageString("PaymentProviderError", "Error setting Payment Provider"),
                            XperiosLanguage.GetLanguageString("PaymentProviderErrorDetailStripe", "Payment Provider details must be filled in and contain correct values"),
                            "")
                    End If
                End If

            ' These provider values need no detail check and pass straight on; any value not
            ' listed in a Case also passes unchecked, since there is no Case Else.
            Case 1, 11, 12, 13, 14

        End Select

        If SR.Success Then
            ' The base result replaces this reply entirely, so what is returned is whatever the
            ' base checks report.
            SR = Await MyBase.OKToSaveAsync()
        End If

        Return SR


    End Function

End Class
