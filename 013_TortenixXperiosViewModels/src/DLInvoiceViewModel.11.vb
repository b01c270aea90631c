' Supplies the invoice-specific behaviour of a contact-ledger view model: how it loads its invoice
' lines, how it classifies itself, and which linking and display options it allows. GetTransValue
' decides whether the invoice's value may be edited. It tries a chain of rules in order, returns
' the grand total as soon as one matches, and throws if none do. SaveToDatabase runs the
' before-update step, the proxy update and the after-update step in sequence. The loaders report
' failures through DisplayErrorMessage and then raise property-change notifications so bound views
' refresh.
Imports Tortenix.Xperios.Client.AuthMsg
Imports Tortenix.Xperios.Client.AuthMsg.Endpoints.v1.Tenant.Accounts.Invoicing.Invoices
Imports Tortenix.Xperios.Client.AuthMsg.Endpoints.v1.Tenant.Accounts.Invoicing.Invoices.DLInvoices.Queries.GetDLInvoiceForContactLedger.DTOs
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Interactions
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


#Region "Overrides"

    Public Overrides Async Function LoadEntity() As Task(Of ServerReplyContext)
        Dim myReply As ServerReplyContext
        ' Only bit 1 of the mask controls line loading. A mask of 3 gives 3 And 1 = 1, so the
        ' lines load; a mask of 2 gives 0, so they are skipped.
        If (IncludeDependantsMask And 1) = 1 Then
            Await (DLInvoiceLineViewModelCollection.LoadDependantListAsync(Me.ItemModel.DLInvoiceLineModels))
            ' Do_Nothing rebuilds the list without moving the current record.
            DLInvoiceLineViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Do_Nothing)
        End If

        ' The reply is always a new context. The line load has no reply of its own here, so
        ' callers only see success.
        myReply = Await Task.FromResult(New ServerReplyContext)
        Return myReply
    End Function

    ''' <summary>
    ''' Each rule below returns the unchanged GrandTotal as soon as it matches, so rule order
    ''' matters. Falling through every rule ends in the exception at the bottom. The sign argument
    ''' plays no part in the result.
    ''' </summary>
    Public Overrides Function GetTransValue(sign As Boolean) As Decimal
        Dim myValue As Decimal
        Dim myService As LKServiceTypeViewModel
        ' For a reversed invoice, a True from preCheck makes the result 0 instead of reaching the
        ' exception.
        If preCheck((InvoicePaymentStatus = PaymentStatusEnum.Reversed), $"This transaction has already been reversed and can not be free text changed.", True) Then Return 0
        myValue = ItemModel.GrandTotal
        If DebtorType.DebtorTypeEnum = DebtorTypeEnum.Debtor Then
            'show warnings for De-registrations that have have no credit line as of 9/4/2025
            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.EventCategory)
            ' Because Count is 1, TrueForAll here just checks that the single line uses the first
            ' event-category service. TrueForAll on an empty list would be True, but the count
            ' rules that case out.
            If DLInvoiceLineViewModelCollection.Count = 1 AndAlso myService IsNot Nothing AndAlso DLInvoiceLineViewModelCollection.ItemModelBase.TrueForAll(Function(x) x.LKServiceTypeId.Equals(myService.LKServiceTypeId)) Then
                'Check that a Debtor is attached? - only check if Fed/Competition /Captain is empty - keep this logic in line with the Ledger one! - >0 mean no debtor chosen
                If DebtorCoCoFedId <= 0 AndAlso DebtorCoCoCompId <= 0 AndAlso DebtorCoCoOrgId <= 0 Then
                    'OK
                    Return myValue
                Else
                    'Can it be deleted/refunded?
                    If ItemModelBase.ChildOneToManyModels(FinancialLinkViewModelCollection.SubPropertyName).Count = 1 Then
                        Return myValue
                    End If
                End If
            End If
        End If
        ' With two or more lines, any line in the seating category is enough to allow the edit,
        ' whatever the other lines are.
        If DLInvoiceLineViewModelCollection.Count > 1 Then
            For Each a In DLInvoiceLineViewModelCollection
                If a.LKServiceTypeModel.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.SeatingCategory Then Return myValue
            Next
        End If
        ' Debtors look for the first service with frequency "Y", and every other debtor type looks
        ' for "T". When several services match, only the first one found counts.
        myService = If(DebtorType.DebtorTypeEnum = DebtorTypeEnum.Debtor, LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.InvoiceFrequency.Equals("Y")), LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.InvoiceFrequency.Equals("T")))
        If myService IsNot Nothing Then
            ' Allows the edit when there are no lines and the matched service has an empty Guid as
            ' its id.
            If DLInvoiceLineViewModelCollection.Count = 0 AndAlso myService.LKServiceTypeId.Equals(Guid.Empty) Then
                Return myValue
            End If
            ' Same debtor-or-single-link test as the event rule above, but for an administration
            ' service with the chosen frequency.
            If myService.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.AdministrationCategory AndAlso DLInvoiceLineViewModelCollection.Count = 1 AndAlso DLInvoiceLineViewModelCollection.ItemModelBase.TrueForAll(Function(x) x.LKServiceTypeId.Equals(myService.LKServiceTypeId)) Then
                'Check that a Debtor is attached? - only check if Fed/Competition /Captain is empty - keep this logic in line with the Ledger one! - >0 mean no debtor chosen
                If DebtorCoCoFedId <= 0 AndAlso DebtorCoCoCompId <= 0 AndAlso DebtorCoCoOrgId <= 0 Then
                    'OK
                    Return myValue
                Else
                    'Can it be deleted/refunded?
                    If ItemModelBase.ChildOneToManyModels(FinancialLinkViewModelCollection.SubPropertyName).Count = 1 Then
                        Return myValue
                    End If
                End If
            End If
        End If
        ' The Count > 0 guard ensures each First call below has a line to read. Only that first
        ' line's service type is compared.
        If DebtorType.DebtorTypeEnum = DebtorTypeEnum.PaymentSchedule AndAlso DLInvoiceLineViewModelCollection.Count > 0 Then
            ' The rate is read as a percentage, so a value of 20 gives the factor 1 + 20 / 100 =
            ' 1.2 used below.
            Dim myVat_Rate As Decimal = VatRateViewModel.ItemModelBase.NameValue

            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.AdministrationCategory)
            ' The comparison is exact Decimal equality. With a fee of 120 and a rate of 20,
            ' 120 * 1.2 / 1.2 gives 120, which only a grand total of exactly 120 matches.
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = ((PaymentScheduleViewModel.ItemModelBase.AnnualAdminFee * (1 + myVat_Rate / 100)) / (1 + (myVat_Rate / 100))) Then Return myValue
            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.EventCategory)
            ' Unlike the other categories, the event total is compared with AnnualCost directly,
            ' with no VAT factor applied.
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = PaymentScheduleViewModel.ItemModelBase.AnnualCost Then Return myValue

            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.InsuranceCategory)
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = ((PaymentScheduleViewModel.ItemModelBase.AnnualInsuranceCost * (1 + myVat_Rate / 100)) / (1 + (myVat_Rate / 100))) Then Return myValue

            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.FulfilmentPaymentCategory)
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = ((PaymentScheduleViewModel.ItemModelBase.AnnualFulfilmentFee * (1 + myVat_Rate / 100)) / (1 + (myVat_Rate / 100))) Then Return myValue

            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.DebtCollectionCategory)
            ' Debt-collection lines are matched against the schedule's SalaryDeduction amount.
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = ((PaymentScheduleViewModel.ItemModelBase.SalaryDeduction * (1 + myVat_Rate / 100)) / (1 + (myVat_Rate / 100))) Then Return myValue

            myService = LKServiceTypeViewModelCollection.ItemModelBase.FirstOrDefault(Function(x) x.ServiceTypeCategory = LKServiceTypeModel.LKServiceTypeModelServiceCategoryEnum.AbamAdministrationCategory)
            If myService IsNot Nothing AndAlso myService.LKServiceTypeId = DLInvoiceLineViewModelCollection.ItemModelBase.First.LKServiceTypeId AndAlso ItemModel.GrandTotal = ((PaymentScheduleViewModel.ItemModelBase.AbamAnnualAdminFee * (1 + myVat_Rate / 100)) / (1 + (myVat_Rate / 100))) Then Return myValue

        End If
        ' An invoice with no lines can always be edited, even when no earlier rule matched.
        If DLInvoiceLineViewModelCollection.Count = 0 Then Return myValue
        ' The HelpLink carries a fixed code along with the message.
        Throw New Exception($"The value of this transaction cannot be modified. {vbCr}If you believe this is a mistake please contact Tortenix support.") With {.HelpLink = "376038"}
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Base lookups load first. The flag is set only after they finish, and
        ' LoadAllForeignCollections relies on it to skip reloading.
        Await MyBase.LoadLookups()

        LookupsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' This value, together with the class, subclass, account section and transaction reference
    ''' below, marks the entry as a club debt invoice.
    ''' </summary>
    Public Overrides Function GetValueType() As ContactLedgerTransValueTypeEnum
        Return ContactLedgerTransValueTypeEnum.DebtValue
    End Function

    Public Overrides Function GetClass() As Integer
        Return FinancialClassEnum.Debt_Class
    End Function

    Public Overrides Function GetSubClass() As Integer
        Return FinancialSubClassEnum.Club_Subclass
    End Function

    Public Overrides Function GetAccountSection() As Integer?
        Return AccountSectionEnum.Club_Section
    End Function

    Public Overrides Function GetTransRef() As Integer
        Return TransactionRefEnum.Invoice
    End Function


    Public Overrides Function CanLinkCreditTransaction() As Boolean
        ' Credit linking is allowed when no debtor payment method is set, or when the one set is
        ' anything other than FullLink.
        Return If(PaymentMethodDebtor Is Nothing, True, PaymentMethodDebtor.NameValue <> DLInvoiceLinks.FullLink)
    End Function

    Public Overrides Function CanLinkDebtTransaction() As Boolean
        ' Debt linking is blocked only once the invoice is fully paid.
        Return InvoicePaymentStatus <> PaymentStatusEnum.Full
    End Function

    Public Overrides Function ShowFrequencyField() As Boolean
        Return False
    End Function

    Public Overrides Function ShowToTransRefField() As Boolean
        Return False
    End Function


    Public Overrides Function ShowCustomValue() As Boolean
        Return False
    End Function

    Public Overrides Function ShowContInvoicingField() As Boolean
        Return True
    End Function

    Public Overrides Function CanInvoicePaymentLink() As Boolean
        ' Payment links are allowed only while nothing has been paid.
        Return InvoicePaymentStatus = PaymentStatusEnum.Not
    End Function


    ''' <summary>
    ''' Each step runs only if the one before it succeeded. The first failing reply is returned as
    ''' is, and Modified stays True in that case.
    ''' </summary>
    Public Overrides Async Function SaveToDatabase() As Task(Of ServerReplyContext)
        Dim myReply As ServerReplyContext
        Dim myDtoProxy As DLInvoiceProxy
        myReply = Await BeforeUpdateUserCodeAsync()
        If myReply.Success Then
            myDtoProxy = New DLInvoiceProxy(UseMaster, False)
            myReply = Await myDtoProxy.UpdateDLInvoiceModelAsync(ItemModel)
            If myReply.Success Then
                myReply = Await AfterUpdateUserCodeAsync()
                If myReply.Success Then
                    Modified = False
                    ' The reply from the lookup-data update is not checked, so it cannot turn a
                    ' successful save into a failure.
                    Await UpdateLKDataAsync(myDtoProxy)
                End If
            End If
        End If
        Return myReply
    End Function

    Public Overrides Function CanInvoiceLink() As Boolean
        ' Invoices with an automatic discount cannot be invoice-linked.
        Return Not AutomaticDiscount
    End Function


#End Region
#Region "Protected Properties"

    Protected Overrides Function GetSubPropertyName() As Enums
        Return DLInvoiceFields.DLInvoices
    End Function

    Public Overrides Function GetDisplayedValue() As Decimal
        ' The displayed figure excludes VAT, while GetTransValue works from the VAT-inclusive
        ' GrandTotal.
        Return ItemModel.NoVatGrandTotal
    End Function

#End Region

#Region "LookupsLoaded"
    Public Overrides Async Function LoadAllForeignCollections() As Task(Of Boolean)
        ' Lookups must be in place before the debtor-type, inter-company and budget collections
        ' are loaded.
        If Not Me.LookupsLoaded Then Await LoadLookups()
        If CoreViewModels.LoadForeignCollections(Me, False, True, New List(Of BaseViewModelCollection) From {DebtorTypeViewModelCollection, InterCoLinkDebtorTypeViewModelCollection, ContLedgerBudgetViewModelCollection}) Then Return True

        Return True
    End Function

#End Region

    Public Overrides Async Function LoadCardTransactions() As Task
        ' A failure is shown to the user but not passed back to the caller.
        Dim myReply As ServerReplyContext = Await LoadCardTransactionsAsync()
        If Not myReply.Success Then
            DisplayErrorMessage("Load Card Transactions", myReply.ErrorContext, True, Nothing)
        Else
            ' The null-conditional call skips the notification when there is no related
            ' transaction.
            CurrentRelatedTransaction?.RaisePropertyChanged("CardTransactionViewModel")
        End If
    End Function

    Public Overrides Async Function GetRefundLines() As Task(Of ServerReplyContext)
        ' Runs the same card-transaction load as LoadCardTransactions, but also returns the reply
        ' so callers can act on failure.
        Dim myReply = Await LoadCardTransactionsAsync()
        If Not myReply.Success Then
            DisplayErrorMessage("Get Refund Lines", myReply.ErrorContext, True, Nothing)
        Else
            CurrentRelatedTransaction?.RaisePropertyChanged("CardTransactionViewModel")
        End If
        Return myReply
    End Function


    Public Overrides Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' The Ensure overrides simply forward to the base class's async loaders.
        Await MyBase.EnsureDebtor_DebtorLKLoadedAsync()
    End Function

    Public Overrides Async Function EnsurePaymentSchedule_PaymentScheduleLKLoaded() As Task
        Await MyBase.EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync()
    End Function

    Public Overrides Async Function EnsureDebtorLoadedForAWIN_Creation() As Task
        Await MyBase.EnsureDebtorLoadedAsync()
    End Function

    Public Overrides Sub SetFilterForLegalEntityDebtorLK()
        ' Clearing first stops filters from an earlier debtor type from piling up with the new
        ' ones.
        DebtorLKViewModelCollection.ClearFilterList()
        DebtorLKViewModelCollection.AddAssociateFilters(DebtorTypeViewModel)
    End Sub

    Public Overrides Async Function LoadAssociatedTransactions() As Task
        Await LoadAssociatedTransactionsAsync()
    End Function

    Public Overrides Function GetAssociatedDebtorTypeViewModel() As DebtorTypeViewModel
        ' Picks Debtor when any of the three debtor models is present, and PaymentSchedule
        ' otherwise. SingleOrDefault returns Nothing when no type matches and throws if two share
        ' the enum.
        Return DebtorTypeViewModelCollection.ItemModelBase.SingleOrDefault(Function(x) x.DebtorTypeEnum = IIf(DebtorCoCoFedModel IsNot Nothing OrElse DebtorCoCoCompModel IsNot Nothing Or DebtorCoCoOrgModel IsNot Nothing, DebtorTypeEnum.Debtor, DebtorTypeEnum.PaymentSchedule))
    End Function

    Public Overrides Async Function LoadPaymentSchedule() As Task

        ' The Using block disposes the toolbar scope on both the early exit and the normal path.
        Using ToolbarCoordinator.BeginScope()
            Dim myReply = Await LoadPaymentScheduleAsync()
            If Not myReply.Success Then
                DisplayErrorMessage("Load Payment Schedule", myReply.ErrorContext, True, Nothing)
                Exit Function
            End If
            RaisePropertyChanged("PaymentScheduleViewModel")
            RaisePropertyChanged("PaymentScheduleVisible")
            ' Notifies the schedule view model's own bindings too, and does so only when it is not
            ' Nothing.
            PaymentScheduleViewModel?.RaisePropertyChanged("")
            ToolbarCoordinator.RequestToolbarRefresh()
        End Using
    End Function

End Class
