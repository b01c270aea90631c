' Fills eight lookup lists for the invoice edit and new forms by calling each lookup proxy in
' turn. Each returned model is wrapped in its matching lookup view model, and the finished list is
' assigned to the view model's property. After each assignment, property-changed notifications go
' out for the names that read that list, so bound controls refresh one list at a time rather than
' all at the end. The LookupsLoaded flag decides whether a call does any work. Success is judged
' over all eight replies only after the last one has been processed.
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.DataProxy
Imports Zendevio.DataProxy

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Overrode: Provides the LookUp Data for the various Edit/New forms - Usually used for populating comboboxes"
    ''' <summary>
    ''' Loads in all the various LookupLists
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first Await, so a call made while a load is still running
        ' returns True at once without waiting for the lists. The flag is cleared again when a
        ' lookup fails or throws, so a failed or partial load is retried on the next call.
        If Not LookupsLoaded Then
            LookupsLoaded = True
            ' The Catch only resets the flag and rethrows, so an exception still reaches the
            ' caller instead of becoming a False result.
            Try

                'Load in AcademicYear LK
                Dim _AcademicYearProxy As New AcademicYearProxy
                ' Each lookup is awaited before the next one starts. A slow reply delays every
                ' list below it. An exception here clears the flag and leaves no later list assigned.
                Dim _AcademicYearLKReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await _AcademicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)

                ' The list is built locally and assigned in one step, so the property never holds
                ' a half-filled list while the loop runs.
                Dim _AcademicYearLKVMList As List(Of LKAcademicYearViewModel) = New List(Of LKAcademicYearViewModel)
                If _AcademicYearLKReply.Success Then
                    ' One view model is made for each reply model, in reply order. A successful
                    ' reply with no models gives an empty list, and that still counts as success
                    ' in the final check.
                    For Each _AcademicYearlkModel In _AcademicYearLKReply.ModelList
                        Dim _AcademicYearlkVMModel As LKAcademicYearViewModel = New LKAcademicYearViewModel
                        _AcademicYearlkVMModel.LKAcademicYearModel = _AcademicYearlkModel
                        _AcademicYearLKVMList.Add(_AcademicYearlkVMModel)
                    Next

                    ' On success the new list replaces the old property value outright. Nothing
                    ' from an earlier load is merged or kept.
                    AcademicYearLK = _AcademicYearLKVMList
                Else
                    ' A failed reply still assigns a new empty list, so bound controls see no
                    ' choices instead of an earlier list. The failure itself is only acted on by
                    ' the combined check after all lookups.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If

                ' Notifications use property names rather than the assigned property, so anything
                ' bound to these names re-reads after the list changes. Because of
                ' ConfigureAwait(False) above, these calls may run on a thread-pool thread rather
                ' than the caller's context.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")
                RaisePropertyChanged("AcademicYear_DisplayName")

                'Load in VATCode LK
                Dim _VATCodeProxy As New VATCodeProxy
                ' This follows the same pattern as the academic year lookup: the same arguments,
                ' the same wrap-and-assign loop and the same empty list on failure.
                Dim _VATCodeLKReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await _VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)

                Dim _VATCodeLKVMList As List(Of LKVATCodeViewModel) = New List(Of LKVATCodeViewModel)
                If _VATCodeLKReply.Success Then
                    For Each _VATCodelkModel In _VATCodeLKReply.ModelList
                        Dim _VATCodelkVMModel As LKVATCodeViewModel = New LKVATCodeViewModel
                        _VATCodelkVMModel.LKVATCodeModel = _VATCodelkModel
                        _VATCodeLKVMList.Add(_VATCodelkVMModel)
                    Next

                    VATCodeLK = _VATCodeLKVMList
                Else
                    VATCodeLK = New List(Of LKVATCodeViewModel)
                End If

                RaisePropertyChanged("AvailableVATCodeLK")
                RaisePropertyChanged("VATCode_DisplayName")
                RaisePropertyChanged("VATCode_DisplayName")

                'Load in Bursary LK
                Dim _BursaryProxy As New BursaryProxy
                Dim _BursaryLKReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await _BursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)

                Dim _BursaryLKVMList As List(Of LKBursaryViewModel) = New List(Of LKBursaryViewModel)
                If _BursaryLKReply.Success Then
                    For Each _BursarylkModel In _BursaryLKReply.ModelList
                        Dim _BursarylkVMModel As LKBursaryViewModel = New LKBursaryViewModel
                        _BursarylkVMModel.LKBursaryModel = _BursarylkModel
                        _BursaryLKVMList.Add(_BursarylkVMModel)
                    Next

                    BursaryLK = _BursaryLKVMList
                Else
                    BursaryLK = New List(Of LKBursaryViewModel)
                End If

                RaisePropertyChanged("AvailableBursaryLK")
                RaisePropertyChanged("Bursary_DisplayName")
                ' For bursaries the notifications cover both Bursary_DisplayName and
                ' Bursary1_DisplayName, so bindings on either name refresh from this one list.
                RaisePropertyChanged("Bursary1_DisplayName")

                'Load in Remission LK
                Dim _RemissionProxy As New RemissionProxy
                Dim _RemissionLKReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await _RemissionProxy.RemissionLookupAsync("", False).ConfigureAwait(False)

                Dim _RemissionLKVMList As List(Of LKRemissionViewModel) = New List(Of LKRemissionViewModel)
                If _RemissionLKReply.Success Then
                    For Each _RemissionlkModel In _RemissionLKReply.ModelList
                        Dim _RemissionlkVMModel As LKRemissionViewModel = New LKRemissionViewModel
                        _RemissionlkVMModel.LKRemissionModel = _RemissionlkModel
                        _RemissionLKVMList.Add(_RemissionlkVMModel)
                    Next

                    RemissionLK = _RemissionLKVMList
                Else
                    RemissionLK = New List(Of LKRemissionViewModel)
                End If

                RaisePropertyChanged("AvailableRemissionLK")
                RaisePropertyChanged("Remission_DisplayName")
                RaisePropertyChanged("Remission_DisplayName")

                'Load in Discount LK
                Dim _DiscountCodeProxy As New DiscountCodeProxy
                ' The local names say Discount, but the proxy, models and target property are all
                ' the DiscountCode ones.
                Dim _DiscountLKReply As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await _DiscountCodeProxy.DiscountCodeLookupAsync("", False).ConfigureAwait(False)

                Dim _DiscountLKVMList As List(Of LKDiscountCodeViewModel) = New List(Of LKDiscountCodeViewModel)
                If _DiscountLKReply.Success Then
                    For Each _DiscountlkModel In _DiscountLKReply.ModelList
                        Dim _DiscountlkVMModel As LKDiscountCodeViewModel = New LKDiscountCodeViewModel
                        _DiscountlkVMModel.LKDiscountCodeModel = _DiscountlkModel
                        _DiscountLKVMList.Add(_DiscountlkVMModel)
                    Next

                    DiscountCodeLK = _DiscountLKVMList
                Else
                    DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                End If

                RaisePropertyChanged("AvailableDiscountCodeLK")
                RaisePropertyChanged("DiscountCode_DisplayName")
                ' The discount list notifies DiscountCodeID_DisplayName alongside
                ' DiscountCode_DisplayName, so bindings on either name refresh.
                RaisePropertyChanged("DiscountCodeID_DisplayName")

                'Load in LedgerCode LK
                Dim _LedgerCodeProxy As New LedgerCodeProxy
                Dim _LedgerCodeLKReply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await _LedgerCodeProxy.LedgerCodeLookupAsync("", False).ConfigureAwait(False)

                Dim _LedgerCodeLKVMList As List(Of LKLedgerCodeViewModel) = New List(Of LKLedgerCodeViewModel)
                If _LedgerCodeLKReply.Success Then
                    For Each _LedgerCodelkModel In _LedgerCodeLKReply.ModelList
                        Dim _LedgerCodelkVMModel As LKLedgerCodeViewModel = New LKLedgerCodeViewModel
                        _LedgerCodelkVMModel.LKLedgerCodeModel = _LedgerCodelkModel
                        _LedgerCodeLKVMList.Add(_LedgerCodelkVMModel)
                    Next

                    LedgerCodeLK = _LedgerCodeLKVMList
                Else
                    LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                End If

                RaisePropertyChanged("AvailableLedgerCodeLK")
                RaisePropertyChanged("LedgerCode_DisplayName")
                RaisePropertyChanged("LedgerCode_DisplayName")

                'Load in User LK
                Dim _UserProxy As New UserProxy
                Dim _UserLKReply As ServerLKModelListReplyContext(Of LKUserModel) = Await _UserProxy.UserLookupAsync("", False).ConfigureAwait(False)

                Dim _UserLKVMList As List(Of LKUserViewModel) = New List(Of LKUserViewModel)
                If _UserLKReply.Success Then
                    For Each _UserlkModel In _UserLKReply.ModelList
                        Dim _UserlkVMModel As LKUserViewModel = New LKUserViewModel
                        _UserlkVMModel.LKUserModel = _UserlkModel
                        _UserLKVMList.Add(_UserlkVMModel)
                    Next

                    UserLK = _UserLKVMList
                Else
                    UserLK = New List(Of LKUserViewModel)
                End If

                RaisePropertyChanged("AvailableUserLK")
                RaisePropertyChanged("User_DisplayName")
                ' The user list also drives CreatedBy_DisplayName, so assigning UserLK refreshes
                ' bindings on that name as well as on User_DisplayName.
                RaisePropertyChanged("CreatedBy_DisplayName")

                'Load in ServiceType LK
                Dim _ServiceTypeProxy As New ServiceTypeProxy
                ' Service type is the last lookup. Its list and notifications go out before the
                ' combined success check below, even when another reply has already failed.
                Dim _ServiceTypeLKReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await _ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)

                Dim _ServiceTypeLKVMList As List(Of LKServiceTypeViewModel) = New List(Of LKServiceTypeViewModel)
                If _ServiceTypeLKReply.Success Then
                    For Each _ServiceTypelkModel In _ServiceTypeLKReply.ModelList
                        Dim _ServiceTypelkVMModel As LKServiceTypeViewModel = New LKServiceTypeViewModel
                        _ServiceTypelkVMModel.LKServiceTypeModel = _ServiceTypelkModel
                        _ServiceTypeLKVMList.Add(_ServiceTypelkVMModel)
                    Next

                    ServiceTypeLK = _ServiceTypeLKVMList
                Else
                    ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                End If

                RaisePropertyChanged("AvailableServiceTypeLK")
                RaisePropertyChanged("ServiceType_DisplayName")
                RaisePropertyChanged("ServiceType_DisplayName")

                ' Success is checked only after all eight lookups have run, so one failed reply
                ' does not stop the later ones. For example, if only the VAT code reply fails,
                ' VATCodeLK is an empty list and the other seven hold data. This test then sends
                ' control to the False return.
                If Not (_AcademicYearLKReply.Success AndAlso _VATCodeLKReply.Success AndAlso _BursaryLKReply.Success AndAlso _RemissionLKReply.Success AndAlso _DiscountLKReply.Success AndAlso _LedgerCodeLKReply.Success AndAlso _UserLKReply.Success AndAlso _ServiceTypeLKReply.Success) Then
                    ' Clearing the flag makes the next call repeat all eight lookups, including
                    ' the seven that already succeeded, and replace their lists.
                    LookupsLoaded = False
                    Return False
                End If
            Catch
                LookupsLoaded = False
                ' Throw with no argument rethrows the original exception with its stack trace.
                ' Lists assigned before the failing lookup keep their new values until a later
                ' call replaces them, while lists after it keep whatever they held before this
                ' call.
                Throw
            End Try

        End If
        ' True is returned when every lookup succeeded or the lists were already loaded.
        ' False is returned when any lookup reply failed.
        Return True
    End Function
#End Region

End Class
