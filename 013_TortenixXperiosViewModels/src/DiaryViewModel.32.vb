Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ViewModels
Imports SkiaSharp

Partial Public Class DiaryViewModel

#Region "Lookups"

#Region "ActivityPlan"
#Region "OriginalDiaryID/DiaryLK"

    ''' <summary>
    ''' Reads the lookup of the original entry. With no original entry nothing is read; on an
    ''' unsuccessful reply the previous lookup is kept and no error is shown.
    ''' </summary>
    Public Async Function EnsureOriginalDiaryID_DiaryLKLoadedAsync() As Task
        If OriginalDiaryID Is Nothing Then Exit Function
        Dim Response = Await (New DiaryProxy).DiaryLookupItemAsync(OriginalDiaryID.Value)
        If Response.Success = True Then OriginalDiaryID_DiaryLK = New LKDiaryViewModel With {.LKDiaryModel = Response.Model}
    End Function

#End Region
#Region "EventDelegateID/EventDelegateLK"

    Public Async Function EnsureEventDelegate_EventDelegateLKLoadedAsync() As Task
        If EventDelegate Is Nothing Then Exit Function
        Dim Response = Await (New EventDelegateProxy).EventDelegateLookupItemAsync(EventDelegate.Value)
        If Response.Success = True Then EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = Response.Model}
    End Function

#End Region
#Region "GroupMemberID/GroupMemberLK"

    Public Async Function EnsureGroupMemberID_GroupMemberLKLoadedAsync() As Task
        If GroupMemberID Is Nothing Then Exit Function
        Dim Response = Await (New GroupMemberProxy).GroupMemberLookupItemAsync(GroupMemberID.Value)
        If Response.Success = True Then GroupMemberID_GroupMemberLK = New LKGroupMemberViewModel With {.LKGroupMemberModel = Response.Model}
    End Function

#End Region
#Region "SchoolID/SchoolLK"

    Public Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task
        If SchoolID Is Nothing Then Exit Function
        Dim Response = Await (New SchoolProxy).SchoolLookupItemAsync(SchoolID.Value)
        If Response.Success = True Then SchoolID_SchoolLK = New LKSchoolViewModel With {.LKSchoolModel = Response.Model}
    End Function

#End Region
#Region "TuitionApplicant/TuitionApplicantLK"

    Public Async Function EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync() As Task
        If TuitionApplicant Is Nothing Then Exit Function
        Dim Response = Await (New TuitionApplicantProxy).TuitionApplicantLookupItemAsync(TuitionApplicant.Value)
        If Response.Success = True Then TuitionApplicant_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Response.Model}
    End Function

#End Region
#Region "VenueRoom/VenueRoomLK"

    Public Async Function EnsureVenueRoom_VenueRoomLKLoadedAsync() As Task
        If VenueRoom Is Nothing Then Exit Function
        Dim Response = Await (New VenueRoomProxy).VenueRoomLookupItemAsync(VenueRoom.Value)
        If Response.Success = True Then VenueRoom_VenueRoomLK = New LKVenueRoomViewModel With {.LKVenueRoomModel = Response.Model}
    End Function

#End Region
#End Region


#End Region

#Region "Methods"

    ''' <summary>
    ''' Param must be a String or Nothing, or CType throws. Nothing falls to Case Else.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CType(Param, String)
            Case "ApplyToAll"

                Return Await MyBase.ProcessCommandAsync(Param)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function


#Region "LoadTeacherPayClaim"

    ''' <summary>
    ''' A new collection replaces any earlier one on every call, so a reload discards the previous
    ''' claims.
    ''' </summary>
    Public Async Function LoadTeacherPayClaimAsync() As Task(Of ServerReplyContext)

        Me.TeacherPayClaimViewModelCollection = New TeacherPayClaimViewModelCollection(Me.RootViewModel, Me, False)
        ' Lookups are loaded before fetching claims by diary ID.
        Dim lookupsLoaded As Boolean = Await Me.TeacherPayClaimViewModelCollection.LoadLookupsAsync  'This covers the need for the subject plan type lookup

        Dim svrSVMDCR As ServerReplyContext = Await Me.TeacherPayClaimViewModelCollection.GetLookupByDiaryIDAsync(Me.DiaryID, True)
        ' On failure the error is shown and TeacherPayClaimLoaded is left as it was. The reply is
        ' returned either way so the caller can check Success.
        If (svrSVMDCR.Success) Then
            Me.TeacherPayClaimLoaded = True
            ' These are raised only after the collection is filled, so the caption and visibility
            ' reflect the loaded claims.
            RaisePropertyChanged("TeacherPayClaimViewModelCollection")  'Need this to refresh the caption
            RaisePropertyChanged("TeacherPayClaimViewModelCollection_Visible") 'Need this to refresh the visibility
            Me.TeacherPayClaimViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SelectLastOrFirst)
        Else
            BaseViewModel.DisplayErrorMessage("LoadTeacherPayClaim", svrSVMDCR.ErrorContext, True, Nothing)
        End If

        Return svrSVMDCR

    End Function

#End Region

    Public Async Function PrepareForEditAsync() As Task

        ' The entry is loaded before editing starts.
        Await EnsureItemLoadedAsync

    End Function

#End Region

End Class
