' Each lookup method here finds group members whose one Guid column equals a given value. It picks
' the table name from UseMasterDatabase, formats a filter text of the form Table.Column = 'guid',
' and awaits GroupMemberLookupAsync with it, returning that reply unchanged. The methods differ
' only in the column they match and share no state beyond UseMasterDatabase.
Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

#Region "Lookup | Find | Query"


    Public Async Function GroupMemberLookupByProgressedFromAsync(ProgressedFrom As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        ' The flag is read on every call, so switching it between calls changes which table the
        ' next filter names.
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        ' The Guid is written in its default form of 32 lowercase hex digits in five
        ' hyphen-separated groups, enclosed in single quotes.
        Return Await GroupMemberLookupAsync(String.Format("{0}.ProgressedFrom = '{1}'", Table, ProgressedFrom))

    End Function

    Public Async Function GroupMemberLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        ' With UseMasterDatabase True this yields tblGroupMemberMaster.AcademicYear = '<guid>'.
        Return Await GroupMemberLookupAsync(String.Format("{0}.AcademicYear = '{1}'", Table, AcademicYear))

    End Function


    Public Async Function GroupMemberLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        ' Same pattern on ActivityRate; only the column name differs from the other lookups.
        Return Await GroupMemberLookupAsync(String.Format("{0}.ActivityRate = '{1}'", Table, ActivityRate))

    End Function


    Public Async Function GroupMemberLookupByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        Return Await GroupMemberLookupAsync(String.Format("{0}.AuditionApplicant = '{1}'", Table, AuditionApplicant))

    End Function


    Public Async Function GroupMemberLookupByInviteAuditionApplicantAsync(InviteAuditionApplicant As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        ' InviteAuditionApplicant is matched on its own column, separate from the
        ' AuditionApplicant lookup above.
        Return Await GroupMemberLookupAsync(String.Format("{0}.InviteAuditionApplicant = '{1}'", Table, InviteAuditionApplicant))

    End Function


    Public Async Function GroupMemberLookupByBookerAsync(Booker As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        Return Await GroupMemberLookupAsync(String.Format("{0}.Booker = '{1}'", Table, Booker))

    End Function


    Public Async Function GroupMemberLookupByBursary1Async(Bursary1 As Guid) As Task(Of Core.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel))


        Dim Table As String
        If UseMasterDatabase Then
            Table = "tblGroupMemberMaster"
        Else
            Table = "tblGroupMember"
        End If
        ' The Bursary1 column name is used exactly as written, digit included.
        Return Await GroupMemberLookupAsync(String.Format("{0}.Bursary1 = '{1}'", Table, Bursary1))

    End Function


#End Region

End Class
