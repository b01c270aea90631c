Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' A lookup list of diary entries with the teachers summarised for them (TeacherSummaryList, one
''' per entry, EntityID the entry's DiaryID).
''' </summary>
Public Class DiarySummaryLKListReplyContext
    Inherits ServerLKModelListReplyContext(Of LKDiaryModel)

    Public Property TeacherSummaryList As List(Of ITeacherSummary)

End Class

Partial Public Class DiaryProxy

    ''' <summary>
    ''' The number of diary entries of an activity plan year (its lookup rows); NewestFirst, the
    ''' order the list call takes, changes no count.
    ''' </summary>
    Public Async Function DiaryCountByActivityplanYearIDAsync(ActivityPlanYear As Guid, NewestFirst As Boolean) As Task(Of ServerObjectReplyContext(Of Integer))
        Dim Lookup = Await DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
        Dim Reply As New ServerObjectReplyContext(Of Integer)(Lookup)
        If Lookup.Success Then Reply.ReplyObject = Lookup.ModelList.Count
        Return Reply
    End Function

    ''' <summary>
    ''' One page (from 1) of an activity plan year's diary entries, newest first when asked, each
    ''' with its owner as the creator responsible for it (LKContactList) and, where the owner is
    ''' read, as the teacher summarised for it (TeacherSummaryList).
    ''' </summary>
    Public Async Function DiarySummaryLKListByActivityPlanYearIDAsync(ActivityPlanYear As Guid, Page As Integer, PageSize As Integer, NewestFirst As Boolean) As Task(Of DiarySummaryLKListReplyContext)
        Dim Reply As New DiarySummaryLKListReplyContext
        Dim Lookup = Await DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
        If Not Lookup.Success Then
            Reply.SetError(Lookup.ErrorContext, "")
            Return Reply
        End If

        Dim Entries = If(NewestFirst, Lookup.ModelList.OrderByDescending(Function(x) x.StartDateTime), Lookup.ModelList.OrderBy(Function(x) x.StartDateTime)).
            Skip((Page - 1) * PageSize).Take(PageSize).ToList()
        Reply.TotalLKRecords = Lookup.ModelList.Count
        Reply.TeacherSummaryList = New List(Of ITeacherSummary)
        Using Contacts As New ContactProxy
            For Each Entry In Entries.Where(Function(x) x.Owner <> Guid.Empty)
                Entry.LKContactList = New List(Of LKContactModel) From {New LKContactModel With {.ContactID = Entry.Owner, .ContactTypeID = CORE_CONTACTTYPEENUM.RESPONSIBLECREATOR}}
                Dim Owner = Await Contacts.GetContactModelAsync(Entry.Owner)
                If Owner.Success AndAlso Owner.Model IsNot Nothing Then
                    Reply.TeacherSummaryList.Add(New TeacherSummaryModel With {.EntityID = Entry.DiaryID, .TeacherID = Owner.Model.ContactID, .FirstName = Owner.Model.FirstName, .LastName = Owner.Model.LastName, .WorkEmail = Owner.Model.WorkEmail})
                End If
            Next
        End Using
        Reply.ModelList = Entries
        Return Reply
    End Function

End Class
