' Fills the lookup lists that pupil activity screens bind to, one list per call, chosen by a
' VMPupilActivityListLookupEnum value. Each branch asks its own data proxy for the lookup, wraps
' every returned model in its LK view model, stores the new list in the matching LK property and
' then raises a property change notice so bindings read it again. The LK properties are the shared
' state: each starts as Nothing, and a caller must await the load for a list before expecting its
' property to hold items. Different lists are loaded by separate calls, and a call never touches
' any property but its own.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
  Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
  Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel


  ''' <summary>
  ''' Loads the one lookup list named by ListLookup and wraps each model row in its matching LK
  ''' view model. Enum values with no Case here do nothing. A result with Success False is shown
  ''' through DisplayErrorMessage, and the returned task still completes without error. A caller
  ''' can only tell the load failed because the property is still Nothing.
  ''' </summary>
  Public Async Function LoadListLookupsAsync(ListLookup As VMPupilActivityListLookupEnum) As Task
    ' Select Case runs only the first Case whose value equals ListLookup. The branches share no
    ' state, so their order here changes nothing, but a value listed twice would only ever reach
    ' its first branch.
    Select Case ListLookup
      Case VMPupilActivityListLookupEnum.AcademicYear
        ' Nothing is the only "not loaded yet" marker. After a successful load the list is kept
        ' for the life of this instance and this method never fetches it again, even if it is
        ' empty. Two overlapping calls for the same list both see Nothing across the Await and
        ' both fetch, and whichever finishes last is the list that stays.
        If Me.AcademicYearLK Is Nothing Then
          ' A fresh proxy is made for this single fetch and is not kept on this instance. The
          ' Await hands control back to the caller, so anything the caller runs without awaiting
          ' this task may still find AcademicYearLK Nothing.
          Dim RC = Await New AcademicYearProxy().AcademicYearLookupAsync("")
          ' Success is checked before ModelList is touched, so ModelList is only ever read from
          ' a successful result.
          If RC.Success = False Then
            ' The title names the failing list and ErrorContext is turned into text for the
            ' detail; every Case uses this same call shape with only the title changed.
            DisplayErrorMessage("Error Loading AcademicYear Lookup", RC.ErrorContext.ToString, True)
            ' Leaving here keeps AcademicYearLK as Nothing, so the next call for this list tries
            ' the fetch again. No change notice is raised for a list that was never built.
            Exit Function
          Else
            ' A plain List(Of T) raises no collection-change events, so bound controls cannot
            ' see the items added below. They only pick them up from the RaisePropertyChanged
            ' calls after the loop, which is why those calls come after the fill and not before.
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
            ' An empty ModelList gives an empty list that is not Nothing. That counts as loaded,
            ' so this method will not fetch it again.
            For Each LKModel As LKAcademicYearModel In RC.ModelList
              ' Each model gets exactly one new view model that holds it through the
              ' LKAcademicYearModel property, so a ModelList of three models gives three entries
              ' here, in the order ModelList yields them.
              Me.AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = LKModel})
            Next
          End If
          ' These names are plain strings and must match the property names exactly. A misspelt
          ' name still compiles, but the screen keeps showing the old value.
          Me.RaisePropertyChanged("AcademicYearLK")
          ' AvailableAcademicYearLK is announced as well, so anything bound to it reads again
          ' now that AcademicYearLK is filled. Without this line that binding keeps whatever it
          ' showed before this load.
          Me.RaisePropertyChanged("AvailableAcademicYearLK")
        End If

      ' Every later Case repeats the AcademicYear steps with its own proxy, list type and
      ' property name. A new lookup needs all four parts: the Nothing check, the early exit on
      ' failure, the fill, and the notice after the fill.
      Case VMPupilActivityListLookupEnum.Audition
        ' When AuditionLK is already set, this whole Case does nothing and, because no Await is
        ' reached, the returned task is already complete; calling again is a cheap way to make
        ' sure the list is there.
        If Me.AuditionLK Is Nothing Then
          ' RC is declared inside this If block and typed from what AuditionLookupAsync returns,
          ' so each Case can reuse the name RC for its own result type without a clash.
          Dim RC = Await New AuditionProxy().AuditionLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Audition Lookup", RC.ErrorContext.ToString, True)
            ' In an Async Function that returns Task, Exit Function completes the task normally,
            ' which is why the caller's Await does not throw after a failed load.
            Exit Function
          Else
            Me.AuditionLK = New List(Of LKAuditionViewModel)
            For Each LKModel As LKAuditionModel In RC.ModelList
              Me.AuditionLK.Add(New LKAuditionViewModel With {.LKAuditionModel = LKModel})
            Next
          End If
          ' Audition and every case below it raise only their own property. Only AcademicYear
          ' and AcademicYearTerm also have an Available companion to announce.
          Me.RaisePropertyChanged("AuditionLK")
        End If
      ' Each Case tests and fills only its own property, so loading LeaveReason leaves every other
      ' list as it was, whether loaded or not.
      Case VMPupilActivityListLookupEnum.LeaveReason
        If Me.LeaveReasonLK Is Nothing Then
          ' If LeaveReasonLookupAsync throws instead of returning Success False, the Await
          ' rethrows it, the returned task faults, no message is shown here, and LeaveReasonLK
          ' stays Nothing so a later call tries again.
          Dim RC = Await New LeaveReasonProxy().LeaveReasonLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading LeaveReason Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            For Each LKModel As LKLeaveReasonModel In RC.ModelList
              Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = LKModel})
            Next
          End If
          ' Once a load has finished, later calls skip this block, so this notice is raised once
          ' per instance unless two calls overlap.
          Me.RaisePropertyChanged("LeaveReasonLK")
        End If
      Case VMPupilActivityListLookupEnum.LedgerCode
        If Me.LedgerCodeLK Is Nothing Then
          ' Every Case passes the same literal argument to its lookup call, so a caller of this
          ' method cannot change what is requested for any list.
          Dim RC = Await New LedgerCodeProxy().LedgerCodeLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading LedgerCode Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            ' The new list is stored in the property before the loop runs. If anything in the loop
            ' throws, LedgerCodeLK keeps the partly filled list, no notice is raised, and the
            ' Nothing check stops any later call from fetching it again.
            Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            For Each LKModel As LKLedgerCodeModel In RC.ModelList
              Me.LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("LedgerCodeLK")
        End If
      Case VMPupilActivityListLookupEnum.ActivityRate
        If Me.ActivityRateLK Is Nothing Then
          Dim RC = Await New ActivityRateProxy().ActivityRateLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ActivityRate Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
            For Each LKModel As LKActivityRateModel In RC.ModelList
              ' The With initializer assigns LKActivityRateModel only after the constructor has
              ' run, so the view model's constructor cannot see the model; anything it needs from
              ' the model must be read through the property afterwards.
              Me.ActivityRateLK.Add(New LKActivityRateViewModel With {.LKActivityRateModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ActivityRateLK")
        End If
      Case VMPupilActivityListLookupEnum.VATCode
        ' For example, a first call whose fetch fails shows the message and leaves VATCodeLK
        ' Nothing; a second call that gets zero models sets an empty list and raises the notice; a
        ' third call finds that empty list and returns at once.
        If Me.VATCodeLK Is Nothing Then
          Dim RC = Await New VATCodeProxy().VATCodeLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading VATCode Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            For Each LKModel As LKVATCodeModel In RC.ModelList
              Me.VATCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("VATCodeLK")
        End If
      Case VMPupilActivityListLookupEnum.User
        If Me.UserLK Is Nothing Then
          ' Awaiting without ConfigureAwait resumes on the captured context when there is one, so
          ' a call started on the UI thread fills UserLK and raises its notice back on that
          ' thread.
          Dim RC = Await New UserProxy().UserLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading User Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.UserLK = New List(Of LKUserViewModel)
            For Each LKModel As LKUserModel In RC.ModelList
              Me.UserLK.Add(New LKUserViewModel With {.LKUserModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("UserLK")
        End If
      Case VMPupilActivityListLookupEnum.DiscountCode
        If Me.DiscountCodeLK Is Nothing Then
          Dim RC = Await New DiscountCodeProxy().DiscountCodeLookupAsync("")
          If RC.Success = False Then
            ' Every Case passes True as the last argument, so every lookup failure is reported in
            ' the same way whichever list failed.
            DisplayErrorMessage("Error Loading DiscountCode Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            For Each LKModel As LKDiscountCodeModel In RC.ModelList
              Me.DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("DiscountCodeLK")
        End If
      Case VMPupilActivityListLookupEnum.Bursary
        If Me.BursaryLK Is Nothing Then
          Dim RC = Await New BursaryProxy().BursaryLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Bursary Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
            For Each LKModel As LKBursaryModel In RC.ModelList
              Me.BursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("BursaryLK")
        End If
      ' Event is a Visual Basic keyword, but after the dot of a qualified name it is read as the
      ' enum member, so no brackets are needed here.
      Case VMPupilActivityListLookupEnum.Event
        If Me.EventLK Is Nothing Then
          Dim RC = Await New EventProxy().EventLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Event Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.EventLK = New List(Of LKEventViewModel)
            For Each LKModel As LKEventModel In RC.ModelList
              Me.EventLK.Add(New LKEventViewModel With {.LKEventModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("EventLK")
        End If
      Case VMPupilActivityListLookupEnum.ExamBoard
        If Me.ExamBoardLK Is Nothing Then
          Dim RC = Await New ExamBoardProxy().ExamBoardLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ExamBoard Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            For Each LKModel As LKExamBoardModel In RC.ModelList
              Me.ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ExamBoardLK")
        End If
      ' ExamBoardCentreLK is loaded apart from ExamBoardLK: a screen that needs both must ask for
      ' both values, and either can fail while the other succeeds.
      Case VMPupilActivityListLookupEnum.ExamBoardCentre
        If Me.ExamBoardCentreLK Is Nothing Then
          Dim RC = Await New ExamBoardCentreProxy().ExamBoardCentreLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ExamBoardCentre Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
            For Each LKModel As LKExamBoardCentreModel In RC.ModelList
              Me.ExamBoardCentreLK.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ExamBoardCentreLK")
        End If
      ' Genre, Group and InterestSource follow the same steps; a failure in one shows its own
      ' titled message and leaves only that one property Nothing.
      Case VMPupilActivityListLookupEnum.Genre
        If Me.GenreLK Is Nothing Then
          Dim RC = Await New GenreProxy().GenreLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Genre Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.GenreLK = New List(Of LKGenreViewModel)
            For Each LKModel As LKGenreModel In RC.ModelList
              Me.GenreLK.Add(New LKGenreViewModel With {.LKGenreModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("GenreLK")
        End If
      Case VMPupilActivityListLookupEnum.Group
        If Me.GroupLK Is Nothing Then
          Dim RC = Await New GroupProxy().GroupLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Group Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            ' The For Each declares its element type, so each item of ModelList is converted to
            ' LKGroupModel as it is read before being wrapped.
            Me.GroupLK = New List(Of LKGroupViewModel)
            For Each LKModel As LKGroupModel In RC.ModelList
              Me.GroupLK.Add(New LKGroupViewModel With {.LKGroupModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("GroupLK")
        End If
      Case VMPupilActivityListLookupEnum.InterestSource
        If Me.InterestSourceLK Is Nothing Then
          Dim RC = Await New InterestSourceProxy().InterestSourceLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading InterestSource Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
            For Each LKModel As LKInterestSourceModel In RC.ModelList
              Me.InterestSourceLK.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("InterestSourceLK")
        End If
      Case VMPupilActivityListLookupEnum.LearningDuration
        If Me.LearningDurationLK Is Nothing Then
          Dim RC = Await New LearningDurationProxy().LearningDurationLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading LearningDuration Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
            For Each LKModel As LKLearningDurationModel In RC.ModelList
              Me.LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("LearningDurationLK")
        End If
      Case VMPupilActivityListLookupEnum.TortenixForm
        If Me.TortenixFormLK Is Nothing Then
          Dim RC = Await New TortenixFormProxy().TortenixFormLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading TortenixForm Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            For Each LKModel As LKTortenixFormModel In RC.ModelList
              Me.TortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("TortenixFormLK")
        End If
      Case VMPupilActivityListLookupEnum.ProspectusItem
        If Me.ProspectusItemLK Is Nothing Then
          Dim RC = Await New ProspectusItemProxy().ProspectusItemLookupAsync("")
          If RC.Success = False Then
            ' The title is free text matched against nothing, so its spelling only affects what
            ' the user reads; only the names passed to RaisePropertyChanged must match properties.
            DisplayErrorMessage("Error Loading Prospectus Item Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ProspectusItemLK = New List(Of LKProspectusItemViewModel)
            For Each LKModel As LKProspectusItemModel In RC.ModelList
              Me.ProspectusItemLK.Add(New LKProspectusItemViewModel With {.LKProspectusItemModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ProspectusItemLK")
        End If
      Case VMPupilActivityListLookupEnum.ResourceGroup
        If Me.ResourceGroupLK Is Nothing Then
          Dim RC = Await New ResourceGroupProxy().ResourceGroupLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ResourceGroup Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            For Each LKModel As LKResourceGroupModel In RC.ModelList
              Me.ResourceGroupLK.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ResourceGroupLK")
        End If
      ' ResourceType and ResourceGroup are fetched by separate calls even when a screen needs
      ' both; no Case here loads two lists at once.
      Case VMPupilActivityListLookupEnum.ResourceType
        If Me.ResourceTypeLK Is Nothing Then
          Dim RC = Await New ResourceTypeProxy().ResourceTypeLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ResourceType Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ResourceTypeLK = New List(Of LKResourceTypeViewModel)
            For Each LKModel As LKResourceTypeModel In RC.ModelList
              Me.ResourceTypeLK.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ResourceTypeLK")
        End If
      Case VMPupilActivityListLookupEnum.Remission
        If Me.RemissionLK Is Nothing Then
          Dim RC = Await New RemissionProxy().RemissionLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Remission Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.RemissionLK = New List(Of LKRemissionViewModel)
            For Each LKModel As LKRemissionModel In RC.ModelList
              Me.RemissionLK.Add(New LKRemissionViewModel With {.LKRemissionModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("RemissionLK")
        End If
      ' If two calls for Subsidy overlap, both pass the Nothing check before either fetch returns.
      ' Say one gets four models and the other five: if the five-model call finishes last,
      ' SubsidyLK ends with those five, the four-item list is dropped, and the notice is raised
      ' twice.
      Case VMPupilActivityListLookupEnum.Subsidy
        If Me.SubsidyLK Is Nothing Then
          Dim RC = Await New SubsidyProxy().SubsidyLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Subsidy Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.SubsidyLK = New List(Of LKSubsidyViewModel)
            For Each LKModel As LKSubsidyModel In RC.ModelList
              Me.SubsidyLK.Add(New LKSubsidyViewModel With {.LKSubsidyModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("SubsidyLK")
        End If
      ' ServiceTypeLookupAsync is awaited before ServiceTypeLK is assigned, so while the fetch
      ' runs, bindings to ServiceTypeLK still see Nothing rather than a half-built list.
      Case VMPupilActivityListLookupEnum.ServiceType
        If Me.ServiceTypeLK Is Nothing Then
          Dim RC = Await New ServiceTypeProxy().ServiceTypeLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading ServiceType Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            For Each LKModel As LKServiceTypeModel In RC.ModelList
              Me.ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ServiceTypeLK")
        End If
      Case VMPupilActivityListLookupEnum.Study
        If Me.StudyLK Is Nothing Then
          Dim RC = Await New StudyProxy().StudyLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Study Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.StudyLK = New List(Of LKStudyViewModel)
            For Each LKModel As LKStudyModel In RC.ModelList
              Me.StudyLK.Add(New LKStudyViewModel With {.LKStudyModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("StudyLK")
        End If
      Case VMPupilActivityListLookupEnum.Subject
        If Me.SubjectLK Is Nothing Then
          Dim RC = Await New SubjectProxy().SubjectLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Subject Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
            ' ModelList is read once, here, and RC goes out of scope after this block; the models
            ' stay reachable only through the view models added to SubjectLK.
            For Each LKModel As LKSubjectModel In RC.ModelList
              Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("SubjectLK")
        End If
      Case VMPupilActivityListLookupEnum.Teacher
        ' Calls for different lists write different properties, so they may run at the same time:
        ' awaiting Teacher and then Centre costs two fetches one after the other, while starting
        ' both and awaiting Task.WhenAll lets them overlap.
        If Me.TeacherLK Is Nothing Then
          Dim RC = Await New TeacherProxy().TeacherLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Teacher Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.TeacherLK = New List(Of LKTeacherViewModel)
            For Each LKModel As LKTeacherModel In RC.ModelList
              Me.TeacherLK.Add(New LKTeacherViewModel With {.LKTeacherModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("TeacherLK")
        End If
      ' CentreLK and ExamBoardCentreLK are unrelated properties here; loading one leaves the other
      ' Nothing until its own value is passed.
      Case VMPupilActivityListLookupEnum.Centre
        If Me.CentreLK Is Nothing Then
          Dim RC = Await New CentreProxy().CentreLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Centre Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.CentreLK = New List(Of LKCentreViewModel)
            For Each LKModel As LKCentreModel In RC.ModelList
              Me.CentreLK.Add(New LKCentreViewModel With {.LKCentreModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("CentreLK")
        End If
      Case VMPupilActivityListLookupEnum.Activity
        If Me.ActivityLK Is Nothing Then
          ' ActivityLK and ActivityRateLK come from different proxies, and neither load waits for
          ' or checks the other.
          Dim RC = Await New ActivityProxy().ActivityLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Activity Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.ActivityLK = New List(Of LKActivityViewModel)
            For Each LKModel As LKActivityModel In RC.ModelList
              Me.ActivityLK.Add(New LKActivityViewModel With {.LKActivityModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("ActivityLK")
        End If
      Case VMPupilActivityListLookupEnum.Gender
        If Me.GenderLK Is Nothing Then
          Dim RC = Await New GenderProxy().GenderLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Gender Lookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.GenderLK = New List(Of LKGenderViewModel)
            For Each LKModel As LKGenderModel In RC.ModelList
              Me.GenderLK.Add(New LKGenderViewModel With {.LKGenderModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("GenderLK")
        End If
      ' AcademicYearTerm is loaded apart from AcademicYear; loading one does not load the other,
      ' and each announces its own Available companion only after its own list is filled.
      Case VMPupilActivityListLookupEnum.AcademicYearTerm
        If Me.AcademicYearTermLK Is Nothing Then
          Dim RC = Await New AcademicYearTermProxy().AcademicYearTermLookupAsync("")
          If RC.Success = False Then
            DisplayErrorMessage("Error Loading Academic Year TermLookup", RC.ErrorContext.ToString, True)
            Exit Function
          Else
            Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
            For Each LKModel As LKAcademicYearTermModel In RC.ModelList
              Me.AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = LKModel})
            Next
          End If
          Me.RaisePropertyChanged("AcademicYearTermLK")
          ' This follows the same pairing as the academic year case, so
          ' AvailableAcademicYearTermLK is announced together with AcademicYearTermLK.
          Me.RaisePropertyChanged("AvailableAcademicYearTermLK")

        End If


    End Select
  End Function



End Class
