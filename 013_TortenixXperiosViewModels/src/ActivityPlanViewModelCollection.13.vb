' Fills this list view model's lookup collections, one per reference table, so bound pickers and
' display-name columns have data to show. LoadLookupsAsync calls ten lookup proxies in turn, each
' built with the collection's UseMaster setting. It wraps every returned model in its matching
' lookup view model and stores the list on a property of this class. After each list is stored it
' raises change notices for the matching Available list and, for most tables, the matching
' display-name property, so views refresh one table at a time. The LookupsLoaded flag makes a
' completed pass run only once per instance.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Always returns True once it finishes; a failed lookup does not change the result, it only
    ''' leaves that table's list empty. The awaits run one after another, so the lists are filled in
    ''' a fixed order and a slow lookup delays every table after it.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Calls after a finished pass return at once without creating any proxies.
        If LookupsLoaded Then Return True
        ' A dependency view model loads nothing: the flag is set and its lookup lists keep
        ' whatever values they already hold.
        If IsDependancyViewModel Then
            LookupsLoaded = True
            Return True
        End If

        ' Every lookup below uses the same constructor arguments and the same filter argument, so
        ' changing the data source means changing all ten calls alike.
        Dim rData = Await (New DataProxy.AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("")
        Dim vms As New List(Of LKAcademicYearViewModel)
        ' ModelList is only read when Success is True.
        If rData.Success Then
            For Each itm In rData.ModelList
                vms.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = itm})
            Next
            Me.AcademicYearLK = vms
        Else
            ' On failure the property gets a new empty list rather than Nothing, so code and
            ' bindings reading AcademicYearLK can enumerate it without a null check.
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' Academic years raise only their Available list and no display-name property; activity
        ' rates below do the same, while the other eight tables raise both.
        RaisePropertyChanged("AvailableAcademicYearLK")

        Dim rActivity = Await (New DataProxy.ActivityProxy(UseMaster, False)).ActivityLookupAsync("")
        Dim vmsActivity As New List(Of LKActivityViewModel)
        If rActivity.Success Then
            For Each itm In rActivity.ModelList
                vmsActivity.Add(New LKActivityViewModel With {.LKActivityModel = itm})
            Next
            Me.ActivityLK = vmsActivity
        Else
            Me.ActivityLK = New List(Of LKActivityViewModel)
        End If
        RaisePropertyChanged("AvailableActivityLK")
        ' The display-name notice follows the assignment of ActivityLK, so a bound display name is
        ' re-read against the new list.
        RaisePropertyChanged("Activity_DisplayName")

        Dim rActivityRate = Await (New DataProxy.ActivityRateProxy(UseMaster, False)).ActivityRateLookupAsync("")
        Dim vmsActivityRate As New List(Of LKActivityRateViewModel)
        If rActivityRate.Success Then
            For Each itm In rActivityRate.ModelList
                vmsActivityRate.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
            Next
            Me.ActivityRateLK = vmsActivityRate
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        RaisePropertyChanged("AvailableActivityRateLK")

        Dim rAudition = Await (New DataProxy.AuditionProxy(UseMaster, False)).AuditionLookupAsync("")
        Dim vmsAudition As New List(Of LKAuditionViewModel)
        If rAudition.Success Then
            For Each itm In rAudition.ModelList
                vmsAudition.Add(New LKAuditionViewModel With {.LKAuditionModel = itm})
            Next
            Me.AuditionLK = vmsAudition
        Else
            Me.AuditionLK = New List(Of LKAuditionViewModel)
        End If
        RaisePropertyChanged("AvailableAuditionLK")
        RaisePropertyChanged("Audition_DisplayName")

        Dim rCentre = Await (New DataProxy.CentreProxy(UseMaster, False)).CentreLookupAsync("")
        Dim vmsCentre As New List(Of LKCentreViewModel)
        If rCentre.Success Then
            For Each itm In rCentre.ModelList
                vmsCentre.Add(New LKCentreViewModel With {.LKCentreModel = itm})
            Next
            Me.CentreLK = vmsCentre
        Else
            Me.CentreLK = New List(Of LKCentreViewModel)
        End If
        RaisePropertyChanged("AvailableCentreLK")
        RaisePropertyChanged("CentreID_DisplayName")

        Dim rEvent = Await (New DataProxy.EventProxy(UseMaster, False)).EventLookupAsync("")
        Dim vmsEvent As New List(Of LKEventViewModel)
        If rEvent.Success Then
            For Each itm In rEvent.ModelList
                vmsEvent.Add(New LKEventViewModel With {.LKEventModel = itm})
            Next
            Me.EventLK = vmsEvent
        Else
            Me.EventLK = New List(Of LKEventViewModel)
        End If
        RaisePropertyChanged("AvailableEventLK")
        RaisePropertyChanged("EventID_DisplayName")

        Dim rExamSession = Await (New DataProxy.ExamSessionProxy(UseMaster, False)).ExamSessionLookupAsync("")
        Dim vmsExamSession As New List(Of LKExamSessionViewModel)
        If rExamSession.Success Then
            For Each itm In rExamSession.ModelList
                vmsExamSession.Add(New LKExamSessionViewModel With {.LKExamSessionModel = itm})
            Next
            Me.ExamSessionLK = vmsExamSession
        Else
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        RaisePropertyChanged("AvailableExamSessionLK")
        RaisePropertyChanged("ExamSession_DisplayName")

        Dim rGroup = Await (New DataProxy.GroupProxy(UseMaster, False)).GroupLookupAsync("")
        Dim vmsGroup As New List(Of LKGroupViewModel)
        If rGroup.Success Then
            For Each itm In rGroup.ModelList
                vmsGroup.Add(New LKGroupViewModel With {.LKGroupModel = itm})
            Next
            Me.GroupLK = vmsGroup
        Else
            Me.GroupLK = New List(Of LKGroupViewModel)
        End If
        RaisePropertyChanged("AvailableGroupLK")
        RaisePropertyChanged("GroupID_DisplayName")

        Dim rLedgerCode = Await (New DataProxy.LedgerCodeProxy(UseMaster, False)).LedgerCodeLookupAsync("")
        Dim vmsLedgerCode As New List(Of LKLedgerCodeViewModel)
        If rLedgerCode.Success Then
            For Each itm In rLedgerCode.ModelList
                vmsLedgerCode.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = itm})
            Next
            Me.LedgerCodeLK = vmsLedgerCode
        Else
            Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        RaisePropertyChanged("AvailableLedgerCodeLK")
        RaisePropertyChanged("LedgerCode_DisplayName")

        Dim rServiceType = Await (New DataProxy.ServiceTypeProxy(UseMaster, False)).ServiceTypeLookupAsync("")
        Dim vmsServiceType As New List(Of LKServiceTypeViewModel)
        If rServiceType.Success Then
            For Each itm In rServiceType.ModelList
                vmsServiceType.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
            Next
            Me.ServiceTypeLK = vmsServiceType
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("AvailableServiceTypeLK")
        RaisePropertyChanged("ServiceType_DisplayName")

        ' VAT codes are the last table loaded, so their lists are the last to be notified.
        Dim rVATCode = Await (New DataProxy.VATCodeProxy(UseMaster, False)).VATCodeLookupAsync("")

        Dim vmsVATCode As New List(Of LKVATCodeViewModel)
        If rVATCode.Success Then
            For Each itm In rVATCode.ModelList
                vmsVATCode.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
            Next
            Me.VATCodeLK = vmsVATCode
        Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        RaisePropertyChanged("AvailableVATCodeLK")
        RaisePropertyChanged("VATCode_DisplayName")
        ' The flag is set only after all ten tables are stored; if a proxy call throws, the
        ' exception leaves the method before this line and the next call repeats the whole load.
        LookupsLoaded = True

        Return True
    End Function
End Class
