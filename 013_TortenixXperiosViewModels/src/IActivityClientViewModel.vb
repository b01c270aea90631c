''' <summary>
''' Read-only contract exposing diary and contact-activity collections, plus flags saying whether
''' this view model or its parent is on the schedule or diary view.
''' </summary>
Public Interface IActivityClientViewModel

    ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection
    ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection
    ReadOnly Property IsParentOnScheduleView As Boolean
    ReadOnly Property IsParentOnDiaryView As Boolean
    ReadOnly Property IsOnScheduleView As Boolean
    ReadOnly Property IsOnDiaryView As Boolean

End Interface
