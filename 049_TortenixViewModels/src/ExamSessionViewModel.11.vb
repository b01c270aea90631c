' Fills eight lookup lists for the exam session record card: exam session, service type, activity
' section, activity level, ledger code, exam board, VAT code and form. Each list is fetched from
' its own data proxy, and each returned model is wrapped in a matching lookup view model. The list
' is stored on this view model, and change notifications are then raised so bound controls refresh
' their choices and display names. The fetches run one after another, each awaited before the next
' starts, and a failed reply leaves an empty list rather than Nothing.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports System.Threading.Tasks

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)


    ''' <summary>
    ''' Runs at most once per instance, guarded by LookupsLoaded. Every path that finishes normally
    ''' returns True, so callers learn nothing about failures from the result; a failed lookup shows
    ''' up only as an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True
        ' The flag is set before the first Await. A second call made while this one is still
        ' waiting returns True at once, even though the lists are not filled yet. If a proxy call
        ' throws, the flag stays True and later calls will not retry.
        Me.LookupsLoaded = True

        '-- Get the list of lk ExamSessionViewModel
        Dim ExamSessionProxy As New DataProxy.ExamSessionProxy()
        ' ConfigureAwait(False) lets the code after this Await resume on a thread-pool thread. The
        ' property setters and RaisePropertyChanged calls below may therefore run off the UI
        ' thread.
        Dim ExamSessionReply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await ExamSessionProxy.ExamSessionLookupAsync("", False).ConfigureAwait(False)
        Dim LKExamSessionViewModel As New List(Of LKExamSessionViewModel)
        ' On failure an empty list is assigned, so bindings and the Available properties always
        ' see a list, never Nothing.
        If ExamSessionReply.Success Then
            ' Each server model becomes exactly one lookup view model, in reply order. For
            ' example, a reply with three models yields a list of three view models in the same
            ' order.
            For Each _Model As LKExamSessionModel In ExamSessionReply.ModelList
                Dim vm As New LKExamSessionViewModel
                vm.LKExamSessionModel = _Model
                LKExamSessionViewModel.Add(vm)
            Next
            ' The list is assigned only once it is fully built, so no half-filled list is ever
            ' exposed to bindings.
            Me.ExamSessionLK = LKExamSessionViewModel
        Else
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        ' The notification strings must match the property names exactly, or bound controls will
        ' not pick up the new list and the recomputed display name.
        Me.RaisePropertyChanged("AvailableExamSessionLK")
        Me.RaisePropertyChanged("ExamSession_DisplayName")
        Me.RaisePropertyChanged("ExamSession_DisplayName")

        '-- Get the list of lk ServiceTypeViewModel
        Dim ServiceTypeProxy As New DataProxy.ServiceTypeProxy()
        ' Same pattern as the exam session block: fetch, wrap each model, assign, then notify.
        Dim ServiceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
        Dim LKServiceTypeViewModel As New List(Of LKServiceTypeViewModel)
        If ServiceTypeReply.Success Then
            For Each _Model As LKServiceTypeModel In ServiceTypeReply.ModelList
                Dim vm As New LKServiceTypeViewModel
                vm.LKServiceTypeModel = _Model
                LKServiceTypeViewModel.Add(vm)
            Next
            Me.ServiceTypeLK = LKServiceTypeViewModel
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        ' Notifies the service type choices and its display name, which may resolve against the
        ' list just assigned.
        Me.RaisePropertyChanged("AvailableServiceTypeLK")
        Me.RaisePropertyChanged("ServiceType_DisplayName")
        Me.RaisePropertyChanged("ServiceType_DisplayName")

        '-- Get the list of lk ActivitySectionViewModel
        Dim ActivitySectionProxy As New DataProxy.ActivitySectionProxy()
        ' Activity section lookup, handled the same way as the lists above.
        Dim ActivitySectionReply As ServerLKModelListReplyContext(Of LKActivitySectionModel) = Await ActivitySectionProxy.ActivitySectionLookupAsync("", False).ConfigureAwait(False)
        Dim LKActivitySectionViewModel As New List(Of LKActivitySectionViewModel)
        If ActivitySectionReply.Success Then
            For Each _Model As LKActivitySectionModel In ActivitySectionReply.ModelList
                Dim vm As New LKActivitySectionViewModel
                vm.LKActivitySectionModel = _Model
                LKActivitySectionViewModel.Add(vm)
            Next
            Me.ActivitySectionLK = LKActivitySectionViewModel
        Else
            Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableActivitySectionLK")
        Me.RaisePropertyChanged("ActivitySection_DisplayName")
        Me.RaisePropertyChanged("ActivitySection_DisplayName")

        '-- Get the list of lk ActivityLevelViewModel
        Dim ActivityLevelProxy As New DataProxy.ActivityLevelProxy()
        ' Activity level lookup; its failure still falls back to an empty list.
        Dim ActivityLevelReply As ServerLKModelListReplyContext(Of LKActivityLevelModel) = Await ActivityLevelProxy.ActivityLevelLookupAsync("", False).ConfigureAwait(False)
        Dim LKActivityLevelViewModel As New List(Of LKActivityLevelViewModel)
        If ActivityLevelReply.Success Then
            For Each _Model As LKActivityLevelModel In ActivityLevelReply.ModelList
                Dim vm As New LKActivityLevelViewModel
                vm.LKActivityLevelModel = _Model
                LKActivityLevelViewModel.Add(vm)
            Next
            Me.ActivityLevelLK = LKActivityLevelViewModel
        Else
            Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)
        End If
        Me.RaisePropertyChanged("AvailableActivityLevelLK")
        Me.RaisePropertyChanged("ActivityLevel_DisplayName")
        Me.RaisePropertyChanged("ActivityLevel_DisplayName")

        '-- Get the list of lk LedgerCodeViewModel
        Dim LedgerCodeProxy As New DataProxy.LedgerCodeProxy()
        ' Ledger code lookup, awaited only after the activity level list is in place.
        Dim LedgerCodeReply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await LedgerCodeProxy.LedgerCodeLookupAsync("", False).ConfigureAwait(False)
        Dim LKLedgerCodeViewModel As New List(Of LKLedgerCodeViewModel)
        If LedgerCodeReply.Success Then
            For Each _Model As LKLedgerCodeModel In LedgerCodeReply.ModelList
                Dim vm As New LKLedgerCodeViewModel
                vm.LKLedgerCodeModel = _Model
                LKLedgerCodeViewModel.Add(vm)
            Next
            Me.LedgerCodeLK = LKLedgerCodeViewModel
        Else
            Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableLedgerCodeLK")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")

        '-- Get the list of lk ExamBoardViewModel
        Dim ExamBoardProxy As New DataProxy.ExamBoardProxy()
        ' Exam board lookup, following the same fetch, wrap and notify steps.
        Dim ExamBoardReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await ExamBoardProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
        Dim LKExamBoardViewModel As New List(Of LKExamBoardViewModel)
        If ExamBoardReply.Success Then
            For Each _Model As LKExamBoardModel In ExamBoardReply.ModelList
                Dim vm As New LKExamBoardViewModel
                vm.LKExamBoardModel = _Model
                LKExamBoardViewModel.Add(vm)
            Next
            Me.ExamBoardLK = LKExamBoardViewModel
        Else
            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
        End If
        Me.RaisePropertyChanged("AvailableExamBoardLK")
        Me.RaisePropertyChanged("ExamBoard_DisplayName")
        Me.RaisePropertyChanged("ExamBoard_DisplayName")

        '-- Get the list of lk VATCodeViewModel
        Dim VATCodeProxy As New DataProxy.VATCodeProxy()
        ' VAT code lookup; the empty-list fallback keeps VAT code bindings usable when the reply
        ' fails.
        Dim VATCodeReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)
        Dim LKVATCodeViewModel As New List(Of LKVATCodeViewModel)
        If VATCodeReply.Success Then
            For Each _Model As LKVATCodeModel In VATCodeReply.ModelList
                Dim vm As New LKVATCodeViewModel
                vm.LKVATCodeModel = _Model
                LKVATCodeViewModel.Add(vm)
            Next
            Me.VATCodeLK = LKVATCodeViewModel
        Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")
        Me.RaisePropertyChanged("VATCode_DisplayName")

        '-- Get the list of lk TortenixFormViewModel
        Dim TortenixFormProxy As New DataProxy.TortenixFormProxy()
        ' Form lookup; this list drives two display names, as the notifications below show.
        Dim TortenixFormReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
        Dim LKTortenixFormViewModel As New List(Of LKTortenixFormViewModel)
        If TortenixFormReply.Success Then
            For Each _Model As LKTortenixFormModel In TortenixFormReply.ModelList
                Dim vm As New LKTortenixFormViewModel
                vm.LKTortenixFormModel = _Model
                LKTortenixFormViewModel.Add(vm)
            Next
            Me.TortenixFormLK = LKTortenixFormViewModel
        Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        ' Besides the form list and TortenixForm_DisplayName, this block notifies
        ' AdditionalInformationForm_DisplayName, so that property refreshes from the same form
        ' list.
        Me.RaisePropertyChanged("AvailableTortenixFormLK")
        Me.RaisePropertyChanged("TortenixForm_DisplayName")
        Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        ' Reached only after all eight lists have been assigned and notified.
        Return True
    End Function
End Class
