' Builds event-delegate lookup filters and one offer-selection request. Each lookup method picks
' the master or regular delegate table name from UseMasterDatabase. It then formats a condition
' comparing one column of that table to a quoted Guid and passes it to EventDelegateLookupAsync.
' SelectForOfferAsync instead sends an EventDelegateID option string to the
' EventDelegate/SelectForOffer route through GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy
    Public Async Function EventDelegateLookupByBursary1Async(Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        ' The table prefix is chosen from UseMasterDatabase each time the method is called. With
        ' it set, the condition reads tblEventDelegateMaster.Bursary1 = '<guid>'.
        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' String.Format writes the Guid in its default hyphenated 36-character form, wrapped in
        ' single quotes.
        Return Await EventDelegateLookupAsync(String.Format("{0}.Bursary1 = '{1}'", tbl, Bursary1))

    End Function
    Public Async Function EventDelegateLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Return Await EventDelegateLookupAsync(String.Format("{0}.Bursary2 = '{1}'", tbl, Bursary2))

    End Function
    Public Async Function EventDelegateLookupByBookerAsync(Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' Same shape for every lookup; only the column name in the condition changes.
        Return Await EventDelegateLookupAsync(String.Format("{0}.Booker = '{1}'", tbl, Booker))

    End Function
    Public Async Function EventDelegateLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Return Await EventDelegateLookupAsync(String.Format("{0}.Debtor = '{1}'", tbl, Debtor))

    End Function
    Public Async Function EventDelegateLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Return Await EventDelegateLookupAsync(String.Format("{0}.DiscountCodeID = '{1}'", tbl, DiscountCodeID))

    End Function
    Public Async Function SelectForOfferAsync(EventDelegateID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectForOfferModel))
        ' Gives EventDelegateID=<guid>, which goes as the options string with the route.
        Dim options As String = String.Format("EventDelegateID={0}", EventDelegateID)
        Return Await Me.GetModelListAsync(Of EventDelegate_SelectForOfferModel)("EventDelegate/SelectForOffer", options).ConfigureAwait(False)
    End Function
    Public Async Function EventDelegateLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))

        Dim tbl = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' Keyed on InvoiceTransID, it follows the same table choice and quoting as the lookups
        ' above.
        Return Await EventDelegateLookupAsync(String.Format("{0}.InvoiceTransID = '{1}'", tbl, InvoiceTransID))

    End Function
End Class
