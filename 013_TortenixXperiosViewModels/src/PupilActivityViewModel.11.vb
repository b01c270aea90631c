' Resolves the view model that owns a pupil activity, picking the owner kind from the activity's
' type flags. For each supported kind, it reuses the parent collection's view model when that
' parent is already of the matching kind. Otherwise it asks the matching proxy for a lookup item
' by OwnerID and wraps the reply model in a new owner view model. Failed lookups show an error and
' yield Nothing, as do the unsupported kinds.
Imports Tortenix.Xperios.DataProxy

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel


    ''' <summary>
    ''' Gets the parent activity owner view model
    ''' </summary>
    Public Async Function GetActivityOwnerAsync(OwnerID As Guid) As Task(Of IActivityServiceViewModel) Implements IPupilActivityViewModel.GetActivityOwnerAsync
        ' The type flags are tested in this order and the first true one decides the branch, so an
        ' activity with several flags set is treated by the earliest match.
        If Me.IsAuditionMemberType Then
            ' When the collection already hangs off an audition, that parent is returned as is and
            ' OwnerID is ignored, which saves a service round trip.
            If Me.ParentCollection.ParentViewModelIsAudition Then
                Return Me.ParentCollection.ParentViewModel
            Else
                ' The Using block disposes the proxy on every exit path, including the early
                ' Return inside it.
                Using _auditionProxy As New AuditionProxy
                    Dim _pupilAuditionReply = Await _auditionProxy.AuditionLookupItemAsync(OwnerID)
                    ' On a failed reply the error is shown to the user and Nothing is returned, so
                    ' callers must handle a missing owner.
                    If Not _pupilAuditionReply.Success Then
                        DisplayErrorMessage("Error Loading Audition Lookup", _pupilAuditionReply.ErrorContext, True, Nothing)
                        Return Nothing
                    End If
                    ' Only the lookup sub-model is populated from the reply; the new view model is
                    ' not attached to the parent collection.
                    Return New AuditionViewModel With {.LKViewModel = New LKAuditionViewModel With {.LKAuditionModel = _pupilAuditionReply.Model}}
                End Using
            End If
        ElseIf Me.IsEventDelegateType Then
            If Me.ParentCollection.ParentViewModelIsEvent Then
                Return Me.ParentCollection.ParentViewModel
            Else
                Using _eventProxy As New EventProxy
                    Dim _pupilEventReply = Await _eventProxy.EventLookupItemAsync(OwnerID)
                    If Not _pupilEventReply.Success Then
                        DisplayErrorMessage("Error Loading Event Lookup", _pupilEventReply.ErrorContext, True, Nothing)
                        Return Nothing
                    End If
                    Return New EventViewModel With {.LKViewModel = New LKEventViewModel With {.LKEventModel = _pupilEventReply.Model}}
                End Using
            End If
        ElseIf Me.IsExamSessionApplicantType Then
            ' Exam session applicants follow the same reuse-or-lookup pattern as auditions, keyed
            ' on the exam session parent check.
            If Me.ParentCollection.ParentViewModelIsExamSession Then
                Return Me.ParentCollection.ParentViewModel
            Else
                Using _examSessionProxy As New ExamSessionProxy
                    Dim _pupilExamSessionReply = Await _examSessionProxy.ExamSessionLookupItemAsync(OwnerID)
                    If Not _pupilExamSessionReply.Success Then
                        DisplayErrorMessage("Error Loading Exam Session Lookup", _pupilExamSessionReply.ErrorContext, True, Nothing)
                        Return Nothing
                    End If
                    Return New ExamSessionViewModel With {.LKViewModel = New LKExamSessionViewModel With {.LKExamSessionModel = _pupilExamSessionReply.Model}}
                End Using
            End If
        ElseIf Me.IsGroupMemberType Then
            If Me.ParentCollection.ParentViewModelIsGroup Then
                Return Me.ParentCollection.ParentViewModel
            Else
                Using _groupProxy As New GroupProxy
                    Dim _pupilGroupReply = Await _groupProxy.GroupLookupItemAsync(OwnerID)
                    If Not _pupilGroupReply.Success Then
                        DisplayErrorMessage("Error Loading Group Lookup", _pupilGroupReply.ErrorContext, True, Nothing)
                        Return Nothing
                    End If
                    Return New GroupViewModel With {.LKViewModel = New LKGroupViewModel With {.LKGroupModel = _pupilGroupReply.Model}}
                End Using
            End If
        ElseIf Me.IsHireType Then
            ' Hire activities never resolve an owner here; Nothing comes back whatever the parent
            ' or OwnerID.
            Return Nothing
        ElseIf Me.IsStudyMemberType Then
            If Me.ParentCollection.ParentViewModelIsStudy Then
                Return Me.ParentCollection.ParentViewModel
            Else
                ' Study members are looked up through the study proxy, and its reply fills an
                ' LKStudyViewModel.
                Using _groupProxy As New StudyProxy
                    Dim _pupilGroupReply = Await _groupProxy.StudyLookupItemAsync(OwnerID)
                    If Not _pupilGroupReply.Success Then
                        DisplayErrorMessage("Error Loading Study Lookup", _pupilGroupReply.ErrorContext, True, Nothing)
                        Return Nothing
                    End If
                    Return New StudyViewModel With {.LKViewModel = New LKStudyViewModel With {.LKStudyModel = _pupilGroupReply.Model}}
                End Using
            End If
        ElseIf Me.IsTuitionApplicantType Then
            ' Tuition applicants, like hires, always yield Nothing.
            Return Nothing
        End If
        ' Reached only when none of the type flags is set.
        Return Nothing
    End Function
End Class
