' Fills this item's lookup lists from their server proxies, one after another: activities,
' activity rates, languages, forms, prospectuses, resource groups, service types, subjects,
' teachers and VAT codes. The fetch block runs once per instance and is guarded by the
' LookupsLoaded flag. Each reply is turned from its models into wrapper view models, and the
' result is stored in the matching LK property. After each store, change notifications go out for
' the Available list and for any display-name properties that depend on it, so bound controls
' re-read them. The LoadLookupsCompletedAsync hook is then awaited on every call, whether or not
' the fetches ran.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Dieses Modul enthält die Lookup-bezogene Funktionalität der ProspectusItemViewModel-Klasse.
''' </summary>
Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    ''' <summary>
    ''' Awaits the ten proxy calls strictly in sequence, so the total wait is the sum of all round
    ''' trips. The result is True on every path, even when some or all lookups report failure, so
    ''' callers cannot use it to detect a failed fetch.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call that arrives while these
            ' fetches are still running skips the whole block instead of sending another set of
            ' requests.
            LookupsLoaded = True

            'ActivityProxy
            Dim tActivityLK As ServerLKModelListReplyContext(Of LKActivityModel) = Await New DataProxy.ActivityProxy(UseMaster, False).ActivityLookupAsync("").ConfigureAwait(False)
            ' Wraps each reply model in its own view model and keeps the server's order. For
            ' example, a reply with three activities yields a three-entry list in the same order.
            Dim lActivityLK As New List(Of LKActivityViewModel)
            ' Success is checked before ModelList is read, so a failed reply never reaches the
            ' loop.
            If tActivityLK.Success Then
                For Each itm As LKActivityModel In tActivityLK.ModelList
                    lActivityLK.Add(New LKActivityViewModel With {.LKActivityModel = itm})
                Next
                ActivityLK = lActivityLK
            Else
                ' On failure the property gets a fresh empty list instead of keeping an earlier
                ' value, so bindings show no choices rather than Nothing.
                ActivityLK = New List(Of LKActivityViewModel)
            End If
            ' ConfigureAwait(False) on the awaits lets this code continue on a thread-pool thread,
            ' so these notifications are not guaranteed to be raised on the UI thread.
            RaisePropertyChanged("AvailableActivityLK")
            ' The notified names are dependent properties, not ActivityLK itself, so any binding
            ' on the list or on the activity's display text refreshes once the list is replaced.
            RaisePropertyChanged("Activity_DisplayName")
            'ActivityRateProxy
            Dim tActivityRateLK As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New DataProxy.ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
            Dim lActivityRateLK As New List(Of LKActivityRateViewModel)
            If tActivityRateLK.Success Then
                For Each itm As LKActivityRateModel In tActivityRateLK.ModelList
                    lActivityRateLK.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
                Next
                ' The whole list is replaced in one assignment, so readers never see a half-filled
                ' list.
                ActivityRateLK = lActivityRateLK
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged("AvailableActivityRateLK")
            ' All four activity-rate slots resolve their display names against this one shared
            ' list, so each of the four is refreshed.
            RaisePropertyChanged("ActivityRate1_DisplayName")
            RaisePropertyChanged("ActivityRate2_DisplayName")
            RaisePropertyChanged("ActivityRate3_DisplayName")
            RaisePropertyChanged("ActivityRate4_DisplayName")
            'LanguageProxy
            Dim tLanguageLK As ServerLKModelListReplyContext(Of LKLanguageModel) = Await New DataProxy.LanguageProxy(UseMaster, False).LanguageLookupAsync("").ConfigureAwait(False)
            Dim lLanguageLK As New List(Of LKLanguageViewModel)
            If tLanguageLK.Success Then
                For Each itm As LKLanguageModel In tLanguageLK.ModelList
                    lLanguageLK.Add(New LKLanguageViewModel With {.LKLanguageModel = itm})
                Next
                LanguageLK = lLanguageLK
            Else
                LanguageLK = New List(Of LKLanguageViewModel)
            End If
            ' Only the Available list is notified here, because no display-name property in this
            ' method depends on the language list.
            RaisePropertyChanged("AvailableLanguageLK")
            'TortenixFormProxy
            Dim tTortenixFormLK As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New DataProxy.TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim lTortenixFormLK As New List(Of LKTortenixFormViewModel)
            If tTortenixFormLK.Success Then
                For Each itm As LKTortenixFormModel In tTortenixFormLK.ModelList
                    lTortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})
                Next
                ' One form list serves both the additional-information form and the
                ' hire-information form.
                TortenixFormLK = lTortenixFormLK
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            ' Both form display names read from the same list, so both are refreshed after it
            ' changes.
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")
            RaisePropertyChanged("HireInformationForm_DisplayName")
            'ProspectusProxy
            Dim tProspectusLK As ServerLKModelListReplyContext(Of LKProspectusModel) = Await New DataProxy.ProspectusProxy(UseMaster, False).ProspectusLookupAsync("").ConfigureAwait(False)
            Dim lProspectusLK As New List(Of LKProspectusViewModel)
            If tProspectusLK.Success Then
                For Each itm As LKProspectusModel In tProspectusLK.ModelList
                    lProspectusLK.Add(New LKProspectusViewModel With {.LKProspectusModel = itm})
                Next
                ProspectusLK = lProspectusLK
            Else
                ProspectusLK = New List(Of LKProspectusViewModel)
            End If
            ' The prospectus lookup follows the same pattern: fetch, wrap, replace, then notify
            ' both the list and its display name.
            RaisePropertyChanged("AvailableProspectusLK")
            RaisePropertyChanged("Prospectus_DisplayName")
            'ResourceGroupProxy
            Dim tResourceGroupLK As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await New DataProxy.ResourceGroupProxy(UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)
            Dim lResourceGroupLK As New List(Of LKResourceGroupViewModel)
            If tResourceGroupLK.Success Then
                For Each itm As LKResourceGroupModel In tResourceGroupLK.ModelList
                    lResourceGroupLK.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
                Next
                ResourceGroupLK = lResourceGroupLK
            Else
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")
            'ServiceTypeProxy
            Dim tServiceTypeLK As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New DataProxy.ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim lServiceTypeLK As New List(Of LKServiceTypeViewModel)
            If tServiceTypeLK.Success Then
                For Each itm As LKServiceTypeModel In tServiceTypeLK.ModelList
                    lServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
                Next
                ServiceTypeLK = lServiceTypeLK
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            ' The service type list and its display name are notified together, matching the other
            ' single-field lookups.
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")
            'SubjectProxy
            Dim tSubjectLK As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New DataProxy.SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
            Dim lSubjectLK As New List(Of LKSubjectViewModel)
            If tSubjectLK.Success Then
                For Each itm As LKSubjectModel In tSubjectLK.ModelList
                    lSubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})
                Next
                SubjectLK = lSubjectLK
            Else
                SubjectLK = New List(Of LKSubjectViewModel)
            End If
            ' As with languages, only the Available list is notified for subjects.
            RaisePropertyChanged("AvailableSubjectLK")
            'TeacherProxy
            Dim tTeacherLK As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New DataProxy.TeacherProxy(UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)
            Dim lTeacherLK As New List(Of LKTeacherViewModel)
            If tTeacherLK.Success Then
                For Each itm As LKTeacherModel In tTeacherLK.ModelList
                    lTeacherLK.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})
                Next
                TeacherLK = lTeacherLK
            Else
                TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged("AvailableTeacherLK")
            ' The teacher's display name is tied to TeacherID, so it is re-read from the new
            ' teacher list.
            RaisePropertyChanged("TeacherID_DisplayName")
            'VATCodeProxy
            Dim tVATCodeLK As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New DataProxy.VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
            Dim lVATCodeLK As New List(Of LKVATCodeViewModel)
            If tVATCodeLK.Success Then
                For Each itm As LKVATCodeModel In tVATCodeLK.ModelList
                    lVATCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
                Next
                VATCodeLK = lVATCodeLK
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            ' VAT codes are the last of the ten fetches, so once this notification fires, every
            ' lookup list has been assigned.
            RaisePropertyChanged("VATCode_DisplayName")
        End If

        'Additional Lookups
        Await LoadLookupsCompletedAsync()

        ' The completion hook above sits outside the If, so it also runs on repeat calls that
        ' skipped the fetches. True is returned whatever the individual lookups reported.
        Return True
    End Function

End Class
