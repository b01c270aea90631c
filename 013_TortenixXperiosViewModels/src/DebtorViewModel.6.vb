' Sends this debtor's pending change to the server through a DebtorProxy. One overload also
' mirrors that change in a lookup view-model collection. The ItemModel flags choose the path. An
' added or modified item is copied field by field into a new DebtorModel and passed to
' UpdateDebtorToSyncAsync, and a deleted item is passed to DeleteDebtorToSyncAsync by its Debtor
' key. LoadLookupsAsync loads nothing and only marks lookups as loaded.
Imports Microsoft.VisualBasic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' An added or modified item takes the first branch and returns, so the delete branch runs only
    ''' for items without those flags. With neither flag set, nothing happens. The collection may be
    ''' Nothing, in which case only the server call is made.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DebtorProxy As DebtorProxy, LKDebtorViewModelCollection As LKDebtorViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            'we need to add the debtorModel to the server database if its been added,
            Dim pm As New DebtorModel With {.Debtor = Me.Debtor, .AccountNo = Me.AccountNo, .DebtorStatus = Me.DebtorStatus, .DebtAllowanceDate = Me.DebtAllowanceDate, .DebtAllowanceNotes = Me.DebtAllowanceNotes, .DDStartDate = Me.DDStartDate, .DDSortCode = Me.DDSortCode, .DDAccountNo = Me.DDAccountNo, .DDAccountName = Me.DDAccountName, .DDAmount = Me.DDAmount, .DDRef = Me.DDRef, .DDNextPaymentDate = Me.DDNextPaymentDate, .DDSubmittedAmount = Me.DDSubmittedAmount, .DDSubmittedDate = Me.DDSubmittedDate, .GiftAidAgreementDate = Me.GiftAidAgreementDate, .LastPaymentReminder = Me.LastPaymentReminder, .OutstandingBalance = Me.OutstandingBalance, .ScheduledPayments = Me.ScheduledPayments, .LastInvoiceDate = Me.LastInvoiceDate, .LastPaymentDate = Me.LastPaymentDate, .LastCardPaymentStatus = Me.LastCardPaymentStatus, .InstallmentOption = Me.InstallmentOption, .Archive = Me.Archive}
            Await DebtorProxy.UpdateDebtorToSyncAsync(True, pm)
            If LKDebtorViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched by Debtor only after the update has been awaited, so
                ' the collection receives the server's saved version. A failed reply or an empty
                ' model leaves the collection unchanged.
                Dim LKReplyContext = Await DebtorProxy.DebtorLookupItemAsync(Me.Debtor)
                If LKReplyContext.Success AndAlso LKReplyContext.Model IsNot Nothing Then
                    Dim LKpm = LKReplyContext.Model
                    ' A new debtor gets a new lookup entry, which becomes the current one. An
                    ' edited debtor only replaces the model of an existing entry whose ID equals
                    ' Debtor, and nothing is added if no entry matches.
                    If Me.ItemModel.WasAdded Then
                        If LKDebtorViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKDebtorVM = New LKDebtorViewModel With {.LKDebtorModel = LKpm}
                            LKDebtorViewModelCollection.VMLK.Add(LKDebtorVM)
                            Await LKDebtorViewModelCollection.SetCurrentLKViewModelAsync(LKDebtorVM)
                        End If
                    Else
                        If LKDebtorViewModelCollection IsNot Nothing AndAlso LKDebtorViewModelCollection.VMLK IsNot Nothing Then
                            Dim VMLKFound = LKDebtorViewModelCollection.VMLK.Where(Function(vm) vm.ID = Me.Debtor).FirstOrDefault
                            If VMLKFound IsNot Nothing Then
                                VMLKFound.LKDebtorModel = LKpm
                            End If
                        End If
                    End If
                End If
            End If
            Exit Function
        End If

        If Me.ItemModel.WasDeleted Then

            Dim foundLKVM As LKDebtorViewModel = Nothing
            If LKDebtorViewModelCollection IsNot Nothing Then
                foundLKVM = LKDebtorViewModelCollection.VMLK.Where(Function(vm) vm.ID = Me.Debtor).FirstOrDefault
                If foundLKVM IsNot Nothing Then
                    Dim foundLKMo = foundLKVM.LKDebtorModel
                    ' The lookup entry is removed locally before the server delete is requested.
                    LKDebtorViewModelCollection.VMLK.Remove(foundLKVM)
                    ' If no filtered entries remain, there is nothing to select, so the current
                    ' item is cleared. Otherwise the selection is reset to index -1.
                    If LKDebtorViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKDebtorViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKDebtorViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If

            End If

            ' The server delete is requested even when no collection was given or no lookup entry
            ' matched.
            Await DebtorProxy.DeleteDebtorToSyncAsync(True, Me.Debtor)
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' This overload does the same server sync as the one above without touching any lookup
    ''' collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DebtorProxy As DebtorProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            'we need to add the debtorModel to the server database if its been added,
            Dim pm As New DebtorModel With {.Debtor = Me.Debtor, .AccountNo = Me.AccountNo, .DebtorStatus = Me.DebtorStatus, .DebtAllowanceDate = Me.DebtAllowanceDate, .DebtAllowanceNotes = Me.DebtAllowanceNotes, .DDStartDate = Me.DDStartDate, .DDSortCode = Me.DDSortCode, .DDAccountNo = Me.DDAccountNo, .DDAccountName = Me.DDAccountName, .DDAmount = Me.DDAmount, .DDRef = Me.DDRef, .DDNextPaymentDate = Me.DDNextPaymentDate, .DDSubmittedAmount = Me.DDSubmittedAmount, .DDSubmittedDate = Me.DDSubmittedDate, .GiftAidAgreementDate = Me.GiftAidAgreementDate, .LastPaymentReminder = Me.LastPaymentReminder, .OutstandingBalance = Me.OutstandingBalance, .ScheduledPayments = Me.ScheduledPayments, .LastInvoiceDate = Me.LastInvoiceDate, .LastPaymentDate = Me.LastPaymentDate, .LastCardPaymentStatus = Me.LastCardPaymentStatus, .InstallmentOption = Me.InstallmentOption, .Archive = Me.Archive}
            Await DebtorProxy.UpdateDebtorToSyncAsync(True, pm)

            Exit Function
        End If

        If Me.ItemModel.WasDeleted Then
            Await DebtorProxy.DeleteDebtorToSyncAsync(True, Me.Debtor)
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Returns True at once. Task.FromResult keeps the Async signature without doing any real
    ''' asynchronous work.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)
    End Function

End Class
