' Offers one lookup for each of several Guid columns of the group member table, each returning the
' matching rows as a list of LKGroupMemberModel. Every method picks the master or regular table
' from UseMasterDatabase, builds a single-column equality filter from the Guid, and passes it to
' GroupMemberLookupAsync.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the group members whose Bursary2 column equals the given Guid.
    ''' </summary>
    Public Async Function GroupMemberLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        ' The column in the filter is qualified with this table name, so it assumes
        ' GroupMemberLookupAsync queries the same table.
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' The Guid is interpolated in its default hyphenated ToString form inside single quotes,
        ' giving a filter such as tblGroupMember.Bursary2 =
        ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Return Await GroupMemberLookupAsync($"{TableName}.Bursary2 = '{Bursary2}'")
    End Function
    ''' <summary>
    ''' Same pattern as the Bursary2 lookup, filtering on the Debtor column.
    ''' </summary>
    Public Async Function GroupMemberLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.Debtor = '{Debtor}'")
    End Function

    ''' <summary>
    ''' Filters on DiscountCodeID in the same way.
    ''' </summary>
    Public Async Function GroupMemberLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.DiscountCodeID = '{DiscountCodeID}'")
    End Function

    ''' <summary>
    ''' The four term invoice-line lookups differ only in which TermN column they compare, so a
    ''' change to one usually belongs in all four.
    ''' </summary>
    Public Async Function GroupMemberLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.Term1InvoiceLineID = '{Term1InvoiceLineID}'")
    End Function
    Public Async Function GroupMemberLookupByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.Term2InvoiceLineID = '{Term2InvoiceLineID}'")
    End Function
    Public Async Function GroupMemberLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.Term3InvoiceLineID = '{Term3InvoiceLineID}'")
    End Function
    Public Async Function GroupMemberLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))
        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        Return Await GroupMemberLookupAsync($"{TableName}.Term4InvoiceLineID = '{Term4InvoiceLineID}'")
    End Function


End Class
