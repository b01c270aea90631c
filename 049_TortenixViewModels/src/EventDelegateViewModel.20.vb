' Fills this view model's lookup lists (events, leave reasons, discount codes, bursaries, VAT
' codes, interest sources and forms) by awaiting each proxy lookup in turn, wrapping every
' returned model in its lookup view model and storing the list in the matching property. After
' each list is stored it raises change notifications for the list and its dependent display names,
' so bound controls refresh as each list arrives rather than at the end. The LookupsLoaded flag
' shared with the base class makes the loading run at most once per instance.
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "Lookups Loading"

#Region "Overrides"

    ''' <summary>
    ''' Awaits the lookups one after another, so each request starts only after the previous reply
    ''' is handled. The result is True on every path, whether the lists were fetched, came back
    ''' unsuccessful, or were already loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call made while this one is
            ' suspended skips the loading instead of fetching again. It stays True even when a
            ' reply is unsuccessful, so later calls do not refetch.
            LookupsLoaded = True
            Dim EventSvc As New DataProxy.EventProxy
            'populate lk
            Dim EventLkReply As Models.ServerLKModelListReplyContext(Of Models.LKEventModel) = Await EventSvc.EventLookupAsync("", False).ConfigureAwait(False)
            Dim EventLkList As New List(Of LKEventViewModel)
            If EventLkReply.Success Then
                ' Wrapping keeps the server order: a reply with three models yields a list of
                ' three LKEventViewModel items in the same order.
                For Each md In EventLkReply.ModelList
                    Dim lk As New LKEventViewModel
                    lk.LKEventModel = md
                    EventLkList.Add(lk)
                Next
                EventLK = EventLkList
            Else
                ' An unsuccessful reply still leaves an empty list rather than Nothing, so
                ' bindings and code that enumerate EventLK see zero items.
                EventLK = New List(Of LKEventViewModel)
            End If
            ' Raised only after EventLK is assigned, so the available list and both event display
            ' names are re-read from the new data.
            RaisePropertyChanged("AvailableEventLK")
            RaisePropertyChanged("Event_DisplayName")
            RaisePropertyChanged("EventID_DisplayName")

            ' The remaining six blocks repeat the same fetch, wrap, fall back to an empty list and
            ' notify pattern for their own proxy and list property.
            Dim LeaveReasonSvc As New DataProxy.LeaveReasonProxy
            'populate lk
            Dim LeaveReasonLkReply As Models.ServerLKModelListReplyContext(Of Models.LKLeaveReasonModel) = Await LeaveReasonSvc.LeaveReasonLookupAsync("", False).ConfigureAwait(False)
            Dim LeaveReasonLkList As New List(Of LKLeaveReasonViewModel)
            If LeaveReasonLkReply.Success Then
                For Each md In LeaveReasonLkReply.ModelList
                    Dim lk As New LKLeaveReasonViewModel
                    lk.LKLeaveReasonModel = md
                    LeaveReasonLkList.Add(lk)
                Next
                LeaveReasonLK = LeaveReasonLkList
            Else
                LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            End If
            RaisePropertyChanged("AvailableLeaveReasonLK")
            RaisePropertyChanged("LeaveReason_DisplayName")
            RaisePropertyChanged("LeaveReason_DisplayName")

            Dim DiscountCodeSvc As New DataProxy.DiscountCodeProxy
            'populate lk
            Dim DiscountCodeLkReply As Models.ServerLKModelListReplyContext(Of Models.LKDiscountCodeModel) = Await DiscountCodeSvc.DiscountCodeLookupAsync("", False).ConfigureAwait(False)
            Dim DiscountCodeLkList As New List(Of LKDiscountCodeViewModel)
            If DiscountCodeLkReply.Success Then
                For Each md In DiscountCodeLkReply.ModelList
                    Dim lk As New LKDiscountCodeViewModel
                    lk.LKDiscountCodeModel = md
                    DiscountCodeLkList.Add(lk)
                Next
                ' Both the discount code and discount code ID display names depend on this list,
                ' so both are refreshed.
                DiscountCodeLK = DiscountCodeLkList
            Else
                DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            End If
            RaisePropertyChanged("AvailableDiscountCodeLK")
            RaisePropertyChanged("DiscountCode_DisplayName")
            RaisePropertyChanged("DiscountCodeID_DisplayName")

            Dim BursarySvc As New DataProxy.BursaryProxy
            'populate lk
            Dim BursaryLkReply As Models.ServerLKModelListReplyContext(Of Models.LKBursaryModel) = Await BursarySvc.BursaryLookupAsync("", False).ConfigureAwait(False)
            Dim BursaryLkList As New List(Of LKBursaryViewModel)
            If BursaryLkReply.Success Then
                For Each md In BursaryLkReply.ModelList
                    Dim lk As New LKBursaryViewModel
                    lk.LKBursaryModel = md
                    BursaryLkList.Add(lk)
                Next
                BursaryLK = BursaryLkList
            Else
                BursaryLK = New List(Of LKBursaryViewModel)
            End If
            ' One bursary list serves three display names, so each of them is refreshed after
            ' BursaryLK changes.
            RaisePropertyChanged("AvailableBursaryLK")
            RaisePropertyChanged("Bursary_DisplayName")
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")

            Dim VATCodeSvc As New DataProxy.VATCodeProxy
            'populate lk
            Dim VATCodeLkReply As Models.ServerLKModelListReplyContext(Of Models.LKVATCodeModel) = Await VATCodeSvc.VATCodeLookupAsync("", False).ConfigureAwait(False)
            Dim VATCodeLkList As New List(Of LKVATCodeViewModel)
            If VATCodeLkReply.Success Then
                For Each md In VATCodeLkReply.ModelList
                    Dim lk As New LKVATCodeViewModel
                    lk.LKVATCodeModel = md
                    VATCodeLkList.Add(lk)
                Next
                VATCodeLK = VATCodeLkList
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
            RaisePropertyChanged("VATCode_DisplayName")

            Dim InterestSourceSvc As New DataProxy.InterestSourceProxy
            'populate lk
            Dim InterestSourceLkReply As Models.ServerLKModelListReplyContext(Of Models.LKInterestSourceModel) = Await InterestSourceSvc.InterestSourceLookupAsync("", False).ConfigureAwait(False)
            Dim InterestSourceLkList As New List(Of LKInterestSourceViewModel)
            If InterestSourceLkReply.Success Then
                For Each md In InterestSourceLkReply.ModelList
                    Dim lk As New LKInterestSourceViewModel
                    lk.LKInterestSourceModel = md
                    InterestSourceLkList.Add(lk)
                Next
                InterestSourceLK = InterestSourceLkList
            Else
                InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If
            RaisePropertyChanged("AvailableInterestSourceLK")
            RaisePropertyChanged("InterestSource_DisplayName")
            RaisePropertyChanged("InterestSource_DisplayName")

            ' The form lookup is the last to load; until it finishes, the form-related display
            ' names still reflect the earlier, unloaded state.
            Dim TortenixFormSvc As New DataProxy.TortenixFormProxy
            'populate lk
            Dim TortenixFormLkReply As Models.ServerLKModelListReplyContext(Of Models.LKTortenixFormModel) = Await TortenixFormSvc.TortenixFormLookupAsync("", False).ConfigureAwait(False)
            Dim TortenixFormLkList As New List(Of LKTortenixFormViewModel)
            If TortenixFormLkReply.Success Then
                For Each md In TortenixFormLkReply.ModelList
                    Dim lk As New LKTortenixFormViewModel
                    lk.LKTortenixFormModel = md
                    TortenixFormLkList.Add(lk)
                Next
                TortenixFormLK = TortenixFormLkList
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
            ' The additional information form name is refreshed here as well, so it is drawn from
            ' the same form lookup list.
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        End If

        ' True is returned even when the loading was skipped, so callers cannot tell a fresh load
        ' from an earlier one.
        Return True
    End Function

#End Region

#End Region

End Class
