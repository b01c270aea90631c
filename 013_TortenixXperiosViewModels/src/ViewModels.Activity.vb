' Resolves one pupil activity by ID into a view model, choosing the data proxy from the requested
' view model type. GetPupilActivityLookupItemAsync compares ObjectType against seven concrete
' activity view model types. It opens the matching proxy, awaits its lookup call, wraps the
' returned model in the matching LK view model, and builds the activity view model with this
' collection as its first constructor argument. Every branch keeps the same order: a server
' failure is shown and returned, a missing model becomes an "Activity Not Found" error, and only
' then is the reply object filled.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' ObjectType is compared with Is against exact types, so a type derived from one of the listed
    ''' types matches no branch. In that case, and for any unlisted type, the method returns the
    ''' fresh Response with ReplyObject untouched and no error set.
    ''' </summary>
    Public Async Function GetPupilActivityLookupItemAsync(ID As Guid, ObjectType As Type) As Task(Of ServerObjectReplyContext(Of IPupilActivityViewModel))
        ' Only the not-found and success paths use this context; a server failure returns a
        ' separate context built from the proxy reply.
        Dim Response = New ServerObjectReplyContext(Of IPupilActivityViewModel)

        If ObjectType Is GetType(AuditionApplicantViewModel) Then
            ' Using disposes the proxy on every exit from the block, including the early Return
            ' statements, so each lookup opens and releases its own proxy; UseMaster is passed
            ' through unchanged.
            Using AuditionDC = New AuditionProxy(UseMaster, False)
                Dim Reply = Await AuditionDC.AuditionLookupItemAsync(ID)
                ' Success is checked before Model, so a failed reply is never reported as not
                ' found. The error is displayed here, and the reply's outcome is passed back
                ' through the constructor that takes the reply.
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Audition Member", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                ' A successful reply with no model means the ID matched nothing, and the caller
                ' gets an error context rather than a Nothing ReplyObject.
                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                ' The raw lookup model is wrapped in an LK view model first because the activity
                ' view model constructor takes that wrapper, not the model itself.
                Response.ReplyObject = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionViewModel With {.LKAuditionModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(EventDelegateViewModel) Then
            Using EventDelegateDC = New EventDelegateProxy(UseMaster, False)
                Dim Reply = Await EventDelegateDC.EventDelegateLookupItemAsync(ID)
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Event Delegate", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                Response.ReplyObject = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(ExamSessionApplicantViewModel) Then
            Using ExamSessionApplicantDC = New ExamSessionApplicantProxy(UseMaster, False)
                Dim Reply = Await ExamSessionApplicantDC.ExamSessionApplicantLookupItemAsync(ID)
                If Not Reply.Success Then
                    ' Branches differ only in the proxy, the wrapper type and this display title;
                    ' the not-found title and message are the same for all seven types.
                    BaseViewModel.DisplayErrorMessage("Get Exam Session Applicant", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                Response.ReplyObject = New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(GroupMemberViewModel) Then
            Using GroupMemberDC = New GroupMemberProxy(UseMaster, False)
                Dim Reply = Await GroupMemberDC.GroupMemberLookupItemAsync(ID)
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Group Member", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                Response.ReplyObject = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(HireViewModel) Then
            Using HireDC = New HireProxy(UseMaster, False)
                Dim Reply = Await HireDC.HireLookupItemAsync(ID)
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Hire Member", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                Response.ReplyObject = New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(TuitionApplicantViewModel) Then
            Using TuitionApplicantDC = New TuitionApplicantProxy(UseMaster, False)
                Dim Reply = Await TuitionApplicantDC.TuitionApplicantLookupItemAsync(ID)
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Tuition Applicant", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                ' As in the other branches, the True, Nothing and False arguments are passed
                ' identically for every activity type.
                Response.ReplyObject = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Reply.Model}, False)
            End Using
        ElseIf ObjectType Is GetType(StudyMemberViewModel) Then
            Using StudyMemberDC = New StudyMemberProxy(UseMaster, False)
                Dim Reply = Await StudyMemberDC.StudyMemberLookupItemAsync(ID)
                If Not Reply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Study Member", Reply.ErrorContext, True, Nothing)
                    Return New ServerObjectReplyContext(Of IPupilActivityViewModel)(Reply)
                End If

                If Reply.Model Is Nothing Then
                    Response.SetError("Read Activity", "Activity Not Found", "")
                    Return Response
                End If

                ' This is the last type checked; any ObjectType not matched by now falls through
                ' with no lookup made.
                Response.ReplyObject = New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = Reply.Model}, False)
            End Using
        End If

        ' Reached either after a branch has set ReplyObject, or with an empty Response when
        ' ObjectType matched none of the branches.
        Return Response
    End Function
End Class
