' Loads the lookup lists behind the event's reference fields: academic year, cancel reason, level,
' section, centre, ledger code, form, report discipline, service type, teacher, user and VAT code.
' Each list is fetched through its own proxy, one after another, and each returned model is
' wrapped in its lookup view model. The result is stored in the matching LK property, and change
' notifications refresh the bound UI. LookupsLoaded stops the fetches from repeating on later
' calls. LoadLookupsCompletedAsync runs after every call, whether or not anything was fetched.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


    ''' <summary>
    ''' Returns True whenever it completes, even if some fetches failed. A failed fetch shows up
    ''' only as an empty lookup list, never in the return value.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first Await, so a second call made while the first is still
        ' fetching skips the block instead of loading twice. A fetch that failed is not retried by
        ' a later call, because the flag stays True and that list stays empty.
        If LookupsLoaded = False Then
        LookupsLoaded = True

#Region "AcademicYear"
        ' Every proxy is built with UseMaster and False, and its lookup is called with an empty
        ' string. ConfigureAwait(False) lets the rest of the method, including the property
        ' assignments and change notifications below, continue on a thread-pool thread rather than
        ' the caller's context.
        Dim LKAcademicYearLF As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync(""
        ).ConfigureAwait(False)
        ' Only Success is checked. On success, each model is wrapped in order, so the list matches
        ' the order of ModelList.
        If LKAcademicYearLF.Success = True Then
            Dim LKAcademicYearLVMList As New List(Of LKAcademicYearViewModel)
            For Each LKAcademicYear As LKAcademicYearModel In LKAcademicYearLF.ModelList
                LKAcademicYearLVMList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = LKAcademicYear})
            Next
            ' A new list is assigned rather than the old one being filled, so code holding the
            ' previous list never sees a partly built one.
            AcademicYearLK = LKAcademicYearLVMList
        Else
            ' A failed reply gives an empty list rather than Nothing, so anything reading
            ' AcademicYearLK afterwards gets a usable, empty sequence.
            AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' The notification names the Available… property, not AcademicYearLK itself. The display
        ' name is raised as well because its text is looked up from this list.
        RaisePropertyChanged("AvailableAcademicYearLK")
        RaisePropertyChanged("AcademicYear_DisplayName")
#End Region

#Region "ActivityCancelReason"
        ' The same fetch, wrap, assign and notify pattern repeats for each lookup below. Because
        ' each region awaits before the next starts, the lists load one at a time in the order
        ' written.
        Dim LKActivityCancelReasonLF As ServerLKModelListReplyContext(Of LKActivityCancelReasonModel) = Await New ActivityCancelReasonProxy(UseMaster, False).ActivityCancelReasonLookupAsync(""
        ).ConfigureAwait(False)
        If LKActivityCancelReasonLF.Success = True Then
            Dim LKActivityCancelReasonLVMList As New List(Of LKActivityCancelReasonViewModel)
            For Each LKActivityCancelReason As LKActivityCancelReasonModel In LKActivityCancelReasonLF.ModelList
                LKActivityCancelReasonLVMList.Add(New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = LKActivityCancelReason})
            Next
            ' Failure handling is the same as for the academic year: on failure the list is empty,
            ' not Nothing.
            ActivityCancelReasonLK = LKActivityCancelReasonLVMList
        Else
            ActivityCancelReasonLK = New List(Of LKActivityCancelReasonViewModel)
        End If
        RaisePropertyChanged("AvailableActivityCancelReasonLK")
        RaisePropertyChanged("ActivityCancelReason_DisplayName")
#End Region

#Region "ActivityLevel"
        ' If any proxy call throws, the exception leaves the method. LookupsLoaded stays True, and
        ' the lists for this and later regions keep whatever they held before.
        Dim LKActivityLevelLF As ServerLKModelListReplyContext(Of LKActivityLevelModel) = Await New ActivityLevelProxy(UseMaster, False).ActivityLevelLookupAsync(""
        ).ConfigureAwait(False)
        If LKActivityLevelLF.Success = True Then
            Dim LKActivityLevelLVMList As New List(Of LKActivityLevelViewModel)
            For Each LKActivityLevel As LKActivityLevelModel In LKActivityLevelLF.ModelList
                LKActivityLevelLVMList.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = LKActivityLevel})
            Next
            ActivityLevelLK = LKActivityLevelLVMList
        Else
            ActivityLevelLK = New List(Of LKActivityLevelViewModel)
        End If
        RaisePropertyChanged("AvailableActivityLevelLK")
        RaisePropertyChanged("ActivityLevel_DisplayName")
#End Region

#Region "ActivitySection"
        Dim LKActivitySectionLF As ServerLKModelListReplyContext(Of LKActivitySectionModel) = Await New ActivitySectionProxy(UseMaster, False).ActivitySectionLookupAsync(""
        ).ConfigureAwait(False)
        If LKActivitySectionLF.Success = True Then
            Dim LKActivitySectionLVMList As New List(Of LKActivitySectionViewModel)
            For Each LKActivitySection As LKActivitySectionModel In LKActivitySectionLF.ModelList
                LKActivitySectionLVMList.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = LKActivitySection})
            Next
            ActivitySectionLK = LKActivitySectionLVMList
        Else
            ActivitySectionLK = New List(Of LKActivitySectionViewModel)
        End If
        RaisePropertyChanged("AvailableActivitySectionLK")
        RaisePropertyChanged("ActivitySection_DisplayName")
#End Region

#Region "Centre"
        ' The centre list backs the CentreID field, which is why CentreID_DisplayName is the one
        ' refreshed below.
        Dim LKCentreLF As ServerLKModelListReplyContext(Of LKCentreModel) = Await New CentreProxy(UseMaster, False).CentreLookupAsync(""
        ).ConfigureAwait(False)
        If LKCentreLF.Success = True Then
            Dim LKCentreLVMList As New List(Of LKCentreViewModel)
            For Each LKCentre As LKCentreModel In LKCentreLF.ModelList
                LKCentreLVMList.Add(New LKCentreViewModel With {.LKCentreModel = LKCentre})
            Next
            CentreLK = LKCentreLVMList
        Else
            CentreLK = New List(Of LKCentreViewModel)
        End If
        RaisePropertyChanged("AvailableCentreLK")
        RaisePropertyChanged("CentreID_DisplayName")
#End Region

#Region "LedgerCode"
        ' The ledger code follows the same pattern, and LedgerCode_DisplayName is refreshed once
        ' the list is set.
        Dim LKLedgerCodeLF As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync(""
        ).ConfigureAwait(False)
        If LKLedgerCodeLF.Success = True Then
            Dim LKLedgerCodeLVMList As New List(Of LKLedgerCodeViewModel)
            For Each LKLedgerCode As LKLedgerCodeModel In LKLedgerCodeLF.ModelList
                LKLedgerCodeLVMList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LKLedgerCode})
            Next
            LedgerCodeLK = LKLedgerCodeLVMList
        Else
            LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        RaisePropertyChanged("AvailableLedgerCodeLK")
        RaisePropertyChanged("LedgerCode_DisplayName")
#End Region

#Region "TortenixForm"
        ' The TortenixForm lookup is the only one whose display-name notification targets a field
        ' with a different name, as the comment below notes.
        Dim LKTortenixFormLF As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync(""
        ).ConfigureAwait(False)
        If LKTortenixFormLF.Success = True Then
            Dim LKTortenixFormLVMList As New List(Of LKTortenixFormViewModel)
            For Each LKTortenixForm As LKTortenixFormModel In LKTortenixFormLF.ModelList
                LKTortenixFormLVMList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKTortenixForm})
            Next
            TortenixFormLK = LKTortenixFormLVMList
        Else
            TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        RaisePropertyChanged("AvailableTortenixFormLK")
        ' The TortenixForm list backs the AdditionalInformationForm field, so that field's display
        ' name is refreshed here.
        RaisePropertyChanged("AdditionalInformationForm_DisplayName")
#End Region

#Region "ReportDiscipline"
        ' Report discipline options follow the same single fetch, and a failure still yields an
        ' empty list.
        Dim LKReportDisciplineLF As ServerLKModelListReplyContext(Of LKReportDisciplineModel) = Await New ReportDisciplineProxy(UseMaster, False).ReportDisciplineLookupAsync(""
        ).ConfigureAwait(False)
        If LKReportDisciplineLF.Success = True Then
            Dim LKReportDisciplineLVMList As New List(Of LKReportDisciplineViewModel)
            For Each LKReportDiscipline As LKReportDisciplineModel In LKReportDisciplineLF.ModelList
                LKReportDisciplineLVMList.Add(New LKReportDisciplineViewModel With {.LKReportDisciplineModel = LKReportDiscipline})
            Next
            ReportDisciplineLK = LKReportDisciplineLVMList
        Else
            ReportDisciplineLK = New List(Of LKReportDisciplineViewModel)
        End If
        RaisePropertyChanged("AvailableReportDisciplineLK")
        RaisePropertyChanged("ReportDiscipline_DisplayName")
#End Region

#Region "ServiceType"
        ' Service types load next. The ServiceType_DisplayName notification follows the list
        ' assignment so the display name resolves against the new list.
        Dim LKServiceTypeLF As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync(""
        ).ConfigureAwait(False)
        If LKServiceTypeLF.Success = True Then
            Dim LKServiceTypeLVMList As New List(Of LKServiceTypeViewModel)
            For Each LKServiceType As LKServiceTypeModel In LKServiceTypeLF.ModelList
                LKServiceTypeLVMList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = LKServiceType})
            Next
            ServiceTypeLK = LKServiceTypeLVMList
        Else
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("AvailableServiceTypeLK")
        RaisePropertyChanged("ServiceType_DisplayName")
#End Region

#Region "Teacher"
        ' The teacher list backs PrimaryTeacherID, so that field's display name is refreshed below
        ' rather than one named after the lookup.
        Dim LKTeacherLF As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync(""
        ).ConfigureAwait(False)
        If LKTeacherLF.Success = True Then
            Dim LKTeacherLVMList As New List(Of LKTeacherViewModel)
            For Each LKTeacher As LKTeacherModel In LKTeacherLF.ModelList
                LKTeacherLVMList.Add(New LKTeacherViewModel With {.LKTeacherModel = LKTeacher})
            Next
            TeacherLK = LKTeacherLVMList
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If
        RaisePropertyChanged("AvailableTeacherLK")
        RaisePropertyChanged("PrimaryTeacherID_DisplayName")
#End Region

#Region "User"
        ' One user list serves two fields, CreatedBy and ApprovedBy, which is why two display-name
        ' notifications follow.
        Dim LKUserLF As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(UseMaster, False).UserLookupAsync(""
        ).ConfigureAwait(False)
        If LKUserLF.Success = True Then
            Dim LKUserLVMList As New List(Of LKUserViewModel)
            For Each LKUser As LKUserModel In LKUserLF.ModelList
                LKUserLVMList.Add(New LKUserViewModel With {.LKUserModel = LKUser})
            Next
            UserLK = LKUserLVMList
        Else
            UserLK = New List(Of LKUserViewModel)
        End If
        RaisePropertyChanged("AvailableUserLK")
        RaisePropertyChanged("CreatedBy_DisplayName")
        ' Raising only CreatedBy_DisplayName would leave the ApprovedBy text stale until something
        ' else refreshed it.
        RaisePropertyChanged("ApprovedBy_DisplayName")
#End Region

#Region "VATCode"
        ' The VAT code is the last lookup. Once it is assigned, every list in this method has been
        ' set, either to fetched items or to an empty list.
        Dim LKVATCodeLF As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync(""
        ).ConfigureAwait(False)
        If LKVATCodeLF.Success = True Then
            Dim LKVATCodeLVMList As New List(Of LKVATCodeViewModel)
            For Each LKVATCode As LKVATCodeModel In LKVATCodeLF.ModelList
                LKVATCodeLVMList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = LKVATCode})
            Next
            VATCodeLK = LKVATCodeLVMList
        Else
            VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        RaisePropertyChanged("AvailableVATCodeLK")
        RaisePropertyChanged("VATCode_DisplayName")
#End Region
        End If

        ' This runs outside the LookupsLoaded block, so it is awaited on every call, including
        ' calls that fetched nothing. It runs only after every list assignment above has finished.
        Await LoadLookupsCompletedAsync()
        ' True is returned unconditionally here, so callers cannot use it to tell a fresh load
        ' from a skipped one.
        Return True

    End Function

End Class
