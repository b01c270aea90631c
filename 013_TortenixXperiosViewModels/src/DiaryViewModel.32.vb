' Part of the diary view model that fetches server lookup lists on demand, routes commands, and
' loads the teacher pay claims linked to a diary. Each Ensure method checks its own loaded flag
' and requests the list from a shared fetcher, passing whatever filter values that lookup needs.
' On success it hands the returned items to a shared loader in Create mode. Nothing here sets
' those flags, and a failed or Nothing reply leaves them untouched, so the next call asks the
' server again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ViewModels
Imports SkiaSharp

Partial Public Class DiaryViewModel

#Region "Lookups"

#Region "ActivityPlan"
#Region "OriginalDiaryID/DiaryLK"

    Public Async Function EnsureOriginalDiaryID_DiaryLKLoadedAsync() As Task
        If (Not OriginalDiaryID_DiaryLKLoaded) Then
            ' Filtered by the original start time and session number rather than the current ones,
            ' together with the plan type and pupil activity.
            Dim svrLK As ServerLKModelReplyContext(Of LKDiaryModel) = Await DiaryViewModel.GetOriginalDiaryLKAsync(OriginalDiaryStartDateTime, OriginalDiarySessionNo, ActivityPlanType, Me.PupilActivityID)
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                ' The cast throws InvalidCastException if the reply's collection is not a
                ' SortedList keyed by string. Every lookup in this file is loaded in Create mode.
                Call DiaryViewModel.LKOriginalDiaryIDLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKDiaryModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#Region "EventDelegateID/EventDelegateLK"

    Public Async Function EnsureEventDelegate_EventDelegateLKLoadedAsync() As Task
        If (Not EventDelegate_EventDelegateLKLoaded) Then
            ' Filtered by the current start time, session number, plan type and owner. Once the
            ' flag is set, changing any of these does not trigger a refetch from this method.
            Dim svrLK As ServerLKModelReplyContext(Of LKEventDelegateModel) = Await DiaryViewModel.GetEventDelegateLKAsync(StartDateTime, SessionNo, ActivityPlanType, Owner)
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                Call DiaryViewModel.LKEventDelegateIDLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKEventDelegateModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#Region "GroupMemberID/GroupMemberLK"

    Public Async Function EnsureGroupMemberID_GroupMemberLKLoadedAsync() As Task
        If (Not GroupMemberID_GroupMemberLKLoaded) Then
            ' Group members are filtered only by the pupil activity and the plan type.
            Dim svrLK As ServerLKModelReplyContext(Of LKGroupMemberModel) = Await DiaryViewModel.GetGroupMemberLKAsync(PupilActivityID, ActivityPlanType)
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                Call DiaryViewModel.LKGroupMemberIDLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKGroupMemberModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#Region "SchoolID/SchoolLK"

    Public Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task
        If (Not SchoolID_SchoolLKLoaded) Then
            ' The school, tuition applicant and venue room lookups take no filter arguments.
            Dim svrLK As ServerLKModelReplyContext(Of LKSchoolModel) = Await DiaryViewModel.GetSchoolLKAsync()
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                Call DiaryViewModel.LKSchoolIDLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKSchoolModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#Region "TuitionApplicant/TuitionApplicantLK"

    Public Async Function EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync() As Task
        If (Not TuitionApplicant_TuitionApplicantLKLoaded) Then
            Dim svrLK As ServerLKModelReplyContext(Of LKTuitionApplicantModel) = Await DiaryViewModel.GetTuitionApplicantLKAsync()
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                Call DiaryViewModel.LKTuitionApplicantLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKTuitionApplicantModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#Region "VenueRoom/VenueRoomLK"

    Public Async Function EnsureVenueRoom_VenueRoomLKLoadedAsync() As Task
        If (Not VenueRoom_VenueRoomLKLoaded) Then
            Dim svrLK As ServerLKModelReplyContext(Of LKVenueRoomModel) = Await DiaryViewModel.GetVenueRoomLKAsync()
            If (svrLK IsNot Nothing) AndAlso (svrLK.Success) Then
                Call DiaryViewModel.LKVenueRoomLoad(Me, CType(svrLK.ItemCollection, SortedList(Of String, LKVenueRoomModel)), MOSParaMode.Create)
            End If
        End If
    End Function

#End Region
#End Region


#End Region

#Region "Methods"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' A non-string parameter throws InvalidCastException here, and Nothing falls through to
        ' Case Else. Every command, ApplyToAll included, is passed to the base implementation
        ' unchanged.
        Select Case CType(Param, String)
            Case "ApplyToAll"

                Return Await MyBase.ProcessCommandAsync(Param)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function


#Region "LoadTeacherPayClaim"

    Public Async Function LoadTeacherPayClaimAsync() As Task(Of ServerReplyContext)

        ' A fresh collection replaces any previous one, so earlier pay claim records are dropped
        ' on each load.
        Me.TeacherPayClaimViewModelCollection = New TeacherPayClaimViewModelCollection(Me.RootViewModel, Me, False)
        Dim lookupsLoaded As Boolean = Await Me.TeacherPayClaimViewModelCollection.LoadLookupsAsync  'This covers the need for the subject plan type lookup

        ' Runs only after the lookups have been awaited, and uses this diary's ID as the filter.
        Dim svrSVMDCR As ServerReplyContext = Await Me.TeacherPayClaimViewModelCollection.GetLookupByDiaryIDAsync(Me.DiaryID, True)
        If (svrSVMDCR.Success) Then
            Me.TeacherPayClaimLoaded = True
            RaisePropertyChanged("TeacherPayClaimViewModelCollection")  'Need this to refresh the caption
            RaisePropertyChanged("TeacherPayClaimViewModelCollection_Visible") 'Need this to refresh the visibility
            ' The list is refreshed only on success, after both notifications have been raised.
            ' SelectLastOrFirst then picks the current record.
            Me.TeacherPayClaimViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SelectLastOrFirst)
        Else
            ' On failure the loaded flag keeps its earlier value and the error is displayed. The
            ' reply is still returned so the caller can inspect it.
            BaseViewModel.DisplayErrorMessage("LoadTeacherPayClaim", svrSVMDCR.ErrorContext, True, Nothing)
        End If

        Return svrSVMDCR

    End Function

#End Region

    ''' <summary>
    ''' Preparing for edit consists only of awaiting EnsureItemLoadedAsync, so callers should await
    ''' it before changing fields.
    ''' </summary>
    Public Async Function PrepareForEditAsync() As Task

        Await EnsureItemLoadedAsync

    End Function

#End Region

End Class
