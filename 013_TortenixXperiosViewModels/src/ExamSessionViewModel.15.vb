' Fills eight lookup lists for the exam session from their data proxies: academic year, activity
' level, activity section, exam board, ledger code, form, service type and VAT code. Each list is
' fetched in turn and every returned model is wrapped in its LK view model. The result replaces
' the matching property, and change notifications then go out for the list and for its related
' display name. The shared LookupsLoaded flag lets the fetching happen only once per instance,
' while LoadLookupsCompletedAsync runs after every call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    ''' <summary>
    ''' Always returns True, even when a lookup fails; a failed lookup only leaves its list empty.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then

            ' The flag is set before the first Await, so a second call that arrives while this one
            ' is still awaiting skips the fetching and goes straight to LoadLookupsCompletedAsync,
            ' which may run before these lists are filled. Because the flag is set up front, a
            ' failed fetch is never retried by later calls.
            Me.LookupsLoaded = True

            ' With ConfigureAwait(False), the code after each Await, including the
            ' RaisePropertyChanged calls, is not bound to the caller's synchronization context and
            ' may run on a thread-pool thread. The eight fetches run one after another, never in
            ' parallel.
            Dim Reply_AcademicYearLK = Await (New DataProxy.AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)
            ' The list is built locally and assigned whole, so the property changes once instead
            ' of growing item by item while listeners watch it.
            Dim LocalSource_AcademicYearLK As New List(Of LKAcademicYearViewModel)
            If Reply_AcademicYearLK.Success Then
                For Each Item In Reply_AcademicYearLK.ModelList
                    LocalSource_AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Item})
                Next
                Me.AcademicYearLK = LocalSource_AcademicYearLK
            Else
                ' On failure the property gets a fresh empty list instead of keeping an earlier
                ' value, so bound views show zero items rather than stale ones.
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' The notifications come after the assignment, so any listener that re-reads the
            ' property gets the new list.
            Me.RaisePropertyChanged("AvailableAcademicYearLK")
            Me.RaisePropertyChanged("AcademicYear_DisplayName")

            Dim Reply_ActivityLevelLK = Await (New DataProxy.ActivityLevelProxy(UseMaster, False)).ActivityLevelLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_ActivityLevelLK As New List(Of LKActivityLevelViewModel)
            If Reply_ActivityLevelLK.Success Then
                For Each Item In Reply_ActivityLevelLK.ModelList
                    LocalSource_ActivityLevelLK.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = Item})
                Next
                Me.ActivityLevelLK = LocalSource_ActivityLevelLK
            Else
                Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)
            End If
            Me.RaisePropertyChanged("AvailableActivityLevelLK")
            Me.RaisePropertyChanged("ActivityLevel_DisplayName")

            Dim Reply_ActivitySectionLK = Await (New DataProxy.ActivitySectionProxy(UseMaster, False)).ActivitySectionLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_ActivitySectionLK As New List(Of LKActivitySectionViewModel)
            If Reply_ActivitySectionLK.Success Then
                For Each Item In Reply_ActivitySectionLK.ModelList
                    LocalSource_ActivitySectionLK.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = Item})
                Next
                Me.ActivitySectionLK = LocalSource_ActivitySectionLK
            Else
                Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)
            End If
            Me.RaisePropertyChanged("AvailableActivitySectionLK")
            Me.RaisePropertyChanged("ActivitySection_DisplayName")

            Dim Reply_ExamBoardLK = Await (New DataProxy.ExamBoardProxy(UseMaster, False)).ExamBoardLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_ExamBoardLK As New List(Of LKExamBoardViewModel)
            If Reply_ExamBoardLK.Success Then
                For Each Item In Reply_ExamBoardLK.ModelList
                    LocalSource_ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = Item})
                Next
                Me.ExamBoardLK = LocalSource_ExamBoardLK
            Else
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If
            Me.RaisePropertyChanged("AvailableExamBoardLK")
            Me.RaisePropertyChanged("ExamBoard_DisplayName")

            Dim Reply_LedgerCodeLK = Await (New DataProxy.LedgerCodeProxy(UseMaster, False)).LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_LedgerCodeLK As New List(Of LKLedgerCodeViewModel)
            If Reply_LedgerCodeLK.Success Then
                For Each Item In Reply_LedgerCodeLK.ModelList
                    LocalSource_LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = Item})
                Next
                Me.LedgerCodeLK = LocalSource_LedgerCodeLK
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableLedgerCodeLK")
            Me.RaisePropertyChanged("LedgerCode_DisplayName")

            Dim Reply_TortenixFormLK = Await (New DataProxy.TortenixFormProxy(UseMaster, False)).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_TortenixFormLK As New List(Of LKTortenixFormViewModel)
            If Reply_TortenixFormLK.Success Then
                For Each Item In Reply_TortenixFormLK.ModelList
                    LocalSource_TortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = Item})
                Next
                Me.TortenixFormLK = LocalSource_TortenixFormLK
            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            Me.RaisePropertyChanged("AvailableTortenixFormLK")
            ' This section notifies AdditionalInformationForm_DisplayName rather than a
            ' TortenixForm-named property, so a rename on either side must keep this string in
            ' step.
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            Dim Reply_ServiceTypeLK = Await (New DataProxy.ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_ServiceTypeLK As New List(Of LKServiceTypeViewModel)
            If Reply_ServiceTypeLK.Success Then
                For Each Item In Reply_ServiceTypeLK.ModelList
                    LocalSource_ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Item})
                Next
                Me.ServiceTypeLK = LocalSource_ServiceTypeLK
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableServiceTypeLK")
            Me.RaisePropertyChanged("ServiceType_DisplayName")

            Dim Reply_VATCodeLK = Await (New DataProxy.VATCodeProxy(UseMaster, False)).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim LocalSource_VATCodeLK As New List(Of LKVATCodeViewModel)
            If Reply_VATCodeLK.Success Then
                For Each Item In Reply_VATCodeLK.ModelList
                    LocalSource_VATCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = Item})
                Next
                Me.VATCodeLK = LocalSource_VATCodeLK
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")
            Me.RaisePropertyChanged("VATCode_DisplayName")

        End If

        ' This call sits outside the LookupsLoaded check, so it runs on every call to this method,
        ' including calls that fetched nothing.
        Await LoadLookupsCompletedAsync()

        Return True

    End Function

End Class
