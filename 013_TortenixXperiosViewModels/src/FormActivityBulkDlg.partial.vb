' Fills in the finance details of a pupil activity from invoices held in the contact ledger
' collection. DisplayInvoiceOrCalculatedValue either shows an existing invoice line, after
' LoadLookupDLInvoiceAsync has loaded the linked invoices, or requests calculated values for a
' term. LoadLookupDLInvoiceAsync gathers the deposit, fee and term invoices linked to the activity
' and tags each one with the activity's ID. Both methods search
' ParentCollection.ContactLedgerViewModelCollection.VmList. When an invoice is not in that list,
' it is fetched through DLInvoiceProxy and wrapped in a new view model.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel

    ''' <summary>
    ''' Links the finance view model back to this activity, then fills either its invoice fields or
    ''' its calculation output. RefreshFinancialDisplay runs on every path, so after a failed
    ''' calculation the previous CalculationOutput is displayed again.
    ''' </summary>
    Private Async Function DisplayInvoiceOrCalculatedValue(ActivityFinanceViewModel As ActivityFinanceViewModel, InvoiceLineID As Guid?, AcademicYearTerm As Guid?) As Threading.Tasks.Task

        ActivityFinanceViewModel.PupilActivityViewModel = Me

        If InvoiceLineID.HasValue Then

            ' The invoice lookups must be loaded before VmList is searched. If no entry matches
            ' InvoiceLineID, the line view model is Nothing, and the ?. operator then leaves
            ' DLInvoiceViewModel as Nothing too.
            Await LoadLookupDLInvoiceAsync()

            ActivityFinanceViewModel.DLInvoiceLineViewModel = ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(vm) vm.ID = InvoiceLineID.Value).FirstOrDefault
            ActivityFinanceViewModel.DLInvoiceViewModel = ActivityFinanceViewModel.DLInvoiceLineViewModel?.DLInvoiceViewModel
        Else
            Dim CalculateValuesReply As ServerObjectReplyContext(Of CalculationOutput) = Await CalculateValuesAsync(AcademicYearTerm)
            If CalculateValuesReply.Success Then
                ActivityFinanceViewModel.CalculationOutput = CalculateValuesReply.ReplyObject
            Else
                ' On failure the error is shown and CalculationOutput is left unchanged.
                DisplayErrorMessage("Calculate Values", CalculateValuesReply.ErrorContext, True)
            End If
        End If

        ActivityFinanceViewModel.RefreshFinancialDisplay()

    End Function

    ''' <summary>
    ''' The body runs only while InvoiceLoaded is False. The flag is set only after every lookup
    ''' succeeds, so any early error return leaves it False, and the next call retries the whole
    ''' load.
    ''' </summary>
    Public Async Function LoadLookupDLInvoiceAsync() As Threading.Tasks.Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupDLInvoiceAsync

        If Not Me.InvoiceLoaded Then

            Await ParentCollection.ContactLedgerViewModelCollection.LoadLookupsAsync

            If Me.DepositInvoiceTransID.HasValue Then
                ' Looks for the deposit invoice among the loaded ledger entries first, so a server
                ' lookup is made only when no entry matches.
                Dim DepositDLInvoiceViewModel = CType(ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(vm) vm.ID = Me.DepositInvoiceTransID).FirstOrDefault, DLInvoiceViewModel)

                If DepositDLInvoiceViewModel Is Nothing Then

                    Using ProxyInstance As New DLInvoiceProxy

                        Dim DepositDLInvoiceLookupReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await ProxyInstance.DLInvoiceLookupItemAsync(Me.DepositInvoiceTransID.Value)
                        If DepositDLInvoiceLookupReply.Success Then
                            ' The invoice is built as a standalone view model with the debtor
                            ' hidden and the label "Deposit", and its lines are loaded straight
                            ' away. The reply from loading the lines is not checked.
                            DepositDLInvoiceViewModel = New DLInvoiceViewModel(Me.ParentCollection.ContactLedgerViewModelCollection, True, Nothing, New LKDLInvoiceViewModel With {.LKDLInvoiceModel = DepositDLInvoiceLookupReply.Model}, False) With {.ShowDebtor = False, .Description = "Deposit"}
                            Dim DepositDLInvoiceLoadLinesReply = Await DepositDLInvoiceViewModel.LoadChildInvoiceLinesAsync
                        Else
                            DisplayErrorMessage("Load Deposit Invoice", DepositDLInvoiceLookupReply.ErrorContext, True)
                            Return DepositDLInvoiceLookupReply.ToServerReplyContext
                        End If
                    End Using
                End If

                ' Records that this activity refers to the invoice, whether it was found in the
                ' list or newly built.
                DepositDLInvoiceViewModel.PupilActivityIDList.Add(Me.ActivityID)
            End If

            If Me.InvoiceTransID.HasValue Then
                Dim FeeDLInvoiceViewModel = CType(ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(vm) vm.ID = Me.InvoiceTransID).FirstOrDefault, DLInvoiceViewModel)

                If FeeDLInvoiceViewModel Is Nothing Then

                    Using ProxyInstance As New DLInvoiceProxy

                        Dim FeeDLInvoiceLookupReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await ProxyInstance.DLInvoiceLookupItemAsync(Me.InvoiceTransID.Value)
                        If FeeDLInvoiceLookupReply.Success Then
                            ' The fee invoice is handled the same way as the deposit, but is
                            ' labelled "Fee".
                            FeeDLInvoiceViewModel = New DLInvoiceViewModel(Me.ParentCollection.ContactLedgerViewModelCollection, True, Nothing, New LKDLInvoiceViewModel With {.LKDLInvoiceModel = FeeDLInvoiceLookupReply.Model}, False) With {.ShowDebtor = False, .Description = "Fee"}
                            Dim FeeDLInvoiceLoadLinesReply = Await FeeDLInvoiceViewModel.LoadChildInvoiceLinesAsync
                        Else
                            DisplayErrorMessage("Load Invoice", FeeDLInvoiceLookupReply.ErrorContext, True)
                            Return FeeDLInvoiceLookupReply.ToServerReplyContext
                        End If

                    End Using
                End If

                FeeDLInvoiceViewModel.PupilActivityIDList.Add(Me.ActivityID)
            End If

            ' The server is called only when at least one of the six term line IDs is set. A
            ' single call maps all six line IDs to the invoice transaction IDs that own them.
            If Me.Term1InvoiceLineID.HasValue OrElse Me.Term2InvoiceLineID.HasValue OrElse Me.Term3InvoiceLineID.HasValue OrElse Me.Term4InvoiceLineID.HasValue OrElse Me.Term5InvoiceLineID.HasValue OrElse Me.Term6InvoiceLineID.HasValue Then

                Using ProxyInstance As New DLInvoiceProxy

                    Dim GetInvoiceTransIDReply As ServerObjectListReplyContext(Of Guid) = Await ProxyInstance.GetInvoiceTransID(Me.Term1InvoiceLineID, Me.Term2InvoiceLineID, Me.Term3InvoiceLineID, Me.Term4InvoiceLineID, Me.Term5InvoiceLineID, Me.Term6InvoiceLineID)

                    If GetInvoiceTransIDReply.Success Then

                        For Each RelatedID In GetInvoiceTransIDReply.ObjectList
                            Dim RelatedDLInvoiceViewModel = CType(ParentCollection.ContactLedgerViewModelCollection.VmList.Where(Function(vm) vm.ID = RelatedID).FirstOrDefault, DLInvoiceViewModel)

                            If RelatedDLInvoiceViewModel Is Nothing Then

                                Dim DLInvoiceLookupReply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await ProxyInstance.DLInvoiceLookupItemAsync(RelatedID)

                                If DLInvoiceLookupReply.Success Then
                                    Dim DLInvoiceModel = DLInvoiceLookupReply.Model
                                    RelatedDLInvoiceViewModel = New DLInvoiceViewModel(Me.ParentCollection.ContactLedgerViewModelCollection, True, Nothing, New LKDLInvoiceViewModel With {.LKDLInvoiceModel = DLInvoiceModel}, False) With {.ShowDebtor = False, .Description = "Fee"}
                                    ' The "Fee" label set just above is replaced by the academic
                                    ' year name. The term description is appended when a term is
                                    ' set, so year "Y" and term "T" give "Y/T".
                                    RelatedDLInvoiceViewModel.Description = RelatedDLInvoiceViewModel.AcademicYear_DisplayName
                                    If RelatedDLInvoiceViewModel.AcademicYearTerm.HasValue Then RelatedDLInvoiceViewModel.Description &= "/" & RelatedDLInvoiceViewModel.AcademicYearTerm_AcademicYearTermDsc
                                Else
                                    DisplayErrorMessage("Load Invoice", DLInvoiceLookupReply.ErrorContext, True)
                                    Return DLInvoiceLookupReply.ToServerReplyContext
                                End If
                            End If

                            ' Associated transactions are ensured both for invoices found in the
                            ' list and for newly built ones.
                            Await RelatedDLInvoiceViewModel.EnsureAssociatedTransactionsLoadedAsync
                            RelatedDLInvoiceViewModel.PupilActivityIDList.Add(Me.ActivityID)
                        Next
                    Else
                        ' If the ID mapping fails, none of the term invoices are processed.
                        DisplayErrorMessage("Load Linked Invoices", GetInvoiceTransIDReply.ErrorContext, True)
                        Return GetInvoiceTransIDReply.ToServerReplyContext
                    End If

                End Using
            End If

            ' Setting the flag stops later calls from adding the activity ID a second time. The
            ' two notifications make bindings re-read the related invoices and their visibility.
            Me.InvoiceLoaded = True
            RaisePropertyChanged("RelatedInvoices")
            RaisePropertyChanged("RelatedInvoices_Visible")
        End If

        ' A new default reply signals success, and is also what is returned when the invoices were
        ' already loaded.
        Return New ServerReplyContext
    End Function

End Class
