Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Retrieve the list of Group Members for the particular remission
    ''' </summary>
    Public Async Function GroupMemberLookupByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        ' UseMasterDatabase is read on every call, so changing it affects the next lookup. True
        ' filters on tblGroupMemberMaster, and False on tblGroupMember.
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' A Guid formats as 32 hex digits with hyphens, so unlike Status it needs no quote
        ' escaping.
        Return Await GroupMemberLookupAsync(String.Format("{0}.Remission = '{1}'", tablename, Remission))
    End Function

    ''' <summary>
    ''' Retrieve the list of Group Members for the particular subject
    ''' </summary>
    Public Async Function GroupMemberLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync(String.Format("{0}.Subject = '{1}'", tablename, Subject))
    End Function

    ''' <summary>
    ''' Retrieves all groupmembers based on the subsidy provided
    ''' </summary>
    ''' <param name="Subsidy">The type of subsidy to acquire groupmembers by</param>
    Public Async Function GroupMemberLookupBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync(String.Format("{0}.Subsidy = '{1}'", tablename, Subsidy))
    End Function

    ''' <summary>
    ''' Retrieve a list of group members by a VAT code
    ''' </summary>
    ''' <param name="VATCode">The VAT Code to retrieve</param>
    Public Async Function GroupMemberLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync(String.Format("{0}.VATCode = '{1}'", tablename, VATCode))
    End Function


    Public Async Function GroupMemberLookupByStatusAsync(ByVal Status As String) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' Single quotes in Status are doubled so the value stays inside the quoted literal. A
        ' Nothing status becomes an empty string and so matches Status = ''.
        Return Await GroupMemberLookupAsync(String.Format(tablename & ".Status = '{0}'", If(Status, "").Replace("'", "''")))
    End Function

    ''' <summary>
    ''' Retrieve the list of members by a specific group and academic year
    ''' </summary>
    Public Async Function GroupMemberLookupByGroupIDAcademicYearAsync(ByVal GroupID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' The table name is joined into the format string rather than passed as an argument. It
        ' holds no braces, so {0} and {1} still map to GroupID and AcademicYear. Both conditions
        ' use the same table prefix.
        Return Await GroupMemberLookupAsync(String.Format(tablename & ".GroupID = '{0}' And " & tablename & ".AcademicYear = '{1}'", GroupID, AcademicYear))
    End Function

    ''' <summary>
    ''' Search for groupmembers by their transfered from member
    ''' </summary>
    Public Async Function GroupMemberLookupByTransferedFromAsync(ByVal TransferedFrom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim tablename = If(Me.UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync(String.Format(tablename & ".TransferedFrom = '{0}'", TransferedFrom))
    End Function

End Class
