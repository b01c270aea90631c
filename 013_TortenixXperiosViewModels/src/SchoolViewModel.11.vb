' Adds to SchoolViewModel one async loader that fills a single lookup list per call, chosen by an
' enum value. Each branch checks whether its list is still Nothing and, if so, builds a proxy with
' Me.UseMaster and calls that proxy's lookup method. It wraps every returned model in a matching
' lookup view model, stores the new list on the class, and raises PropertyChanged so bound
' controls pick it up. A failed reply shows an error and leaves the list Nothing, so a later call
' for the same value tries again.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SchoolViewModel
  Implements IContactTypeViewModel
  Implements IActivityClientViewModel

#Region "School Helper Functions & Sub-Routines"
  ''' <summary>
  ''' Loads at most one lookup per call, selected by ListLookup, so callers needing several lists
  ''' call once per enum value. An enum value with no matching Case falls through the Select and the
  ''' method completes without doing anything. Each branch follows the same pattern, so a new lookup
  ''' is added by copying a branch and swapping the proxy, list property and wrapper types.
  ''' </summary>
  Public Async Function LoadListLookupsAsync(ListLookup As VMSchoolListLookupEnum) As Task
    Select Case ListLookup
      Case VMSchoolListLookupEnum.Activity
        ' The Nothing test caches the list: once a load succeeds, later calls for Activity return
        ' without contacting the proxy again.
        If Me.ActivityLK Is Nothing Then
          Dim ReplyContext = Await New ActivityProxy(Me.UseMaster, False).ActivityLookupAsync("")
          ' On failure ActivityLK is never assigned, so it stays Nothing and the next call with
          ' Activity repeats the request.
          If Not ReplyContext.Success Then
            ' Shows a titled message with the reply's ErrorContext text. No exception is raised,
            ' so the awaiting caller sees normal completion either way.
            BaseViewModel.DisplayErrorMessage("Error Loading Activity Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            ' A new list is created rather than filled in place, because this branch only runs
            ' while the property is Nothing.
            Me.ActivityLK = New List(Of LKActivityViewModel)

            ' Each element of ModelList becomes one wrapper, in the same order. For example, a
            ' reply with 4 models gives ActivityLK a Count of 4.
            For Each PhoneNumberTypeModel In ReplyContext.ModelList
              Me.ActivityLK.Add(New LKActivityViewModel With {.LKActivityModel = PhoneNumberTypeModel})
            Next

            ' Raised once, after the loop, so listeners see the full list in a single change
            ' rather than one notification per item.
            Me.RaisePropertyChanged(NameOf(Me.ActivityLK))
          End If
        End If
      Case VMSchoolListLookupEnum.ServiceType
        If Me.ServiceTypeLK Is Nothing Then
          ' Same pattern as Activity: the ServiceType proxy is built with the shared UseMaster
          ' flag and False, and the call is awaited before the result is checked.
          Dim ReplyContext = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading ServiceType Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)

            ' With 3 models in the reply, ServiceTypeLK ends with 3 LKServiceTypeViewModel items,
            ' each holding one model in LKServiceTypeModel.
            For Each ServiceTypeModel In ReplyContext.ModelList
              Me.ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = ServiceTypeModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.ServiceTypeLK))
          End If
        End If
      Case VMSchoolListLookupEnum.Subject
        If Me.SubjectLK Is Nothing Then
          Dim ReplyContext = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")
          ' A failed Subject reply leaves SubjectLK Nothing, so the branch can run again on a
          ' later call.
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading Subject Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)

            For Each SubjectModel In ReplyContext.ModelList
              Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = SubjectModel})
            Next

            ' Notification is tied to the SubjectLK property name through NameOf, so renaming the
            ' property keeps the event correct.
            Me.RaisePropertyChanged(NameOf(Me.SubjectLK))
          End If
        End If
      Case VMSchoolListLookupEnum.LedgerCode
        If Me.LedgerCodeLK Is Nothing Then
          ' The LedgerCode branch fetches only while LedgerCodeLK is Nothing, so any lists already
          ' loaded are not re-fetched.
          Dim ReplyContext = Await New LedgerCodeProxy(Me.UseMaster, False).LedgerCodeLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading LedgerCode Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)

            For Each LedgerCodeModel In ReplyContext.ModelList
              Me.LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LedgerCodeModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.LedgerCodeLK))
          End If
        End If
      Case VMSchoolListLookupEnum.ActivityCancelReason
        If Me.ActivityCancelReasonLK Is Nothing Then
          ' The cancel-reason lookup has its own proxy and list, and is loaded independently of
          ' ActivityLK.
          Dim ReplyContext = Await New ActivityCancelReasonProxy(Me.UseMaster, False).ActivityCancelReasonLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading ActivityCancelReason Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.ActivityCancelReasonLK = New List(Of LKActivityCancelReasonViewModel)

            For Each ActivityCancelReasonModel In ReplyContext.ModelList
              Me.ActivityCancelReasonLK.Add(New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = ActivityCancelReasonModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.ActivityCancelReasonLK))
          End If
        End If
      Case VMSchoolListLookupEnum.Group
        If Me.GroupLK Is Nothing Then
          ' GroupLK is filled under the same once-only rule; a successful reply with an empty
          ' ModelList still assigns an empty list, which stops further loads.
          Dim ReplyContext = Await New GroupProxy(Me.UseMaster, False).GroupLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading Group Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.GroupLK = New List(Of LKGroupViewModel)

            For Each GroupModel In ReplyContext.ModelList
              Me.GroupLK.Add(New LKGroupViewModel With {.LKGroupModel = GroupModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.GroupLK))
          End If
        End If
      Case VMSchoolListLookupEnum.ActivitySection
        If Me.ActivitySectionLK Is Nothing Then
          ' ActivitySectionLK follows the same flow: await the proxy, report failure, or wrap and
          ' publish the models.
          Dim ReplyContext = Await New ActivitySectionProxy(Me.UseMaster, False).ActivitySectionLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading ActivitySection Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)

            For Each ActivitySectionModel In ReplyContext.ModelList
              Me.ActivitySectionLK.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = ActivitySectionModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.ActivitySectionLK))
          End If
        End If
      Case VMSchoolListLookupEnum.ActivityLevel
        If Me.ActivityLevelLK Is Nothing Then
          ' The ActivityLevel branch reads the same UseMaster property as every other branch, so
          ' all lookups in one call sequence go through the same setting.
          Dim ReplyContext = Await New ActivityLevelProxy(Me.UseMaster, False).ActivityLevelLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading ActivityLevel Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)

            For Each ActivityLevelModel In ReplyContext.ModelList
              Me.ActivityLevelLK.Add(New LKActivityLevelViewModel With {.LKActivityLevelModel = ActivityLevelModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.ActivityLevelLK))
          End If
        End If
      Case VMSchoolListLookupEnum.User
        If Me.UserLK Is Nothing Then
          ' UserLK is loaded through UserProxy and wrapped in LKUserViewModel items, one per
          ' returned model.
          Dim ReplyContext = Await New UserProxy(Me.UseMaster, False).UserLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading User Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.UserLK = New List(Of LKUserViewModel)

            For Each UserModel In ReplyContext.ModelList
              Me.UserLK.Add(New LKUserViewModel With {.LKUserModel = UserModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.UserLK))
          End If
        End If
      Case VMSchoolListLookupEnum.VenueRoom
        If Me.VenueRoomLK Is Nothing Then
          ' The VenueRoom results are published only after the loop completes, like every other
          ' branch.
          Dim ReplyContext = Await New VenueRoomProxy(Me.UseMaster, False).VenueRoomLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading VenueRoom Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.VenueRoomLK = New List(Of LKVenueRoomViewModel)

            For Each VenueRoomModel In ReplyContext.ModelList
              Me.VenueRoomLK.Add(New LKVenueRoomViewModel With {.LKVenueRoomModel = VenueRoomModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.VenueRoomLK))
          End If
        End If
      Case VMSchoolListLookupEnum.LearningDuration
        If Me.LearningDurationLK Is Nothing Then
          ' The LearningDuration list stays Nothing until a successful reply arrives.
          Dim ReplyContext = Await New LearningDurationProxy(Me.UseMaster, False).LearningDurationLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading LearningDuration Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)

            For Each LearningDurationModel In ReplyContext.ModelList
              Me.LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = LearningDurationModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.LearningDurationLK))
          End If
        End If
      Case VMSchoolListLookupEnum.Genre
        If Me.GenreLK Is Nothing Then
          ' Genre results are wrapped in LKGenreViewModel items in the order the proxy returns
          ' them.
          Dim ReplyContext = Await New GenreProxy(Me.UseMaster, False).GenreLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading Genre Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.GenreLK = New List(Of LKGenreViewModel)

            For Each GenreModel In ReplyContext.ModelList
              Me.GenreLK.Add(New LKGenreViewModel With {.LKGenreModel = GenreModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.GenreLK))
          End If
        End If
      Case VMSchoolListLookupEnum.ExamBoard
        If Me.ExamBoardLK Is Nothing Then
          ' ExamBoardLK is assigned only on success, so a failure here does not affect lists
          ' already loaded by earlier calls.
          Dim ReplyContext = Await New ExamBoardProxy(Me.UseMaster, False).ExamBoardLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading ExamBoard Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)

            For Each ExamBoardModel In ReplyContext.ModelList
              Me.ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = ExamBoardModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.ExamBoardLK))
          End If
        End If
      Case VMSchoolListLookupEnum.LeaveReason
        If Me.LeaveReasonLK Is Nothing Then
          ' The LeaveReason branch shows its own error title, so the message names the lookup that
          ' failed.
          Dim ReplyContext = Await New LeaveReasonProxy(Me.UseMaster, False).LeaveReasonLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)

            For Each LeaveReasonModel In ReplyContext.ModelList
              Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = LeaveReasonModel})
            Next

            Me.RaisePropertyChanged(NameOf(Me.LeaveReasonLK))
          End If
        End If
      Case VMSchoolListLookupEnum.AcademicYear
        If Me.AcademicYearLK Is Nothing Then
          ' AcademicYear is the last Case. Any later enum value needs its own branch here, or
          ' calls with that value do nothing.
          Dim ReplyContext = Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("")
          If Not ReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Error Loading AcademicYear Lookup", ReplyContext.ErrorContext.ToString, True)
          Else
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)

            For Each AcademicYearModel In ReplyContext.ModelList
              Me.AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = AcademicYearModel})
            Next

            ' Raised after AcademicYearLK holds every wrapped model, so bindings refresh once with
            ' the complete list.
            Me.RaisePropertyChanged(NameOf(Me.AcademicYearLK))
          End If
        End If

    End Select
  End Function
#End Region


End Class
