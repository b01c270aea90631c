' Builds filter text for the teacher pay claim lookup. Each public method picks the master or
' regular table name from UseMasterDatabase, joins it to one or two column conditions, and passes
' the string to TeacherPayClaimLookupAsync, awaiting its reply. The methods share no state beyond
' that flag, so the order of calls does not matter.
Imports System.Net.WebRequestMethods
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.WebClients
Imports Tortenix.Xperios.DataProxy.DBTypes
Imports Tortenix.Xperios.DataProxy.ListBuilder
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

#Region "Methods"

    Public Async Function TeacherPayClaimLookupByDiaryIDAsync(ByVal DiaryID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        ' The prefix comes from the same flag that chooses the table, so the column is qualified
        ' with whichever table is in use. The flag is read on each call, so changing it affects
        ' only later lookups.
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        ' Interpolating a Guid gives its hyphenated 36-character form, wrapped in quotes as a
        ' literal.
        Return Await TeacherPayClaimLookupAsync($"{Table}.DiaryID = '{DiaryID}'")
    End Function
    Public Async Function TeacherPayClaimLookupByPayScaleAsync(ByVal PayScale As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        Return Await TeacherPayClaimLookupAsync($"{Table}.PayScale = '{PayScale}'")
    End Function
    Public Async Function TeacherPayClaimLookupByTaskResultAsync(ByVal TaskResult As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        Return Await TeacherPayClaimLookupAsync($"{Table}.TaskResult = '{TaskResult}'")
    End Function
    Public Async Function TeacherPayClaimLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        Return Await TeacherPayClaimLookupAsync($"{Table}.TeacherID = '{TeacherID}'")
    End Function
    Public Async Function TeacherPayClaimLookupByTeacherContractAsync(ByVal TeacherContract As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        Return Await TeacherPayClaimLookupAsync($"{Table}.TeacherContract = '{TeacherContract}'")
    End Function
    Public Async Function TeacherPayClaimLookupByPayClaimProcessedAsync(ByVal PayClaimProcessed As Date) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        ' String.Format with a custom pattern is used so that the date text carries milliseconds.
        ' For example, a time 5 ms past the second ends in ".005", and any finer ticks are dropped
        ' from the text.
        Return Await TeacherPayClaimLookupAsync(String.Format(Table & ".PayClaimProcessed = '{0:yyyy-MM-dd HH:mm:ss.fff}'", PayClaimProcessed))
    End Function
    Public Async Function TeacherPayClaimLookupByTeacherIDPayClaimProcessedAsync(ByVal TeacherID As Guid, ByVal PayClaimProcessed As Date) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblTeacherPayClaimMaster", "tblTeacherPayClaim")
        ' Both conditions use the same table prefix and are joined with And, so a claim must match
        ' the teacher and the processed time together.
        Return Await TeacherPayClaimLookupAsync(String.Format(Table & ".TeacherID = '{0}' And " & Table & ".PayClaimProcessed = '{1:yyyy-MM-dd HH:mm:ss.fff}'", TeacherID, PayClaimProcessed))
    End Function

#End Region

End Class
