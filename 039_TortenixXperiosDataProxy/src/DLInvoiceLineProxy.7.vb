' Adds single-column lookups for invoice lines, plus one paged fetch of full models. Each lookup
' builds a filter on one column, prefixed by the master or regular table name according to
' UseMasterDatabase, and passes it to DLInvoiceLineLookupAsync. The paged fetch instead sends
' archive, offset and take as a query string to GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' UseMasterDatabase is read on every call, so switching it between calls changes which table
    ''' name qualifies the column.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        ' A Guid interpolates in its standard hyphenated form, so it is wrapped in single quotes
        ' as a string literal.
        Dim filter As String = $"{filterTable}.PupilID = '{PupilID}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


    ''' <summary>
    ''' Follows the same pattern as the PupilID lookup, filtering on the Remission column instead.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByRemissionAsync(Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        Dim filter As String = $"{filterTable}.Remission = '{Remission}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


    Public Async Function DLInvoiceLineLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        Dim filter As String = $"{filterTable}.ServiceType = '{ServiceType}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


    Public Async Function DLInvoiceLineLookupBySubsidyAsync(Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        Dim filter As String = $"{filterTable}.Subsidy = '{Subsidy}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


    Public Async Function DLInvoiceLineLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        ' Each of these lookups differs only in the column name used in the filter.
        Dim filter As String = $"{filterTable}.VATCode = '{VATCode}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


    ''' <summary>
    ''' With the defaults this produces the query
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", so at most 10000 models are requested
    ''' per call.
    ''' </summary>
    Public Async Function GetDLInvoiceLineModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        ' Setup query
        Dim query As String = ""
        ' A Boolean interpolates as "True" or "False", and that text is sent as is.
        query &= $"IncludeArchive={IncludeArchive}"
        query &= $"&Offset={Offset}"
        query &= $"&Take={Take}"

        ' Perform query
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelList", query).ConfigureAwait(False)

    End Function


    Public Async Function DLInvoiceLineLookupBySourceTypeSourceIDAsync(SourceType As Byte, SourceID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))

        ' Setup filter
        Dim filterTable As String = If(Me.UseMasterDatabase, "tblDLInvoiceLineMaster", "tblDLInvoiceLine")
        ' Both conditions must hold; the Byte SourceType is quoted as well, so type 3 becomes '3'.
        Dim filter As String = $"{filterTable}.SourceType = '{SourceType}' And {filterTable}.SourceID = '{SourceID}'"

        ' Perform lookup
        Return Await DLInvoiceLineLookupAsync(filter)

    End Function


End Class
