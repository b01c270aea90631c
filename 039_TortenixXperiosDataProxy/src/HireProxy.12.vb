' Each function builds an SQL condition on the hire table and passes it to HireLookupAsync,
' returning that call's reply unchanged. UseMasterDatabase is read on every call, so the columns
' are qualified with tblHireMaster when it is True and with tblHire otherwise. The four Guid
' lookups compare one key column, one lookup matches a Status text, and the last three combine
' status, date and deletion tests.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy : Inherits TortenixBaseProxy

    Public Async Function HireLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        ' The table name is read per call, so changing UseMasterDatabase between calls switches
        ' the table that the condition names.
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        ' A Guid formats as hex digits and hyphens, so it can sit inside single quotes without
        ' escaping.
        Return Await HireLookupAsync($"{tableName}.ServiceType = '{ServiceType}'")
    End Function

    Public Async Function HireLookupBySubsidyAsync(Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        Return Await HireLookupAsync($"{tableName}.Subsidy = '{Subsidy}'")
    End Function

    Public Async Function HireLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        Return Await HireLookupAsync($"{tableName}.VATCode = '{VATCode}'")
    End Function

    Public Async Function HireLookupByTransferedFromAsync(TransferedFrom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        Return Await HireLookupAsync($"{tableName}.TransferedFrom = '{TransferedFrom}'")
    End Function

    Public Async Function HireLookupByStatusAsync(Status As String) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")

        ' Single quotes are doubled so the text stays one SQL literal, so O'Neil becomes
        ' 'O''Neil'.
        Return Await HireLookupAsync($"{tableName}.Status = '{Replace(Status, "'", "''")}'")
    End Function

    Public Async Function HireLookupActiveAsync() As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        ' A hire counts as active when its status is A or R, it has no FinishDate and
        ' RecordDeleted is 0.
        Return Await HireLookupAsync($"{tableName}.Status in ('A','R') and {tableName}.FinishDate is Null and {tableName}.RecordDeleted=0")
    End Function

    Public Async Function HireLookupTerminatedAsync() As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        ' This uses the same status and deletion tests as the active lookup, but requires a
        ' FinishDate and an empty ProgressedTo.
        Return Await HireLookupAsync($"{tableName}.Status in ('A','R') and {tableName}.FinishDate is not Null and ProgressedTo is Null and {tableName}.RecordDeleted=0")
    End Function

    Public Async Function HireLookupAwaitingAcceptanceAsync() As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
        Dim tableName As String = If(UseMasterDatabase, "tblHireMaster", "tblHire")
        ' Only status A matches here, and the row must be unfinished with no AcceptedDate.
        Return Await HireLookupAsync($"{tableName}.Status in ('A') and {tableName}.FinishDate is Null and {tableName}.AcceptedDate is Null and {tableName}.RecordDeleted=0")
    End Function
End Class
