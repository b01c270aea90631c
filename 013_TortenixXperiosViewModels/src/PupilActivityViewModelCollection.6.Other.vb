Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Records

Partial Public Class PupilActivityViewModelCollection
    Public Async Function PupilActivityLookupByActivityPlanAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel) As Task(Of ServerReplyContext)

        Dim DiaryProxy As DiaryProxy

        DiaryProxy = New DiaryProxy

        Dim ServerModelRCDiaryCount = Await DiaryProxy.DiaryCountByActivityplanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, True) 'newest before oldest
        ' Page 1 with a page size of 100000 is meant to fetch the whole year plan in one call,
        ' so an entry is only left out if the plan holds more than 100000 of them.
        Dim ServerModelRCDiary = Await DiaryProxy.DiarySummaryLKListByActivityPlanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, 1, 100000, True) 'newest before oldest

        ' Diary entries are only walked when both the count lookup and the list lookup
        ' succeeded. If either fails, this part is skipped and the method goes on to the
        ' events.
        If ServerModelRCDiaryCount.Success Then
            If ServerModelRCDiary.Success Then

                For Each LKDiaryItem As LKDiaryModel In ServerModelRCDiary.ModelList

                    Dim TeacherSummaryList As New List(Of ITeacherSummary)

                    ' One teacher summary list comes back for all diary entries, so filtering
                    ' by EntityID keeps only this entry's teachers. If the list is Nothing,
                    ' the result stays an empty list.
                    If ServerModelRCDiary.TeacherSummaryList IsNot Nothing Then
                        TeacherSummaryList = (From item In ServerModelRCDiary.TeacherSummaryList.ToList
                                              Where item.EntityID = LKDiaryItem.DiaryID).ToList
                    End If

                    Dim LKContact As LKContactModel

                    ' A responsible creator takes precedence over a plain creator. If neither
                    ' is present, LKContact stays Nothing and no contact is fetched from the
                    ' server.
                    LKContact = (From item In LKDiaryItem.LKContactList
                                 Where item.ContactTypeID = CORE_CONTACTTYPEENUM.RESPONSIBLECREATOR).FirstOrDefault()

                    If LKContact Is Nothing Then
                        LKContact = (From item In LKDiaryItem.LKContactList
                                     Where item.ContactTypeID = CORE_CONTACTTYPEENUM.CREATOR).FirstOrDefault()
                    End If

                    If LKContact IsNot Nothing Then

                        Dim ContactProxy = New ContactProxy
                        Dim ContactServerRC As ServerModelReplyContext(Of ContactModel)

                        ContactServerRC = Await ContactProxy.ContactByIDAsync(LKContact.ContactID)

                        If ContactServerRC.Success = True Then

                        End If

                    End If

                    ' The ID check runs against every item already in VmList, so an entry
                    ' loaded earlier is not added a second time.
                    If Not (From item In Me.VmList Where item.ID = LKDiaryItem.DiaryID).Any Then


                    End If


                Next
            End If

        End If

        Dim ServerModelRCDiaryEvent As ServerLKModelListReplyContext(Of LKEventDelegateModel)

        Dim EventDelegateProxy As EventDelegateProxy

        EventDelegateProxy = New EventDelegateProxy


        ServerModelRCDiaryEvent = Await EventDelegateProxy.EventDelegateLookupByActivityPlanYearIDAsync(ActivityPlanYearViewModel.ActivityPlanYearID, True) 'newest before oldest

        If ServerModelRCDiaryEvent.Success Then

            For Each LKDiaryeventItem As LKEventDelegateModel In ServerModelRCDiaryEvent.ModelList

                If Not (From item In Me.VmList Where item.ID = LKDiaryeventItem.ID).Any Then


                End If

            Next
        End If

        ' A new reply context is returned on every path, whatever the individual lookups
        ' reported.
        Return New ServerReplyContext

    End Function


End Class
