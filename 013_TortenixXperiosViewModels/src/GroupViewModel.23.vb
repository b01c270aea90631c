' Defines the tab positions and lookup kinds for the group view model, and two private async
' helpers that choose which pupil entry becomes the collection's current list item. Each helper
' awaits SetCurrentListItemAsync on PupilActivityViewModelCollection.
Imports Tortenix.Xperios.Client.Proxy
Imports Tortenix.Xperios.Client.Utility
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    ''' <summary>
    ''' Values run 0, 1 and 2 in the order current, waiting and alumni.
    ''' </summary>
    Public Enum MembersTabIndexEnum
        tabCurrent
        tabWaiting
        tabAlumni
    End Enum


    Public Enum ActivityTabIndexEnum
        tabSchedule
        tabDiary
        ' The names the tab tests use.
        Schedule = tabSchedule
        Diary = tabDiary
    End Enum

    Public Enum TabIndexEnum
        tabDetail
        tabMembers
        tabActivity
        tabInstructions
        tabCatalogue
        tabSubjects
        tabEvidence
        ' The names the tab tests use.
        Detail = tabDetail
        Members = tabMembers
        Activity = tabActivity
        Catalogue = tabCatalogue
    End Enum

    Public Enum VMGroupListLookupEnum
        LeaveReason
        Remission
        Bursary
        AcademicYear
        AcademicYearTerm
        User
        EthnicGroup
    End Enum


#Region "Methods"


    ''' <summary>
    ''' When the current list has a selection, the alumni selection becomes current; otherwise the
    ''' first alumni entry does, or Nothing if that list is empty.
    ''' </summary>
    Private Async Function MoveCurrentMembersToAlumniAsync() As Task

        Await PupilActivityViewModelCollection.SetCurrentListItemAsync(
            If(PupilActivityViewModelCollection.CurrentListSelectedItem IsNot Nothing,
                PupilActivityViewModelCollection.AlumniGroupMemberListSelectedItem,
                PupilActivityViewModelCollection.AlumniList.FirstOrDefault))

    End Function


    ''' <summary>
    ''' When the current list has a selection, the waiting selection becomes current; otherwise the
    ''' first waiting entry does.
    ''' </summary>
    Private Async Function MoveWaitingMembersToCurrentAsync() As Task

        Await PupilActivityViewModelCollection.SetCurrentListItemAsync(
            If(PupilActivityViewModelCollection.CurrentListSelectedItem IsNot Nothing,
                PupilActivityViewModelCollection.WaitingGroupMemberListSelectedItem,
                PupilActivityViewModelCollection.WaitingList.FirstOrDefault))

    End Function


#End Region

End Class
