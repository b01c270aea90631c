Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Public Overrides Async Function LoadDependantLists() As Task(Of ServerReplyContext)
        ' Lines are loaded only when the DLInvoiceLineList bit is set in the mask.
        If (Me.IncludeDependantsMask And DataLoadDependantsMask.DLInvoiceLineList) Then
            'LOAD THE DLInvoiceLine LIST
            Await Me.DLInvoiceLineViewModelCollection.LoadLookupsAsync()
            ' Lookups are loaded and the data load initialised before the lines are fetched.
            Await Me.DLInvoiceLineViewModelCollection.InitialiseDataloadAsync()

            Using l_DLInvoiceLineReply = Await Me.DLInvoiceLineViewModelCollection.GetItemsByTransIDAsync(Me.TransID)
                If Not l_DLInvoiceLineReply.Success Then
                    DisplayErrorMessage("Get child DLInvoiceLine records", l_DLInvoiceLineReply.ErrorContext, Nothing)
                    ' On failure the error is returned and ItemModel keeps its previous line
                    ' models.
                    Return l_DLInvoiceLineReply.ToServerReplyContext()
                Else
                    Me.ItemModel.DLInvoiceLineModels = l_DLInvoiceLineReply.ModelList
                End If
            End Using
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Async Function LoadDependantListsFromModel() As Task(Of ServerReplyContext)
        If (Me.IncludeDependantsMask And DataLoadDependantsMask.DLInvoiceLineList) Then
            'LOAD THE DLInvoiceLine LIST FROM THE MODEL
            Await Me.DLInvoiceLineViewModelCollection.LoadDependantListAsync(Me.ItemModel.DLInvoiceLineModels)
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveItem() As Task(Of ServerReplyContext)
        Dim l_ServerReply As ServerReplyContext
        Dim l_DLInvoiceProxy As DLInvoiceProxy

        ' A failing before-update hook stops the save, and its reply is returned unchanged.
        l_ServerReply = Await BeforeUpdateUserCodeAsync()
        If l_ServerReply.Success() Then
            l_DLInvoiceProxy = New DLInvoiceProxy(Me.UseMaster, False)
            l_ServerReply = Await l_DLInvoiceProxy.UpdateDLInvoiceAsync(Me.ItemModel)
            'COMPLETE UPDATE USER CODE FUNCTION
            If l_ServerReply.Success() Then
                ' If this hook fails, the server already holds the update but Modified stays
                ' True.
                l_ServerReply = Await AfterUpdateUserCodeAsync()
                'SET LOCAL DATA SO HAS BEEN SUCCESSFULLY SAVED TO SERVER
                If l_ServerReply.Success() Then
                    ' Cleared only after both the server update and the after-update hook
                    ' succeed.
                    Modified = False
                    Await UpdateLKDataAsync(l_DLInvoiceProxy)
                End If
            End If
        End If

        Return l_ServerReply
    End Function

    Public Overrides Async Function SyncToServer(p_SyncProxy As SyncProxy) As Task
        ' Added or modified takes priority, so the delete branch runs only otherwise.
        If Me.ItemModel.WasAddedOrModified() Then
            ' Sends a new model holding only these header fields and no invoice lines.
            Await p_SyncProxy.UpdateDLInvoiceToSyncAsync(True, New DLInvoiceModel() With {.TransID = Me.TransID,
                                                                            .TransNo = Me.TransNo,
                                                                            .TransDate = Me.TransDate,
                                                                            .Debtor = Me.Debtor,
                                                                            .TransValue = Me.TransValue,
                                                                            .PaidValue = Me.PaidValue,
                                                                            .Status = Me.Status,
                                                                            .OrderNo = Me.OrderNo,
                                                                            .InvoiceHeading = Me.InvoiceHeading,
                                                                            .AcademicYear = Me.AcademicYear,
                                                                            .AcademicYearTerm = Me.AcademicYearTerm,
                                                                            .InvoiceType = Me.InvoiceType,
                                                                            .PaymentSchedule = Me.PaymentSchedule,
                                                                            .CreatedBy = Me.CreatedBy,
                                                                            .Tags = Me.Tags})
        ElseIf Me.ItemModel.WasDeleted Then
            Await p_SyncProxy.DeleteDLInvoiceToSyncAsync(True, Me.TransID)
        End If
    End Function

    Protected Overrides Async Function LoadLookupAsync() As Task(Of Boolean)
        Await MyBase.LoadLookupAsync()

        ' Set only after the base lookups have been awaited.
        Me.LookupsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' Async Sub, so callers cannot await it; the lookup arrives later through the property
    ''' change notifications below.
    ''' </summary>
    Public Overrides Async Sub PopulateLKDebtor()
        ' Fetches only when nothing is cached or Debtor now points at a different ID, so
        ' repeated calls for the same debtor make no server call.
        If ((Me.m_Debtor_DebtorLK Is Nothing) OrElse (Me.m_Debtor_DebtorLK.ID <> Me.Debtor)) Then
            Dim l_LKDebtorReply = Await (New DebtorProxy(Me.UseMaster, False)).DebtorLookupItemAsync(Me.Debtor)
            If Not l_LKDebtorReply.Success Then
                ' On failure the cached lookup is left as it was, so the next call tries
                ' again.
                DisplayErrorMessage("Lookup Debtor", l_LKDebtorReply.ErrorContext, Nothing)
            Else
                Me.m_Debtor_DebtorLK = New LKDebtorViewModel() With {.LKDebtorModel = l_LKDebtorReply.Model}
                ' Both the lookup and the display name it feeds are raised so bound controls
                ' refresh.
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If
    End Sub

    Public Overrides Async Sub PopulateLKPaymentSchedule()
        ' Fetches only when nothing is cached or PaymentSchedule now holds a different ID.
        If ((Me.m_PaymentSchedule_PaymentScheduleLK Is Nothing) OrElse (Me.m_PaymentSchedule_PaymentScheduleLK.ID <> Me.PaymentSchedule)) Then
            Dim l_LKPaymentScheduleReply = Await (New PaymentScheduleProxy(Me.UseMaster, False)).PaymentScheduleLookupItemAsync(Me.PaymentSchedule)
            If Not l_LKPaymentScheduleReply.Success Then
                DisplayErrorMessage("Lookup PaymentSchedule", l_LKPaymentScheduleReply.ErrorContext, Nothing)
            Else
                Me.m_PaymentSchedule_PaymentScheduleLK = New LKPaymentScheduleViewModel() With {.LKPaymentScheduleModel = l_LKPaymentScheduleReply.Model}
                RaisePropertyChanged("PaymentSchedule_PaymentScheduleLK")
                RaisePropertyChanged("PaymentSchedule_DisplayName")
                LookupPopulated("PaymentSchedule_PaymentScheduleLK")
            End If
        End If
    End Sub

End Class
