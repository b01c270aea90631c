Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

    Public Async Function LoadItemAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function

    Public Async Function EnsureAssociatedTransactionsLoadedAsync() As Task
        If Not AssociatedTransactionsLoaded Then
            Await LoadAssociatedTransactionsAsync()
        End If
    End Function

    Public Async Function LoadPaymentScheduleLookupsAsync() As Task(Of ServerReplyContext)
        If Not PaymentScheduleLoaded Then
            ' Skipped when the schedule is already in the collection or none is set;
            ' PaymentScheduleLoaded then stays False and the check runs again on the next call.
            If PaymentSchedule.HasValue AndAlso Not PaymentScheduleViewModelCollection.VmList.Any(Function(x) x.PaymentSchedule = PaymentSchedule) Then
                Dim result = Await PaymentScheduleViewModelCollection.GetLookupItemAsync(PaymentSchedule.Value)
                If result.Success = False Then
                    DisplayErrorMessage("LoadAsync Card Schedule", result.ErrorContext, True, Nothing)
                    Return result
                End If

                Await LoadPaymentScheduleLinesAsync()

                PaymentScheduleLoaded = True
            End If
        End If

        Return New ServerReplyContext()
    End Function

    Public Async Function LoadPaymentScheduleLinesAsync() As Task(Of ServerReplyContext)
        ' Lines load only while the collection is Nothing, so once loaded they are never fetched
        ' again.
        If PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection Is Nothing Then
            Dim reply = Await PaymentScheduleViewModel.LoadLookupPaymentScheduleLinesAsync()
            If reply.Success = False Then
                DisplayErrorMessage("LoadAsync Card Schedule Lines", reply.ErrorContext, True, Nothing)
                Return reply.ToServerReplyContext()
            End If

            PaymentScheduleViewModel.RaisePropertyChanged("PaymentScheduleLineViewModelCollection")
        End If

        Return New ServerReplyContext()
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If

        Return New ServerReplyContext()
    End Function

    Public Overloads Async Function GetItemAsync(id As Integer, dependantsMask As Integer) As Task(Of ServerReplyContext)
        IncludeDependantsMask = dependantsMask

        ' Returns an empty reply without contacting the server, but IncludeDependantsMask is
        ' already updated.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim reply = Await New DLInvoiceProxy(UseMaster, False).GetDLInvoiceModelAsync(id, IncludeDependantsMask)
        If reply.Success Then
            ' The server can succeed with no model; that case is turned into a failed not-found
            ' reply.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("DLInvoice with ID {0} not found", id), "", "")
                Return reply.ToServerReplyContext()
            End If

            ItemModel = reply.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared after linked tables and AfterGetItemAsync, so changes made during loading
            ' are not counted as user edits.
            Modified = False
        End If

        Return reply.ToServerReplyContext()
    End Function

    Private Function FilterListItem(Of T As ILKBaseViewModel)(x As T) As Boolean
        ' DirectCast throws InvalidCastException when T does not implement
        ' ILKAcademicYearTermViewModel.
        Return DirectCast(x, ILKAcademicYearTermViewModel).AcademicYear = AcademicYear
    End Function
End Class
