' What the schedule holds for diarising a change (ActivityPlanYearViewModel.DiariseEntryChangedAsync).
Partial Public Class ActivityPlanViewModelCollection

    Private m_NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
    Private ReadOnly m_ActivityInstanceScheduleLookupList As New ActivityInstanceScheduleLookupList

    ''' <summary>
    ''' The non-working time the schedule's owner holds (a contact card's); a list of its own
    ''' where the schedule stands on another screen.
    ''' </summary>
    Public ReadOnly Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
        Get
            If m_NonWorkingTimeViewModelCollection Is Nothing Then
                m_NonWorkingTimeViewModelCollection = If(TryCast(RootViewModel, ContactViewModel)?.NonWorkingTimeViewModelCollection,
                                                         New NonWorkingTimeViewModelCollection(RootViewModel, Me, False))
            End If
            Return m_NonWorkingTimeViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' The schedule's diary, which holds the entries of all its plans' pupils.
    ''' </summary>
    Public ReadOnly Property GroupedDiaryViewModelCollection As DiaryViewModelCollection
        Get
            Return DiaryViewModelCollection
        End Get
    End Property

    Public ReadOnly Property ActivityInstanceScheduleLookupList As ActivityInstanceScheduleLookupList
        Get
            Return m_ActivityInstanceScheduleLookupList
        End Get
    End Property

End Class
