' Looks up group members by one Guid column at a time. Each public function picks the table name
' from the inherited UseMasterDatabase flag, builds a where clause that compares that table's
' column with the given Guid in quotes, and awaits GroupMemberLookupAsync with that text,
' returning its reply unchanged. The functions share no state beyond that flag, which is read on
' each call, so they need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GroupMemberLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        ' The table name qualifies the column so that the clause names the table the flag selects:
        ' with UseMasterDatabase True the column becomes tblGroupMemberMaster.Term5InvoiceLineID,
        ' otherwise tblGroupMember.Term5InvoiceLineID.
        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' The Guid is formatted by its default ToString, as 32 hex digits in hyphenated groups,
        ' and wrapped in single quotes as a string literal.
        Dim whereClause As String = $"{tableName}.Term5InvoiceLineID = '{Term5InvoiceLineID}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Dim whereClause As String = $"{tableName}.Term6InvoiceLineID = '{Term6InvoiceLineID}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByGroupIDAsync(GroupID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' With UseMasterDatabase False, this yields tblGroupMember.GroupID = '<guid>' for the
        ' passed GroupID.
        Dim whereClause As String = $"{tableName}.GroupID = '{GroupID}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Dim whereClause As String = $"{tableName}.InterestSource = '{InterestSource}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Dim whereClause As String = $"{tableName}.LeaveReason = '{LeaveReason}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Dim whereClause As String = $"{tableName}.AdditionalInformationForm = '{AdditionalInformationForm}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


    Public Async Function GroupMemberLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim tableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' This follows the same pattern as the other lookups, and only the column name PupilID
        ' differs.
        Dim whereClause As String = $"{tableName}.PupilID = '{PupilID}'"

        Return Await GroupMemberLookupAsync(whereClause)

    End Function


End Class
