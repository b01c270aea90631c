Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.BaseVLEEnums
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.VLEProxy

Partial Public Class DiaryViewModelCollection
    Public ReadOnly Property ShowTuitionInfoInGrid As Boolean
        Get
            ' Tuition columns are shown for every schedule owner type except the two VLE group
            ' types.
            Return If (ActivityPlanViewModelCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.VLENamedGroup AndAlso ActivityPlanViewModelCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.VLEUserGroup, True, False)
        End Get
    End Property

    Private Function CreateDiaryViewModel(LKDiaryModel As LKDiaryModel, owningCalendar As String) As DiaryViewModel
        Dim _viewModel As New LKDiaryViewModel()
        _viewModel.LKDiaryModel = LKDiaryModel
        Dim _dvm As New DiaryViewModel(Me, False, Nothing, _viewModel, False) With {.OwningCalendarId = owningCalendar}

        ' For VLE group owners, lead and pupil entries belong to the group itself. All other
        ' entries belong to their own owner.
        If ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.VLEUserGroup OrElse
                ActivityPlanViewModelCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.VLENamedGroup Then
            If LKDiaryModel.ContactCategory = DataEnums.ScheduleContactCategoryEnum.LEAD OrElse
                    LKDiaryModel.ContactCategory = DataEnums.ScheduleContactCategoryEnum.CONTACT_PUPIL Then
                ' Guid.ToString gives lowercase hex, so both branches upper-case the value to
                ' keep resource IDs in one form.
                _dvm.OwningResourceId = ActivityPlanViewModelCollection.ScheduleOwnerID.ToString.ToUpper()
            Else
                _dvm.OwningResourceId = LKDiaryModel.Owner.ToString.ToUpper()
            End If
        Else
            _dvm.OwningResourceId = LKDiaryModel.Owner.ToString.ToUpper()
        End If
        Return _dvm
    End Function


End Class
