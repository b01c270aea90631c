' Loads the event record card's drop-down lookup lists by calling nine lookup proxies one after
' another, each with the same empty-string and False arguments. Each successful reply's ModelList
' is wrapped item by item into the matching LK view model and stored in that lookup's list
' property. A failed reply stores an empty list instead. After each list is stored, change
' notifications are raised for its Available property and for the display-name properties tied to
' it, so bound controls refresh. A flag set on entry makes later calls return True at once.
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Lookups"

    ''' <summary>
    ''' Returns True on every path, including when some or all lookups fail, so the result cannot
    ''' tell the caller whether any list was filled.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True
        ' The flag is set before any await, so a second call made while loading is still in
        ' progress returns True with the lists not yet filled. A lookup that failed is not retried
        ' by later calls, because the flag stays set.
        Me.LookupsLoaded = True

        ' Each proxy call is awaited before the next one starts, so the nine lookups run in
        ' sequence rather than in parallel.
        Dim proxy As New CentreProxy
        ' ConfigureAwait(False) lets the rest of the method resume on a thread-pool thread. The
        ' list assignments and the RaisePropertyChanged calls after each await may therefore run
        ' off the thread that started the call.
        Dim reply = Await proxy.CentreLookupAsync("", False).ConfigureAwait(False)

        ' On failure the list is replaced with an empty one rather than left unset, so each lookup
        ' property holds a list once its step has run.
        If reply.Success Then
            Dim lkList As New List(Of LKCentreViewModel)
            For Each item In reply.ModelList
                ' One view model is created for each returned model, in the order of ModelList.
                ' For example, a reply with three centres yields a three-item CentreLK.
                Dim lkItem As New LKCentreViewModel With {.LKCentreModel = item}
                lkList.Add(lkItem)
            Next
            CentreLK = lkList
        Else
            CentreLK = New List(Of LKCentreViewModel)
        End If
        ' Each display-name notification makes bound views read that value again now that the list
        ' has changed.
        RaisePropertyChanged("AvailableCentreLK")
        RaisePropertyChanged("Centre_DisplayName")
        RaisePropertyChanged("CentreID_DisplayName")


        Dim activitySectionproxy As New ActivitySectionProxy
        Dim activitySectionReply = Await activitySectionproxy.ActivitySectionLookupAsync("", False).ConfigureAwait(False)

        If activitySectionReply.Success Then
            Dim lkList As New List(Of LKActivitySectionViewModel)
            For Each item In activitySectionReply.ModelList
                Dim lkItem As New LKActivitySectionViewModel With {.LKActivitySectionModel = item}
                lkList.Add(lkItem)
            Next
            ActivitySectionLK = lkList
        Else
            ActivitySectionLK = New List(Of LKActivitySectionViewModel)
        End If
        RaisePropertyChanged("AvailableActivitySectionLK")
        RaisePropertyChanged("ActivitySection_DisplayName")
        RaisePropertyChanged("ActivitySection_DisplayName")


        Dim activityLevelproxy As New ActivityLevelProxy
        Dim activityLevelReply = Await activityLevelproxy.ActivityLevelLookupAsync("", False).ConfigureAwait(False)

        If activityLevelReply.Success Then
            Dim lkList As New List(Of LKActivityLevelViewModel)
            For Each item In activityLevelReply.ModelList
                Dim lkItem As New LKActivityLevelViewModel With {.LKActivityLevelModel = item}
                lkList.Add(lkItem)
            Next
            ActivityLevelLK = lkList
        Else
            ActivityLevelLK = New List(Of LKActivityLevelViewModel)
        End If
        RaisePropertyChanged("AvailableActivityLevelLK")
        RaisePropertyChanged("ActivityLevel_DisplayName")
        RaisePropertyChanged("ActivityLevel_DisplayName")


        Dim serviceTypeproxy As New ServiceTypeProxy
        Dim serviceTypeReply = Await serviceTypeproxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)

        If serviceTypeReply.Success Then
            Dim lkList As New List(Of LKServiceTypeViewModel)
            For Each item In serviceTypeReply.ModelList
                Dim lkItem As New LKServiceTypeViewModel With {.LKServiceTypeModel = item}
                lkList.Add(lkItem)
            Next
            ServiceTypeLK = lkList
        Else
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("AvailableServiceTypeLK")
        RaisePropertyChanged("ServiceType_DisplayName")
        RaisePropertyChanged("ServiceType_DisplayName")


        Dim tortenixFormproxy As New TortenixFormProxy
        Dim tortenixFormReply = Await tortenixFormproxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)

        If tortenixFormReply.Success Then
            Dim lkList As New List(Of LKTortenixFormViewModel)
            For Each item In tortenixFormReply.ModelList
                Dim lkItem As New LKTortenixFormViewModel With {.LKTortenixFormModel = item}
                lkList.Add(lkItem)
            Next
            TortenixFormLK = lkList
        Else
            TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        ' The form lookup raises notifications for both TortenixForm_DisplayName and
        ' AdditionalInformationForm_DisplayName.
        RaisePropertyChanged("AvailableTortenixFormLK")
        RaisePropertyChanged("TortenixForm_DisplayName")
        RaisePropertyChanged("AdditionalInformationForm_DisplayName")


        Dim ledgerCodeproxy As New LedgerCodeProxy
        Dim ledgerCodeReply = Await ledgerCodeproxy.LedgerCodeLookupAsync("", False).ConfigureAwait(False)

        If ledgerCodeReply.Success Then
            Dim lkList As New List(Of LKLedgerCodeViewModel)
            For Each item In ledgerCodeReply.ModelList
                Dim lkItem As New LKLedgerCodeViewModel With {.LKLedgerCodeModel = item}
                lkList.Add(lkItem)
            Next
            LedgerCodeLK = lkList
        Else
            LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        RaisePropertyChanged("AvailableLedgerCodeLK")
        RaisePropertyChanged("LedgerCode_DisplayName")
        RaisePropertyChanged("LedgerCode_DisplayName")


        Dim activityCancelReasonproxy As New ActivityCancelReasonProxy
        Dim activityCancelReasonReply = Await activityCancelReasonproxy.ActivityCancelReasonLookupAsync("", False).ConfigureAwait(False)

        If activityCancelReasonReply.Success Then
            Dim lkList As New List(Of LKActivityCancelReasonViewModel)
            For Each item In activityCancelReasonReply.ModelList
                Dim lkItem As New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = item}
                lkList.Add(lkItem)
            Next
            ActivityCancelReasonLK = lkList
        Else
            ActivityCancelReasonLK = New List(Of LKActivityCancelReasonViewModel)
        End If
        RaisePropertyChanged("AvailableActivityCancelReasonLK")
        RaisePropertyChanged("ActivityCancelReason_DisplayName")
        RaisePropertyChanged("ActivityCancelReason_DisplayName")


        ' The user lookup feeds several people fields. After it loads, notifications are raised
        ' for User_DisplayName, CreatedBy_DisplayName and ApprovedBy_DisplayName.
        Dim userproxy As New UserProxy
        Dim userReply = Await userproxy.UserLookupAsync("", False).ConfigureAwait(False)

        If userReply.Success Then
            Dim lkList As New List(Of LKUserViewModel)
            For Each item In userReply.ModelList
                Dim lkItem As New LKUserViewModel With {.LKUserModel = item}
                lkList.Add(lkItem)
            Next
            UserLK = lkList
        Else
            UserLK = New List(Of LKUserViewModel)
        End If
        RaisePropertyChanged("AvailableUserLK")
        RaisePropertyChanged("User_DisplayName")
        RaisePropertyChanged("CreatedBy_DisplayName")
        RaisePropertyChanged("ApprovedBy_DisplayName")


        Dim vATCodeproxy As New VATCodeProxy
        Dim vATCodeReply = Await vATCodeproxy.VATCodeLookupAsync("", False).ConfigureAwait(False)

        If vATCodeReply.Success Then
            Dim lkList As New List(Of LKVATCodeViewModel)
            For Each item In vATCodeReply.ModelList
                Dim lkItem As New LKVATCodeViewModel With {.LKVATCodeModel = item}
                lkList.Add(lkItem)
            Next
            VATCodeLK = lkList
        Else
            VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        RaisePropertyChanged("AvailableVATCodeLK")
        RaisePropertyChanged("VATCode_DisplayName")
        RaisePropertyChanged("VATCode_DisplayName")


        ' The teacher lookup is the last step. Its notifications cover Teacher_DisplayName and
        ' PrimaryTeacherID_DisplayName.
        Dim teacherproxy As New TeacherProxy
        Dim teacherReply = Await teacherproxy.TeacherLookupAsync("", False).ConfigureAwait(False)

        If teacherReply.Success Then
            Dim lkList As New List(Of LKTeacherViewModel)
            For Each item In teacherReply.ModelList
                Dim lkItem As New LKTeacherViewModel With {.LKTeacherModel = item}
                lkList.Add(lkItem)
            Next
            TeacherLK = lkList
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If
        RaisePropertyChanged("AvailableTeacherLK")
        RaisePropertyChanged("Teacher_DisplayName")
        RaisePropertyChanged("PrimaryTeacherID_DisplayName")
        ' This is reached after all nine steps, whatever each reply's Success value was.
        Return True
    End Function

#End Region 'Lookups


End Class
