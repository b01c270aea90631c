' Fills thirteen lookup lists for the group view model from the server and then hands off to
' LoadLookupsCompletedAsync. A single-slot semaphore serialises calls, and the LookupsLoaded flag
' decides whether a call fetches anything. The first caller sets the flag and runs each lookup
' proxy in turn, while later callers skip the fetch. Each lookup follows the same path: a proxy
' built with UseMaster requests the list, each returned model is wrapped in its matching LK view
' model, the list is assigned to its LK property, and change notifications are raised. An
' exception clears the flag so the next call fetches everything again.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "Async Lookups Enumeration"

    ''' <summary>
    ''' Created with an initial and maximum count of one, so only one call at a time can be between
    ''' WaitAsync and Release. It guards the check and set of LookupsLoaded together with the whole
    ''' fetch, which is what stops two overlapping calls from both seeing the flag as False.
    ''' </summary>
    Private ReadOnly _lookupsLoadLock As New System.Threading.SemaphoreSlim(1, 1)

    ''' <summary>
    ''' Returns True whenever it completes, and a failure shows only as an exception. A reply with
    ''' Success set to False does not throw. It leaves that lookup as an empty list, keeps
    ''' LookupsLoaded True so later calls do not retry it, and lets the other lookups still load.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The lock is taken before Try, so the Release in Finally only ever runs once the lock is
        ' actually held.
        Await _lookupsLoadLock.WaitAsync()
        Try

        ' On a call after a successful load this condition is False, so the whole fetch is skipped
        ' and nothing is requested from the server.
        If Not Me.LookupsLoaded Then

            ' The flag is set before the first await. A second call made while this one is
            ' still waiting on the server waits for it to finish before going on to
            ' LoadLookupsCompletedAsync.
            Me.LookupsLoaded = True ' Set this as soon as its safe

            If 1 = 1 Then

                ' Every lookup gets its own new proxy, built from the UseMaster value as it stands
                ' when that proxy is created.
                Dim proxActivityLevel As New ActivityLevelProxy(Me.UseMaster, False)

                ' Because of ConfigureAwait(False), the code after this first await may continue
                ' on a thread-pool thread rather than the caller's thread, and that includes every
                ' RaisePropertyChanged call below. Each lookup is awaited before the next one
                ' starts, so the thirteen requests run one after another, not in parallel.
                Dim replyActivityLevel = Await proxActivityLevel.ActivityLevelLookupAsync("").ConfigureAwait(False)

                Dim lstActivityLevel As New List(Of LKActivityLevelViewModel)

                If replyActivityLevel.Success Then

                    ' Wraps each returned model in a new view model, keeping reply order. A reply
                    ' of three models gives a list of three, and an empty ModelList gives an empty
                    ' list rather than Nothing.
                    For Each itm In replyActivityLevel.ModelList
                        Dim slctvm As New LKActivityLevelViewModel With {.LKActivityLevelModel = itm}
                        lstActivityLevel.Add(slctvm)
                    Next

                    ' The whole list is replaced rather than appended to, so a reload after a
                    ' failed attempt does not duplicate entries.
                    Me.ActivityLevelLK = lstActivityLevel

                Else

                    ' On an unsuccessful reply the property still gets a fresh empty list, so
                    ' bindings see a count of zero instead of Nothing or the previous contents.
                    Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)

                End If

                ' Raised only after the list is assigned, so any handler that reads these
                ' properties sees the new list.
                Me.RaisePropertyChanged("AvailableActivityLevelLK")
                Me.RaisePropertyChanged("ActivityLevel_DisplayName")

                ' The same fetch, wrap, assign and notify sequence repeats for each remaining
                ' lookup. Only the proxy, the view model type and the property names differ.
                Dim proxActivityRate As New ActivityRateProxy(Me.UseMaster, False)

                Dim replyActivityRate = Await proxActivityRate.ActivityRateLookupAsync("").ConfigureAwait(False)

                Dim lstActivityRate As New List(Of LKActivityRateViewModel)

                If replyActivityRate.Success Then

                    For Each itm In replyActivityRate.ModelList
                        Dim slctvm As New LKActivityRateViewModel With {.LKActivityRateModel = itm}
                        lstActivityRate.Add(slctvm)
                    Next

                    Me.ActivityRateLK = lstActivityRate

                Else

                    Me.ActivityRateLK = New List(Of LKActivityRateViewModel)

                End If

                Me.RaisePropertyChanged("AvailableActivityRateLK")
                Me.RaisePropertyChanged("ActivityRate_DisplayName")

                Dim proxActivitySection As New ActivitySectionProxy(Me.UseMaster, False)

                Dim replyActivitySection = Await proxActivitySection.ActivitySectionLookupAsync("").ConfigureAwait(False)

                Dim lstActivitySection As New List(Of LKActivitySectionViewModel)

                If replyActivitySection.Success Then

                    For Each itm In replyActivitySection.ModelList
                        Dim slctvm As New LKActivitySectionViewModel With {.LKActivitySectionModel = itm}
                        lstActivitySection.Add(slctvm)
                    Next

                    Me.ActivitySectionLK = lstActivitySection

                Else

                    Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)

                End If

                Me.RaisePropertyChanged("AvailableActivitySectionLK")
                Me.RaisePropertyChanged("ActivitySection_DisplayName")

                Dim proxCentre As New CentreProxy(Me.UseMaster, False)

                Dim replyCentre = Await proxCentre.CentreLookupAsync("").ConfigureAwait(False)

                Dim lstCentre As New List(Of LKCentreViewModel)

                If replyCentre.Success Then

                    For Each itm In replyCentre.ModelList
                        Dim slctvm As New LKCentreViewModel With {.LKCentreModel = itm}
                        lstCentre.Add(slctvm)
                    Next

                    Me.CentreLK = lstCentre

                Else

                    Me.CentreLK = New List(Of LKCentreViewModel)

                End If

                Me.RaisePropertyChanged("AvailableCentreLK")
                Me.RaisePropertyChanged("CentreID_DisplayName")

                Dim proxDepartment As New DepartmentProxy(Me.UseMaster, False)

                Dim replyDepartment = Await proxDepartment.DepartmentLookupAsync("").ConfigureAwait(False)

                Dim lstDepartment As New List(Of LKDepartmentViewModel)

                If replyDepartment.Success Then

                    For Each itm In replyDepartment.ModelList
                        Dim slctvm As New LKDepartmentViewModel With {.LKDepartmentModel = itm}
                        lstDepartment.Add(slctvm)
                    Next

                    Me.DepartmentLK = lstDepartment

                Else

                    Me.DepartmentLK = New List(Of LKDepartmentViewModel)

                End If

                Me.RaisePropertyChanged("AvailableDepartmentLK")
                Me.RaisePropertyChanged("Department_DisplayName")

                Dim proxGenre As New GenreProxy(Me.UseMaster, False)

                Dim replyGenre = Await proxGenre.GenreLookupAsync("").ConfigureAwait(False)

                Dim lstGenre As New List(Of LKGenreViewModel)

                If replyGenre.Success Then

                    For Each itm In replyGenre.ModelList
                        Dim slctvm As New LKGenreViewModel With {.LKGenreModel = itm}
                        lstGenre.Add(slctvm)
                    Next

                    Me.GenreLK = lstGenre

                Else

                    Me.GenreLK = New List(Of LKGenreViewModel)

                End If

                Me.RaisePropertyChanged("AvailableGenreLK")
                Me.RaisePropertyChanged("Genre_DisplayName")

                Dim proxLedgerCode As New LedgerCodeProxy(Me.UseMaster, False)

                Dim replyLedgerCode = Await proxLedgerCode.LedgerCodeLookupAsync("").ConfigureAwait(False)

                Dim lstLedgerCode As New List(Of LKLedgerCodeViewModel)

                If replyLedgerCode.Success Then

                    For Each itm In replyLedgerCode.ModelList
                        Dim slctvm As New LKLedgerCodeViewModel With {.LKLedgerCodeModel = itm}
                        lstLedgerCode.Add(slctvm)
                    Next

                    Me.LedgerCodeLK = lstLedgerCode

                Else

                    Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)

                End If

                Me.RaisePropertyChanged("AvailableLedgerCodeLK")
                Me.RaisePropertyChanged("LedgerCode_DisplayName")

                Dim proxTortenixForm As New TortenixFormProxy(Me.UseMaster, False)

                Dim replyTortenixForm = Await proxTortenixForm.TortenixFormLookupAsync("").ConfigureAwait(False)

                Dim lstTortenixForm As New List(Of LKTortenixFormViewModel)

                If replyTortenixForm.Success Then

                    For Each itm In replyTortenixForm.ModelList
                        Dim slctvm As New LKTortenixFormViewModel With {.LKTortenixFormModel = itm}
                        lstTortenixForm.Add(slctvm)
                    Next

                    Me.TortenixFormLK = lstTortenixForm

                Else

                    Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)

                End If

                Me.RaisePropertyChanged("AvailableTortenixFormLK")
                ' The form list notifies AdditionalInformationForm_DisplayName, not a name
                ' built from TortenixForm. Renaming either property means changing this string
                ' too.
                Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

                Dim proxReportDiscipline As New ReportDisciplineProxy(Me.UseMaster, False)

                Dim replyReportDiscipline = Await proxReportDiscipline.ReportDisciplineLookupAsync("").ConfigureAwait(False)

                Dim lstReportDiscipline As New List(Of LKReportDisciplineViewModel)

                If replyReportDiscipline.Success Then

                    For Each itm In replyReportDiscipline.ModelList
                        Dim slctvm As New LKReportDisciplineViewModel With {.LKReportDisciplineModel = itm}
                        lstReportDiscipline.Add(slctvm)
                    Next

                    Me.ReportDisciplineLK = lstReportDiscipline

                Else

                    Me.ReportDisciplineLK = New List(Of LKReportDisciplineViewModel)

                End If

                Me.RaisePropertyChanged("AvailableReportDisciplineLK")
                Me.RaisePropertyChanged("ReportDiscipline_DisplayName")

                Dim proxServiceType As New ServiceTypeProxy(Me.UseMaster, False)

                Dim replyServiceType = Await proxServiceType.ServiceTypeLookupAsync("").ConfigureAwait(False)

                Dim lstServiceType As New List(Of LKServiceTypeViewModel)

                If replyServiceType.Success Then

                    For Each itm In replyServiceType.ModelList
                        Dim slctvm As New LKServiceTypeViewModel With {.LKServiceTypeModel = itm}
                        lstServiceType.Add(slctvm)
                    Next

                    Me.ServiceTypeLK = lstServiceType

                Else

                    Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                End If

                Me.RaisePropertyChanged("AvailableServiceTypeLK")
                Me.RaisePropertyChanged("ServiceType_DisplayName")

                Dim proxSubject As New SubjectProxy(Me.UseMaster, False)

                Dim replySubject = Await proxSubject.SubjectLookupAsync("").ConfigureAwait(False)

                Dim lstSubject As New List(Of LKSubjectViewModel)

                If replySubject.Success Then

                    For Each itm In replySubject.ModelList
                        Dim slctvm As New LKSubjectViewModel With {.LKSubjectModel = itm}
                        lstSubject.Add(slctvm)
                    Next

                    Me.SubjectLK = lstSubject

                Else

                    Me.SubjectLK = New List(Of LKSubjectViewModel)

                End If

                ' Subject raises only its Available list notification, with no display-name
                ' notification after it, unlike the other lookups.
                Me.RaisePropertyChanged("AvailableSubjectLK")

                Dim proxTeacher As New TeacherProxy(Me.UseMaster, False)

                Dim replyTeacher = Await proxTeacher.TeacherLookupAsync("").ConfigureAwait(False)

                Dim lstTeacher As New List(Of LKTeacherViewModel)

                If replyTeacher.Success Then

                    For Each itm In replyTeacher.ModelList
                        Dim slctvm As New LKTeacherViewModel With {.LKTeacherModel = itm}
                        lstTeacher.Add(slctvm)
                    Next

                    Me.TeacherLK = lstTeacher

                Else

                    Me.TeacherLK = New List(Of LKTeacherViewModel)

                End If

                Me.RaisePropertyChanged("AvailableTeacherLK")
                Me.RaisePropertyChanged("TeacherID_DisplayName")

                Dim proxVATCode As New VATCodeProxy(Me.UseMaster, False)

                Dim replyVATCode = Await proxVATCode.VATCodeLookupAsync("").ConfigureAwait(False)

                Dim lstVATCode As New List(Of LKVATCodeViewModel)

                If replyVATCode.Success Then

                    For Each itm In replyVATCode.ModelList
                        Dim slctvm As New LKVATCodeViewModel With {.LKVATCodeModel = itm}
                        lstVATCode.Add(slctvm)
                    Next

                    Me.VATCodeLK = lstVATCode

                Else

                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)

                End If

                Me.RaisePropertyChanged("AvailableVATCodeLK")
                Me.RaisePropertyChanged("VATCode_DisplayName")

            End If

        End If

        Catch
            ' If any proxy call throws, the flag is cleared so the next call fetches all thirteen
            ' lists again. Lists assigned before the failure stay in place until that reload
            ' overwrites them.
            Me.LookupsLoaded = False
            ' Throw rethrows the original exception, so LoadLookupsCompletedAsync below is not
            ' reached when a load fails.
            Throw
        Finally
            ' Release runs on success, on failure and on the already-loaded path alike, and always
            ' before LoadLookupsCompletedAsync. That call is therefore not made under the lock,
            ' and a waiting caller can go ahead while it runs.
            _lookupsLoadLock.Release()
        End Try

        ' Runs on every call, including when the lookups were loaded earlier; a concurrent
        ' call reaches this only after the loading call has finished.
        Await LoadLookupsCompletedAsync()

        ' Only reached when no exception escaped. The value is the same for a fresh load and for a
        ' call that skipped the fetch because the lookups were already loaded.
        Return True

    End Function

#End Region

End Class
