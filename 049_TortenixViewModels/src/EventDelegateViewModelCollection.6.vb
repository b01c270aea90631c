' Loads the lookup lists that this collection view model binds to. LoadLookups runs once per
' instance and fetches seven lookup sets one after another, each through its own proxy. It wraps
' every returned model in its lookup view model, stores the finished list in the matching
' property, and then raises change notifications for the properties that depend on it. A failed
' reply leaves an empty list and shows no error. LoadListLookups loads one list on demand, only
' while that list is still Nothing, and reports a failed reply through
' BaseViewModel.DisplayErrorMessage.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Lookups"

    ''' <summary>
    ''' Fetches the Event, LeaveReason, DiscountCode, Bursary, VATCode, InterestSource and
    ''' TortenixForm lookups in sequence, so each request starts only after the previous one has
    ''' been awaited.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before any request is awaited, so a second call made while the first is
        ' still running returns True at once. The flag is never reset, so lookups that failed are
        ' not fetched again by a later call.
        If Me.LookupsLoaded = True Then
            Return True
        Else
            Me.LookupsLoaded = True
        End If

        'Ignore if this is a dependancy ViewModel i.e. Cascacded loading.
        If Me.IsDependancyViewModel = True Then

            ' Dependency view models return after the flag has been set, so neither this call nor
            ' any later call on the instance fetches these lists.
            Return True

        End If

        Dim EventProxy As New EventProxy

        'Event Lookup
        Dim _EventLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKEventModel) = Await EventProxy.EventLookupAsync("", False)
        ' The list is built locally and assigned to the property only once it is complete, so a
        ' bound view never sees a partly filled list.
        Dim _EventLK As New List(Of LKEventViewModel)
        If _EventLKSvrReplyCtx.Success = True Then
            For Each _LKEventModel As LKEventModel In _EventLKSvrReplyCtx.ModelList
                Dim _LKEventVM As New LKEventViewModel
                _LKEventVM.LKEventModel = _LKEventModel
                _EventLK.Add(_LKEventVM)
            Next
            Me.EventLK = _EventLK
        Else

            ' A failed reply gives an empty list rather than Nothing, so bindings show no items
            ' instead of reading a null list, and the user sees no message.
            Me.EventLK = New List(Of LKEventViewModel)

        End If

        ' Raised after the assignment, so views re-read the available list and the display-name
        ' properties named here against the new items.
        Me.RaisePropertyChanged("AvailableEventLK")
        Me.RaisePropertyChanged("Event_DisplayName")
        Me.RaisePropertyChanged("EventID_DisplayName")


        Dim LeaveReasonProxy As New LeaveReasonProxy

        'LeaveReason Lookup
        Dim _LeaveReasonLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)
        Dim _LeaveReasonLK As New List(Of LKLeaveReasonViewModel)
        If _LeaveReasonLKSvrReplyCtx.Success = True Then
            For Each _LKLeaveReasonModel As LKLeaveReasonModel In _LeaveReasonLKSvrReplyCtx.ModelList
                Dim _LKLeaveReasonVM As New LKLeaveReasonViewModel
                _LKLeaveReasonVM.LKLeaveReasonModel = _LKLeaveReasonModel
                _LeaveReasonLK.Add(_LKLeaveReasonVM)
            Next
            Me.LeaveReasonLK = _LeaveReasonLK
        Else

            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)

        End If

        Me.RaisePropertyChanged("AvailableLeaveReasonLK")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")


        Dim DiscountCodeProxy As New DiscountCodeProxy

        'DiscountCode Lookup
        Dim _DiscountCodeLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await DiscountCodeProxy.DiscountCodeLookupAsync("", False)
        Dim _DiscountCodeLK As New List(Of LKDiscountCodeViewModel)
        If _DiscountCodeLKSvrReplyCtx.Success = True Then
            For Each _LKDiscountCodeModel As LKDiscountCodeModel In _DiscountCodeLKSvrReplyCtx.ModelList
                Dim _LKDiscountCodeVM As New LKDiscountCodeViewModel
                _LKDiscountCodeVM.LKDiscountCodeModel = _LKDiscountCodeModel
                _DiscountCodeLK.Add(_LKDiscountCodeVM)
            Next
            Me.DiscountCodeLK = _DiscountCodeLK
        Else

            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)

        End If

        Me.RaisePropertyChanged("AvailableDiscountCodeLK")
        Me.RaisePropertyChanged("DiscountCode_DisplayName")
        Me.RaisePropertyChanged("DiscountCodeID_DisplayName")


        Dim BursaryProxy As New BursaryProxy

        'Bursary Lookup
        Dim _BursaryLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupAsync("", False)
        Dim _BursaryLK As New List(Of LKBursaryViewModel)
        If _BursaryLKSvrReplyCtx.Success = True Then
            For Each _LKBursaryModel As LKBursaryModel In _BursaryLKSvrReplyCtx.ModelList
                Dim _LKBursaryVM As New LKBursaryViewModel
                _LKBursaryVM.LKBursaryModel = _LKBursaryModel
                _BursaryLK.Add(_LKBursaryVM)
            Next
            Me.BursaryLK = _BursaryLK
        Else

            Me.BursaryLK = New List(Of LKBursaryViewModel)

        End If

        Me.RaisePropertyChanged("AvailableBursaryLK")
        Me.RaisePropertyChanged("Bursary_DisplayName")
        ' The one bursary list is followed by notifications for Bursary, Bursary1 and Bursary2
        ' display names, so all three bindings refresh after a single fetch.
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")


        Dim VATCodeProxy As New VATCodeProxy

        'VATCode Lookup
        Dim _VATCodeLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False)
        Dim _VATCodeLK As New List(Of LKVATCodeViewModel)
        If _VATCodeLKSvrReplyCtx.Success = True Then
            For Each _LKVATCodeModel As LKVATCodeModel In _VATCodeLKSvrReplyCtx.ModelList
                Dim _LKVATCodeVM As New LKVATCodeViewModel
                _LKVATCodeVM.LKVATCodeModel = _LKVATCodeModel
                _VATCodeLK.Add(_LKVATCodeVM)
            Next
            Me.VATCodeLK = _VATCodeLK
        Else

            Me.VATCodeLK = New List(Of LKVATCodeViewModel)

        End If

        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")
        Me.RaisePropertyChanged("VATCode_DisplayName")


        Dim InterestSourceProxy As New InterestSourceProxy

        'InterestSource Lookup
        Dim _InterestSourceLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKInterestSourceModel) = Await InterestSourceProxy.InterestSourceLookupAsync("", False)
        Dim _InterestSourceLK As New List(Of LKInterestSourceViewModel)
        If _InterestSourceLKSvrReplyCtx.Success = True Then
            For Each _LKInterestSourceModel As LKInterestSourceModel In _InterestSourceLKSvrReplyCtx.ModelList
                Dim _LKInterestSourceVM As New LKInterestSourceViewModel
                _LKInterestSourceVM.LKInterestSourceModel = _LKInterestSourceModel
                _InterestSourceLK.Add(_LKInterestSourceVM)
            Next
            Me.InterestSourceLK = _InterestSourceLK
        Else

            Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)

        End If

        Me.RaisePropertyChanged("AvailableInterestSourceLK")
        Me.RaisePropertyChanged("InterestSource_DisplayName")
        Me.RaisePropertyChanged("InterestSource_DisplayName")


        Dim TortenixFormProxy As New TortenixFormProxy

        'TortenixForm Lookup
        Dim _TortenixFormLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False)
        Dim _TortenixFormLK As New List(Of LKTortenixFormViewModel)
        If _TortenixFormLKSvrReplyCtx.Success = True Then
            For Each _LKTortenixFormModel As LKTortenixFormModel In _TortenixFormLKSvrReplyCtx.ModelList
                Dim _LKTortenixFormVM As New LKTortenixFormViewModel
                _LKTortenixFormVM.LKTortenixFormModel = _LKTortenixFormModel
                _TortenixFormLK.Add(_LKTortenixFormVM)
            Next
            Me.TortenixFormLK = _TortenixFormLK
        Else

            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)

        End If

        Me.RaisePropertyChanged("AvailableTortenixFormLK")
        Me.RaisePropertyChanged("TortenixForm_DisplayName")
        ' Besides the TortenixForm display name, the AdditionalInformationForm display name is
        ' refreshed after this list is assigned.
        Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        ' Returns True whether or not any request succeeded, so a caller cannot detect a failed
        ' lookup from the result and must check for empty lists instead.
        Return True

    End Function

    ''' <summary>
    ''' Loads a single list chosen by the enum value, on demand rather than with the other lookups.
    ''' Any value without a Case here does nothing.
    ''' </summary>
    Public Async Overloads Function LoadListLookups(ByVal ListLookup As vmEventDelegateListLookupEnum) As Task

        Dim LookupEnum As vmEventDelegateListLookupEnum = ListLookup

        Select Case LookupEnum

            Case vmEventDelegateListLookupEnum.ContactTag

                ' Nothing is the only "not loaded" marker. A list that is already present, even an
                ' empty one, is kept, so repeated calls do not fetch it again.
                If Me.ContactTagLK Is Nothing Then

                    Dim ContactTagProxy As New ContactTagProxy

                    Dim _ContactTagLKSvrReplyCtx As ServerLKModelListReplyContext(Of LKContactTagModel) = Await ContactTagProxy.ContactTagLookupAsync("", False)
                    ' On failure the method shows the error and leaves ContactTagLK as Nothing, so
                    ' a later call with the same value tries the fetch again.
                    If _ContactTagLKSvrReplyCtx.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ContactTag Lookup", _ContactTagLKSvrReplyCtx.ErrorContext.ToString)
                        Exit Function
                    End If

                    ' Unlike LoadLookups, the property is assigned first and then filled in place,
                    ' with a single notification raised only after the loop has added every item.
                    Me.ContactTagLK = New List(Of LKContactTagViewModel)
                    For Each _LKContactTagModel As LKContactTagModel In _ContactTagLKSvrReplyCtx.ModelList
                        Dim _LKContactTagVM As New LKContactTagViewModel
                        _LKContactTagVM.LKContactTagModel = _LKContactTagModel
                        Me.ContactTagLK.Add(_LKContactTagVM)
                    Next
                    Me.RaisePropertyChanged("ContactTagLK")

                End If

        End Select

    End Function
#End Region

End Class
