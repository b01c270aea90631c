' Looks up purchases by one Guid column per method. Each method picks a table name from
' UseMasterDatabase, builds a condition comparing that table's column with the given Guid, and
' passes it to PurchaseLookupAsync, whose LKPurchaseModel list reply it returns unchanged.
Imports System.Data.Common
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

#Region " Purchase Lookup "

    Public Async Function PurchaseLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        ' UseMasterDatabase is read on every call, so changing it between calls switches which
        ' table name prefixes the column in the condition.
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        ' The Guid goes in with its default hyphenated format inside single quotes, so a value
        ' such as 0f8fad5b-d9cb-469f-a165-70867728950e gives tblPurchase.AcademicYear =
        ' '0f8fad5b-d9cb-469f-a165-70867728950e' when UseMasterDatabase is False.
        Return Await PurchaseLookupAsync($"{tblName}.AcademicYear = '{AcademicYear}'")
    End Function

    Public Async Function PurchaseLookupByActivityRateAsync(ByVal ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.ActivityRate = '{ActivityRate}'")
    End Function

    Public Async Function PurchaseLookupByBookerAsync(ByVal Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.Booker = '{Booker}'")
    End Function

    Public Async Function PurchaseLookupByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.Debtor = '{Debtor}'")
    End Function

    ''' <summary>
    ''' The three Term-numbered lookups differ only in the column they compare. Each one matches a
    ''' single term's invoice line column, never all three at once.
    ''' </summary>
    Public Async Function PurchaseLookupByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.Term1InvoiceLineID = '{Term1InvoiceLineID}'")
    End Function

    Public Async Function PurchaseLookupByTerm2InvoiceLineIDAsync(ByVal Term2InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.Term2InvoiceLineID = '{Term2InvoiceLineID}'")
    End Function

    Public Async Function PurchaseLookupByTerm3InvoiceLineIDAsync(ByVal Term3InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim tblName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{tblName}.Term3InvoiceLineID = '{Term3InvoiceLineID}'")
    End Function

#End Region
End Class
