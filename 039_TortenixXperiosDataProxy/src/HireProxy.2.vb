' Fetches lists of hire records filtered by a single Guid-valued field, with one public async
' method per field. Each method turns its Guid argument into one Name=value query string and
' passes it to the inherited GetModelListAsync, along with a route of the form
' Hire/GetHireModelListBy plus the field name. The reply context of HireModel items is returned
' unchanged. The methods share no state, so they can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Get Model List"

    Public Async Function GetHireModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' The filter is sent as Name=value. Every method here builds the same shape, so keep it
        ' when adding filters. The Guid interpolates in its default hyphenated 36-character form,
        ' so the Booker string is 7 + 36 = 43 characters.
        Dim queryString As String = $"ActivityRate={ActivityRate}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context, so a UI thread blocking on this task does not deadlock here.
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByActivityRate", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim queryString As String = $"Booker={Booker}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByBooker", queryString).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Bursary1 and Bursary2 use separate routes; each route suffix matches the query name its
    ''' method sends.
    ''' </summary>
    Public Async Function GetHireModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim queryString As String = $"Bursary1={Bursary1}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByBursary1", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim queryString As String = $"Bursary2={Bursary2}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByBursary2", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim queryString As String = $"Debtor={Debtor}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByDebtor", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' "DiscountCodeID=" is 15 characters, so this query string is 15 + 36 = 51 characters.
        Dim queryString As String = $"DiscountCodeID={DiscountCodeID}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByDiscountCodeID", queryString).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' "Term1InvoiceLineID=" is 19 characters, giving a 55-character query string.
        Dim queryString As String = $"Term1InvoiceLineID={Term1InvoiceLineID}"
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm1InvoiceLineID", queryString).ConfigureAwait(False)
    End Function

#End Region

End Class
