' Fetches purchase data through the helpers inherited from TortenixBaseProxy. Each lookup method
' chooses the master or regular purchase table from UseMasterDatabase and builds a condition
' comparing one Guid column of that table with the given value. It then passes that condition to
' PurchaseLookupAsync. GetPurchaseModelListAsync instead sends archive and paging options as query
' parameters to the Purchase/GetPurchaseModelList route.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

    Public Async Function PurchaseLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        ' The column is qualified with the same table name the flag selects, so with
        ' UseMasterDatabase set the condition reads tblPurchaseMaster.Term4InvoiceLineID = 'guid',
        ' with the Guid written in its default hyphenated form.
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.Term4InvoiceLineID = '{Term4InvoiceLineID}'")
    End Function

    Public Async Function PurchaseLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.Term5InvoiceLineID = '{Term5InvoiceLineID}'")
    End Function

    Public Async Function GetPurchaseModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        ' Booleans interpolate as True or False, so the defaults produce
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim BuiltURL = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelList", BuiltURL).ConfigureAwait(False)
    End Function

    Public Async Function PurchaseLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.Term6InvoiceLineID = '{Term6InvoiceLineID}'")
    End Function

    Public Async Function PurchaseLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.AdditionalInformationForm = '{AdditionalInformationForm}'")
    End Function

    ''' <summary>
    ''' One call matches a single PupilID, so several pupils need separate calls.
    ''' </summary>
    Public Async Function PurchaseLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.PupilID = '{PupilID}'")
    End Function

    Public Async Function PurchaseLookupByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
        Dim TableName = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
        Return Await PurchaseLookupAsync($"{TableName}.ResourceGroup = '{ResourceGroup}'")
    End Function

End Class
