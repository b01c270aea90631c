' Finds DLAdjustment lookup records by matching one Guid column, or two in one case, against a
' given value. Each method follows the same pattern. It chooses the table name from
' UseMasterDatabase, builds a condition string with that name as the column qualifier, and awaits
' DLAdjustmentLookupAsync with that string. The reply from DLAdjustmentLookupAsync is returned
' unchanged.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    Public Async Function DLAdjustmentLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        ' UseMasterDatabase is read on every call, so changing it between calls switches the
        ' condition's qualifier between tblDLAdjustmentMaster (True) and tblDLAdjustment (False).
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                             )
        ' A Guid interpolates in its default hyphenated 36-character form, quoted, giving a string
        ' like tblDLAdjustment.DiscountCodeID = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.DiscountCodeID = '{DiscountCodeID}'"
        )
    End Function

    ''' <summary>
    ''' Both Guids go into one condition.
    ''' </summary>
    Public Async Function DLAdjustmentLookupByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                             )
        ' The two comparisons are joined with And, so a row must match both Debtor and
        ' InvoiceTransID. Both columns carry the same table qualifier.
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.Debtor = '{Debtor}' And {sTable}.InvoiceTransID = '{InvoiceTransID}'"
        )
    End Function

    ''' <summary>
    ''' LedgerCode is a Guid here and is quoted like the other keys.
    ''' </summary>
    Public Async Function DLAdjustmentLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                             )
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.LedgerCode = '{LedgerCode}'"
        )
    End Function

    ''' <summary>
    ''' The condition is built the same way as the other single-column lookups, on PupilID.
    ''' </summary>
    Public Async Function DLAdjustmentLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                             )
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.PupilID = '{PupilID}'"
        )
    End Function

    Public Async Function DLAdjustmentLookupByRemissionAsync(Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                             )
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.Remission = '{Remission}'"
        )
    End Function

    ''' <summary>
    ''' The condition compares the ServiceType column, qualified with the chosen table name, to the
    ''' Guid value.
    ''' </summary>
    Public Async Function DLAdjustmentLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                                 )
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.ServiceType = '{ServiceType}'"
        )
    End Function

    ''' <summary>
    ''' Matches on the Subsidy column in the same single-condition form.
    ''' </summary>
    Public Async Function DLAdjustmentLookupBySubsidyAsync(Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim sTable As String = If(Me.UseMasterDatabase,
                                "tblDLAdjustmentMaster",
                                "tblDLAdjustment"
                                 )
        Return Await Me.DLAdjustmentLookupAsync(
            $"{sTable}.Subsidy = '{Subsidy}'"
        )
    End Function


End Class
