' Adds seven lookups, each returning study member lookup entries whose one column equals a given
' Guid. Each method picks a table name from the UseMasterDatabase flag and builds a "table.Column
' = 'guid'" condition string. It then awaits StudyMemberLookupAsync with that string and returns
' its reply unchanged. The methods share only that flag and need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region "Custom Lookups"

    Async Function StudyMemberLookupByPreviousStudyMemberAsync(ByVal PreviousStudyMember As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        ' The column is qualified with the table chosen here: it reads
        ' tblStudyMemberMaster.PreviousStudyMember when UseMasterDatabase is True, and
        ' tblStudyMember.PreviousStudyMember otherwise.
        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        ' String.Format writes the Guid in its default 36-character hyphenated form, wrapped in
        ' single quotes, so the column is compared with quoted text.
        Return Await StudyMemberLookupAsync(String.Format("{0}.PreviousStudyMember = '{1}'", table, PreviousStudyMember))

    End Function

    Async Function StudyMemberLookupByAuditionApplicantAsync(ByVal AuditionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        Return Await StudyMemberLookupAsync(String.Format("{0}.AuditionApplicant = '{1}'", table, AuditionApplicant))

    End Function

    Async Function StudyMemberLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        Return Await StudyMemberLookupAsync(String.Format("{0}.Debtor = '{1}'", table, Debtor))

    End Function

    ''' <summary>
    ''' InvoiceTransID is taken as a Guid, so it is matched in the same quoted Guid form as the
    ''' other lookups.
    ''' </summary>
    Async Function StudyMemberLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        Return Await StudyMemberLookupAsync(String.Format("{0}.InvoiceTransID = '{1}'", table, InvoiceTransID))

    End Function

    Async Function StudyMemberLookupByLeaveReasonAsync(ByVal LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        Return Await StudyMemberLookupAsync(String.Format("{0}.LeaveReason = '{1}'", table, LeaveReason))

    End Function

    Async Function StudyMemberLookupByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        Return Await StudyMemberLookupAsync(String.Format("{0}.PupilID = '{1}'", table, PupilID))

    End Function

    Async Function StudyMemberLookupByStudyAsync(ByVal Study As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))

        Dim table As String = If(UseMasterDatabase, "tblStudyMemberMaster", "tblStudyMember")

        ' Uses the same pattern as the lookups above, filtering on the Study column of the chosen
        ' table.
        Return Await StudyMemberLookupAsync(String.Format("{0}.Study = '{1}'", table, Study))

    End Function

#End Region

End Class
