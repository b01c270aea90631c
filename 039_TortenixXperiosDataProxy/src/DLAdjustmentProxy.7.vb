' Each function filters DLAdjustment lookups on one Guid column by building a text condition and
' passing it to DLAdjustmentLookupAsync. The reply from that call is returned unchanged.
' UseMasterDatabase is read on every call, so the column is qualified with whichever table it
' selects at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports System.Text.Json

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    Public Async Function DLAdjustmentLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        ' If UseMasterDatabase is True, the clause reads tblDLAdjustmentMaster.AcademicYear =
        ' '<guid>'. Otherwise the column is prefixed with tblDLAdjustment.
        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        ' Interpolation formats the Guid with its default ToString, giving 32 hex digits in
        ' hyphenated groups, and wraps it in single quotes.
        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.AcademicYear = '{AcademicYear}'")

    End Function

    Public Async Function DLAdjustmentLookupByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.AcademicYearTerm = '{AcademicYearTerm}'")

    End Function

    Public Async Function DLAdjustmentLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        ' The pattern matches the other lookups, with only the column name and parameter changed.
        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.ActivityRate = '{ActivityRate}'")

    End Function

    Public Async Function DLAdjustmentLookupByBursary1Async(Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        ' Bursary1 and Bursary2 are separate columns, so each has its own lookup rather than
        ' sharing one filter.
        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.Bursary1 = '{Bursary1}'")

    End Function

    Public Async Function DLAdjustmentLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.Bursary2 = '{Bursary2}'")

    End Function


    Public Async Function DLAdjustmentLookupByCreditReasonAsync(CreditReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        ' The condition is a single equality, so only rows whose CreditReason equals this exact
        ' Guid are selected.
        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.CreditReason = '{CreditReason}'")

    End Function

    Public Async Function DLAdjustmentLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim localTable As String = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")

        ' The Debtor filter uses the same table choice as the others.
        Return Await Me.DLAdjustmentLookupAsync($"{localTable}.Debtor = '{Debtor}'")

    End Function

End Class
