''' <summary>
''' Contract with two read-only view flags typed as Object, not Boolean, so callers must convert
''' them.
''' </summary>
Public Interface IScheduleParentViewModel

    ReadOnly Property IsOnScheduleView As Object
    ReadOnly Property IsOnDiaryView As Object

End Interface
