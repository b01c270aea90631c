''' <summary>
''' Contract for a view model holding six settable activity-related collections, with read-only
''' flags for whether a child is on the schedule or diary view and whether it is on the finance or
''' payment-schedule view.
''' </summary>
Public Interface IActivityServiceViewModel

    Property DiaryViewModelCollection As DiaryViewModelCollection
    Property ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    ReadOnly Property IsChildOnScheduleView As Boolean
    ReadOnly Property IsChildOnDiaryView As Boolean
    ReadOnly Property IsOnFinanceView As Boolean
    ReadOnly Property IsOnPaymentScheduleView As Boolean

End Interface
