' Fills the audition view model's dropdown lookup lists from the data proxies, once per instance.
' Each of ten lookups is fetched in turn. Each returned model is wrapped in its matching lookup
' view model and stored in that lookup's property. Change notifications are then raised so bound
' views refresh. The LookupsLoaded flag is shared state that stops a repeat load.
' LoadLookupsCompletedAsync runs at the end whether or not a load happened.
Option Strict On
Option Explicit On
Imports fin_Common = Tortenix.Xperios.Financial.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Financial.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.RecordCard

Partial Public Class AuditionViewModel
    Implements Tortenix.Xperios.ViewModels.IPupilActivityParentViewModel, Tortenix.Xperios.ViewModels.IActivityServiceViewModel

    #Region " Lookups "

    ''' <summary>
    ''' Awaits each proxy one after another in a fixed order, so earlier lists are assigned and
    ''' announced before later fetches finish. Returns True on every path, even when some or all
    ''' lookups fail, so callers cannot learn of a failure from the result.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await. A second call made while this one is still
        ' awaiting therefore skips the load instead of starting another one. It also means a load
        ' that failed is never retried on this instance.
        If (Not Me.LookupsLoaded) Then
            Me.LookupsLoaded = True

            ' Every proxy here is built with UseMaster and False and queried with the same empty
            ' argument, so all ten lookups share one source setting.
            Dim lk1 = Await (New DataProxy.AcademicYearProxy(Me.UseMaster, False)).AcademicYearLookupAsync("").ConfigureAwait(False)

            ' A new list is built rather than the existing one being cleared, so any view still
            ' bound to the old list keeps it until the property notification below.
            Dim academicYearList As New List(Of LKAcademicYearViewModel)
            If (lk1.Success) Then
                For Each itm As Models.LKAcademicYearModel In lk1.ModelList
                    academicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = itm})

                Next
                Me.AcademicYearLK = academicYearList
            Else
                ' On failure an empty list is assigned, not Nothing, so bindings and code that
                ' enumerates the lookup never meet a null list.
                Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If

            ' The Available list property and the display-name property are both raised after
            ' assignment. Listeners to either one re-read it once the new data is in place.
            Me.RaisePropertyChanged(NameOf(Me.AvailableAcademicYearLK))
            Me.RaisePropertyChanged("AcademicYear_DisplayName")

            Dim lk2 = Await (New DataProxy.ActivityLevelProxy(Me.UseMaster, False)).ActivityLevelLookupAsync("").ConfigureAwait(False)

            Dim activityLevelList As New List(Of LKActivityLevelViewModel)
            If (lk2.Success) Then
                For Each itm As Models.LKActivityLevelModel In lk2.ModelList
                    activityLevelList.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = itm})

                Next
                Me.ActivityLevelLK = activityLevelList
            Else
                Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableActivityLevelLK))
            Me.RaisePropertyChanged("ActivityLevel_DisplayName")

            Dim lk3 = Await (New DataProxy.ActivitySectionProxy(Me.UseMaster, False)).ActivitySectionLookupAsync("").ConfigureAwait(False)

            Dim activitySectionList As New List(Of LKActivitySectionViewModel)
            If (lk3.Success) Then
                For Each itm As Models.LKActivitySectionModel In lk3.ModelList
                    activitySectionList.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = itm})

                Next
                Me.ActivitySectionLK = activitySectionList
            Else
                Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableActivitySectionLK))
            Me.RaisePropertyChanged("ActivitySection_DisplayName")

            ' Exam boards follow the same pattern but raise only the Available list, with no
            ' display-name notification.
            Dim lk4 = Await (New DataProxy.ExamBoardProxy(Me.UseMaster, False)).ExamBoardLookupAsync("").ConfigureAwait(False)

            Dim examBoardList As New List(Of LKExamBoardViewModel)
            If (lk4.Success) Then
                For Each itm As Models.LKExamBoardModel In lk4.ModelList
                    examBoardList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = itm})

                Next
                Me.ExamBoardLK = examBoardList
            Else
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableExamBoardLK))

            ' Genres also raise only their Available list property.
            Dim lk5 = Await (New DataProxy.GenreProxy(Me.UseMaster, False)).GenreLookupAsync("").ConfigureAwait(False)

            Dim genreList As New List(Of LKGenreViewModel)
            If (lk5.Success) Then
                For Each itm As Models.LKGenreModel In lk5.ModelList
                    genreList.Add(New LKGenreViewModel With {.LKGenreModel = itm})

                Next
                Me.GenreLK = genreList
            Else
                Me.GenreLK = New List(Of LKGenreViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableGenreLK))

            ' Ledger codes follow the same fetch, wrap and fallback steps as the lookups above.
            Dim lk6 = Await (New DataProxy.LedgerCodeProxy(Me.UseMaster, False)).LedgerCodeLookupAsync("").ConfigureAwait(False)

            Dim ledgerCodeList As New List(Of LKLedgerCodeViewModel)
            If (lk6.Success) Then
                For Each itm As Models.LKLedgerCodeModel In lk6.ModelList
                    ledgerCodeList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = itm})

                Next
                Me.LedgerCodeLK = ledgerCodeList
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableLedgerCodeLK))
            Me.RaisePropertyChanged("LedgerCode_DisplayName")

            ' One form lookup feeds two display-name properties, so both are raised after the
            ' single list is assigned.
            Dim lk7 = Await (New DataProxy.TortenixFormProxy(Me.UseMaster, False)).TortenixFormLookupAsync("").ConfigureAwait(False)

            Dim tortenixFormList As New List(Of LKTortenixFormViewModel)
            If (lk7.Success) Then
                For Each itm As Models.LKTortenixFormModel In lk7.ModelList
                    tortenixFormList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})

                Next
                Me.TortenixFormLK = tortenixFormList
            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableTortenixFormLK))
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")
            Me.RaisePropertyChanged("AuditionResultForm_DisplayName")

            ' Service types raise both their list and their display-name property.
            Dim lk8 = Await (New DataProxy.ServiceTypeProxy(Me.UseMaster, False)).ServiceTypeLookupAsync("").ConfigureAwait(False)

            Dim serviceTypeList As New List(Of LKServiceTypeViewModel)
            If (lk8.Success) Then
                For Each itm As Models.LKServiceTypeModel In lk8.ModelList
                    serviceTypeList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})

                Next
                Me.ServiceTypeLK = serviceTypeList
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableServiceTypeLK))
            Me.RaisePropertyChanged("ServiceType_DisplayName")

            ' Subjects, like exam boards and genres, raise no display-name notification.
            Dim lk9 = Await (New DataProxy.SubjectProxy(Me.UseMaster, False)).SubjectLookupAsync("").ConfigureAwait(False)

            Dim subjectList As New List(Of LKSubjectViewModel)
            If (lk9.Success) Then
                For Each itm As Models.LKSubjectModel In lk9.ModelList
                    subjectList.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})

                Next
                Me.SubjectLK = subjectList
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableSubjectLK))

            ' VAT codes are the last lookup, so their notification marks the end of the loading
            ' sequence.
            Dim ln10 = Await (New DataProxy.VATCodeProxy(Me.UseMaster, False)).VATCodeLookupAsync("").ConfigureAwait(False)

            Dim vatCodeList As New List(Of LKVATCodeViewModel)
            If (ln10.Success) Then
                For Each itm As Models.LKVATCodeModel In ln10.ModelList
                    vatCodeList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})

                Next
                Me.VATCodeLK = vatCodeList
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(Me.AvailableVATCodeLK))
            Me.RaisePropertyChanged("VATCode_DisplayName")

        End If

        ' Runs on every call, including calls where the lookups were already loaded, so any
        ' follow-up work placed there repeats each time.
        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function

    #End Region

End Class
