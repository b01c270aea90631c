' Each method puts one Guid into a "Name=value" string and awaits a fetch with a resource path,
' then returns the reply context as it came back. The single-line lookup calls GetModelAsync on
' the plain "DLInvoiceLine" path. The five list lookups call GetModelListAsync on that path plus a
' segment named after the method. None of these methods read or write fields, so they can be
' called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy

    Inherits TortenixBaseProxy


    ''' <summary>
    ''' The key goes to the bare "DLInvoiceLine" path with no method segment, and the reply holds
    ''' one model rather than a list.
    ''' </summary>
    Public Async Function GetDLInvoiceLineModelAsync(ByVal TransLineID As Guid) As Task(Of ServerModelReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        ' String.Format writes a Guid in its default 36-character hyphenated form after the
        ' parameter name.
        sparams = String.Format("TransLineID={0}", TransLineID)


        ' ConfigureAwait(False) lets the continuation run on any thread; the method only returns
        ' the result after this point.
        result = Await GetModelAsync(Of DLInvoiceLineModel)("DLInvoiceLine", sparams).ConfigureAwait(False)


        Return result

    End Function

    ''' <summary>
    ''' In every list lookup, the parameter name in sparams matches the key the path segment is
    ''' named by.
    ''' </summary>
    Public Async Function GetDLInvoiceLineModelListBySubsidyTransLineIDAsync(ByVal SubsidyTransLineID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelListReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        sparams = String.Format("SubsidyTransLineID={0}", SubsidyTransLineID)


        result = Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListBySubsidyTransLineID", sparams).ConfigureAwait(False)


        Return result

    End Function

    Public Async Function GetDLInvoiceLineModelListByActivityRateAsync(ByVal ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelListReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        ' ActivityRate is a Guid here, so it is sent as an identifier string, not as a number.
        sparams = String.Format("ActivityRate={0}", ActivityRate)


        result = Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByActivityRate", sparams).ConfigureAwait(False)


        Return result

    End Function

    Public Async Function GetDLInvoiceLineModelListByBursary1Async(ByVal Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelListReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        sparams = String.Format("Bursary1={0}", Bursary1)


        result = Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByBursary1", sparams).ConfigureAwait(False)


        Return result

    End Function

    ''' <summary>
    ''' This differs from the Bursary1 lookup only in the parameter name and path segment.
    ''' </summary>
    Public Async Function GetDLInvoiceLineModelListByBursary2Async(ByVal Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelListReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        sparams = String.Format("Bursary2={0}", Bursary2)


        result = Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByBursary2", sparams).ConfigureAwait(False)


        Return result

    End Function

    Public Async Function GetDLInvoiceLineModelListByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim result As ServerModelListReplyContext(Of DLInvoiceLineModel)


        Dim sparams As String


        sparams = String.Format("DiscountCodeID={0}", DiscountCodeID)


        ' Nothing here catches errors, so any failure surfaces however GetModelListAsync reports
        ' it.
        result = Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByDiscountCodeID", sparams).ConfigureAwait(False)


        Return result

    End Function


End Class
