' Saves a payment schedule through its proxy, wrapping the update in before and after user-code
' hooks that can each stop the chain, then mirrors an added, modified or deleted record into the
' sync copy. The academic year and term lookups load once per instance. The debtor lookup and the
' schedule's line collection are built on first request and reused afterwards. Once the schedule
' is updated, the after-update process pushes changes from any loaded lines.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Each step runs only if the step before it reported success, and the last reply obtained is
    ''' returned, so a caller sees the first failure.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ReplyContext As ServerReplyContext

        _ReplyContext = Await BeforeUpdateUserCodeAsync()
        If _ReplyContext.Success = True Then

            Dim _PaymentScheduleProxy As New PaymentScheduleProxy(Me.UseMaster, False)
            _ReplyContext = Await _PaymentScheduleProxy.UpdatePaymentScheduleModelAsync(ItemModel)
            If _ReplyContext.Success = True Then

                ' Reached only after the server update succeeded, so this hook runs against a
                ' saved record.
                _ReplyContext = Await AfterUpdateUserCodeAsync()
                If _ReplyContext.Success = True Then

                    ' The dirty flag is cleared only once the hook and the update both succeed.
                    ' The sync result below is awaited but does not change the returned reply.
                    Modified = False
                    Await UpdateLKDataAsync(_PaymentScheduleProxy)

                End If

            End If

        End If

        Return _ReplyContext
    End Function

    ''' <summary>
    ''' Copies the view model's current field values into a fresh model and writes it to the sync
    ''' copy, or removes the sync copy by key when the item was deleted.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(PaymentScheduleProxy As PaymentScheduleProxy) As System.Threading.Tasks.Task

        ' The added-or-modified test is made first, so the delete branch runs only for an item not
        ' also marked added or modified. If neither is set, nothing is written.
        If ItemModel.WasAddedOrModified Then

            Dim _PaymentScheduleModel As New PaymentScheduleModel With {
                .PaymentSchedule = PaymentSchedule,
                .Debtor = Debtor,
                .InvoiceType = InvoiceType,
                .InstallmentOption = InstallmentOption,
                .Status = [Status],
                .AcademicYear = AcademicYear,
                .AcademicYearTerm = AcademicYearTerm,
                .CardAttached = CardAttached,
                .CustomerRef = CustomerRef,
                .CardTransRef = CardTransRef,
                .Last4Digits = Last4Digits,
                .CardType = CardType,
                .Expires = Expires
            }

            Await PaymentScheduleProxy.UpdatePaymentScheduleToSyncAsync(True, _PaymentScheduleModel)
        ElseIf ItemModel.WasDeleted Then

            Await PaymentScheduleProxy.DeletePaymentScheduleToSyncAsync(True, PaymentSchedule)
        End If


    End Function

    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
        If Me.LookupsLoaded = False Then
            ' The flag is set before any await, so a second call made while loading is under way
            ' skips the reload. A lookup that failed is not retried on later calls.
            Me.LookupsLoaded = True

            Dim _AcademicYearProxy As New AcademicYearProxy(Me.UseMaster, False)
            ' An empty filter string is passed to the lookup.
            Dim _AcademicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await _AcademicYearProxy.AcademicYearLookupAsync("").ConfigureAwait(False)
            If _AcademicYearReply.Success = True Then
                Dim _AcademicYearVM As LKAcademicYearViewModel
                Dim _AcademicYearVMList As New List(Of LKAcademicYearViewModel)

                For Each _Item As LKAcademicYearModel In _AcademicYearReply.ModelList
                    _AcademicYearVM = New LKAcademicYearViewModel With {.LKAcademicYearModel = _Item}
                    _AcademicYearVMList.Add(_AcademicYearVM)
                Next
                AcademicYearLK = _AcademicYearVMList
            Else
                ' On failure the lookup becomes an empty list rather than Nothing, so bound lists
                ' show no entries.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            Dim _AcademicYearTermProxy As New AcademicYearTermProxy(Me.UseMaster, False)
            Dim _AcademicYearTermReply As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await _AcademicYearTermProxy.AcademicYearTermLookupAsync("").ConfigureAwait(False)
            If _AcademicYearTermReply.Success = True Then
                Dim _AcademicYearTermVM As LKAcademicYearTermViewModel
                Dim _AcademicYearTermVMList As New List(Of LKAcademicYearTermViewModel)

                For Each _Item As LKAcademicYearTermModel In _AcademicYearTermReply.ModelList
                    _AcademicYearTermVM = New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = _Item}
                    _AcademicYearTermVMList.Add(_AcademicYearTermVM)
                Next
                AcademicYearTermLK = _AcademicYearTermVMList
            Else
                AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
            End If
            RaisePropertyChanged("AvailableAcademicYearTermLK")
            RaisePropertyChanged("AcademicYearTerm_DisplayName")

        End If

        'call async module lookup load completed
        Await LoadLookupsCompletedAsync()

        ' True is returned even when either lookup failed.
        Return True
    End Function

    ''' <summary>
    ''' The lookup is fetched only when none is held. A failed fetch leaves it Nothing, so the next
    ''' call tries again.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
        'is there an existing LKCollection
        If Debtor_DebtorLK Is Nothing Then

            Dim _DebtorProxy As New DebtorProxy(Me.UseMaster, False)
            Dim _LKReplyContext As ServerLKModelReplyContext(Of LKDebtorModel) = Await _DebtorProxy.DebtorLookupItemAsync(Debtor)
            If _LKReplyContext.Success = True Then
                Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = _LKReplyContext.Model}
            End If

        End If
    End Function


    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ReplyContext As ServerReplyContext

        If PaymentScheduleLineViewModelCollection IsNot Nothing Then

            ' Only lines already loaded through LoadPaymentScheduleLinesAsync are updated.
            _ReplyContext = Await PaymentScheduleLineViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateOnly)

        Else

            ' With no loaded lines there is nothing to push, so a new reply context is returned.
            _ReplyContext = New ServerReplyContext

        End If

        Return _ReplyContext
    End Function

    Public Async Function LoadPaymentScheduleLinesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _ReplyContext As ServerReplyContext

        If PaymentScheduleLineViewModelCollection Is Nothing Then

            ' The collection is created once with this view model as its parent. Later calls
            ' return a new reply context without reloading from the server.
            PaymentScheduleLineViewModelCollection = New PaymentScheduleLineViewModelCollection(Me.ParentCollection.RootViewModel, Me, True)
            _ReplyContext = Await PaymentScheduleLineViewModelCollection.LoadPaymentScheduleLinesAsync(Me.PaymentSchedule)
        Else

            _ReplyContext = New ServerReplyContext
        End If

        Return _ReplyContext
    End Function

End Class
