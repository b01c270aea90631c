' Fills this view model's lookup lists once per instance, one list for each of eleven reference
' sources. Each source is fetched in turn by awaiting a proxy lookup built with UseMaster and
' False and called with an empty string. Each returned model is wrapped in its matching LK view
' model, and the list is assigned to the matching LK property. A change notice is then raised for
' the matching Available property. The LookupsLoaded flag is what stops later calls from running
' the loads again.
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Lookups"

    ''' <summary>
    ''' Returns True on every path, including when some or all lookups failed, so callers cannot
    ''' tell from the result whether the lists hold data.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Once the lists have been loaded, later calls jump straight to the shared return without
        ' contacting any proxy.
        If Me.LookupsLoaded Then GoTo SkipLoad

        ' The flag is set before the first await, so a second call made while these loads are
        ' still running returns True at once, possibly before the lists are assigned. Nothing here
        ' clears the flag, so lookups that failed are not retried by later calls.
        Me.LookupsLoaded = True

        'Lookups
        Dim allactivityrate = Await New ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
        ' The list is built locally and only assigned once it is complete, so a bound view never
        ' sees it half filled. The same build-then-assign pattern repeats for every source below.
        Dim activityratelk As New List(Of LKActivityRateViewModel)
        ' When the lookup fails, the property gets a new empty list rather than Nothing. Bindings
        ' and code that enumerate these properties therefore always get a list.
        If allactivityrate.Success Then
            For Each itm In allactivityrate.ModelList
                activityratelk.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
            Next
            Me.ActivityRateLK = activityratelk
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        ' The notice names the Available property rather than ActivityRateLK, so views bound to
        ' the Available property are told to read it again.
        RaisePropertyChanged("AvailableActivityRateLK")
        ' ConfigureAwait(False) lets the code after each await run on a thread-pool thread. These
        ' property assignments and change notices may therefore be raised away from the thread
        ' that called the method.
        Dim allbursary = Await New BursaryProxy(Me.UseMaster, False).BursaryLookupAsync("").ConfigureAwait(False)
        Dim bursarylk As New List(Of LKBursaryViewModel)
        If allbursary.Success Then
            For Each itm In allbursary.ModelList
                bursarylk.Add(New LKBursaryViewModel With {.LKBursaryModel = itm})
            Next
            Me.BursaryLK = bursarylk
        Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
        End If
        RaisePropertyChanged("AvailableBursaryLK")
        Dim allexamboardcentre = Await New ExamBoardCentreProxy(Me.UseMaster, False).ExamBoardCentreLookupAsync("").ConfigureAwait(False)
        Dim examboardcentrelk As New List(Of LKExamBoardCentreViewModel)
        If allexamboardcentre.Success Then
            For Each itm In allexamboardcentre.ModelList
                examboardcentrelk.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = itm})
            Next
            Me.ExamBoardCentreLK = examboardcentrelk
        Else
            Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
        End If
        RaisePropertyChanged("AvailableExamBoardCentreLK")
        Dim allexamboardgrade = Await New ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)
        Dim examboardgradelk As New List(Of LKExamBoardGradeViewModel)
        If allexamboardgrade.Success Then
            For Each itm In allexamboardgrade.ModelList
                examboardgradelk.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = itm})
            Next
            Me.ExamBoardGradeLK = examboardgradelk
        Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        RaisePropertyChanged("AvailableExamBoardGradeLK")
        Dim allgender = Await New GenderProxy(Me.UseMaster, False).GenderLookupAsync("").ConfigureAwait(False)
        Dim genderlk As New List(Of LKGenderViewModel)
        If allgender.Success Then
            For Each itm In allgender.ModelList
                genderlk.Add(New LKGenderViewModel With {.LKGenderModel = itm})
            Next
            Me.GenderLK = genderlk
        Else
            Me.GenderLK = New List(Of LKGenderViewModel)
        End If
        RaisePropertyChanged("AvailableGenderLK")
        ' Interest source is the only source below that raises a second change notice after its
        ' list is assigned.
        Dim allinterestsource = Await New InterestSourceProxy(Me.UseMaster, False).InterestSourceLookupAsync("").ConfigureAwait(False)
        Dim interestsourcelk As New List(Of LKInterestSourceViewModel)
        If allinterestsource.Success Then
            For Each itm In allinterestsource.ModelList
                interestsourcelk.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = itm})
            Next
            Me.InterestSourceLK = interestsourcelk
        Else
            Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
        End If
        RaisePropertyChanged("AvailableInterestSourceLK")
        ' InterestSource_DisplayName is re-announced as well, so a bound display of the current
        ' interest source is re-read now that the list has been replaced.
        RaisePropertyChanged("InterestSource_DisplayName")
        Dim alltortenixform = Await New TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)
        Dim tortenixformlk As New List(Of LKTortenixFormViewModel)
        If alltortenixform.Success Then
            For Each itm In alltortenixform.ModelList
                tortenixformlk.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})
            Next
            Me.TortenixFormLK = tortenixformlk
        Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        RaisePropertyChanged("AvailableTortenixFormLK")
        ' The proxies are awaited one after another, never in parallel. Total load time is
        ' therefore the sum of all eleven calls, and reordering the blocks changes the order in
        ' which views are refreshed.
        Dim allresourcegroup = Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)
        Dim resourcegrouplk As New List(Of LKResourceGroupViewModel)
        If allresourcegroup.Success Then
            For Each itm In allresourcegroup.ModelList
                resourcegrouplk.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
            Next
            Me.ResourceGroupLK = resourcegrouplk
        Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        RaisePropertyChanged("AvailableResourceGroupLK")
        Dim allservicetype = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
        Dim servicetypelk As New List(Of LKServiceTypeViewModel)
        If allservicetype.Success Then
            For Each itm In allservicetype.ModelList
                servicetypelk.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
            Next
            Me.ServiceTypeLK = servicetypelk
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("AvailableServiceTypeLK")
        Dim allsubject = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
        Dim subjectlk As New List(Of LKSubjectViewModel)
        If allsubject.Success Then
            For Each itm In allsubject.ModelList
                subjectlk.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})
            Next
            Me.SubjectLK = subjectlk
        Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged("AvailableSubjectLK")
        ' The VAT code list is the last one filled, so its change notice is the last refresh
        ' raised before the method returns.
        Dim allvatcode = Await New VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
        Dim vatcodelk As New List(Of LKVATCodeViewModel)
        If allvatcode.Success Then
            For Each itm In allvatcode.ModelList
                vatcodelk.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
            Next
            Me.VATCodeLK = vatcodelk
        Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        RaisePropertyChanged("AvailableVATCodeLK")

' Both the first-load path and the already-loaded path end at this label and share the same
' return.
SkipLoad:
        Return True
    End Function

#End Region


End Class
