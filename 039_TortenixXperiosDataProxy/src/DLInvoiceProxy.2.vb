' Fetches lists of DLInvoiceModel records from the server, each method selecting them by one key
' or by a combination of keys. Every method takes the same path: it formats its arguments into a
' query string of name=value pairs joined by '&', pairs that string with a fixed route under
' DLInvoice/, and awaits the inherited GetModelListAsync. The reply context is returned to the
' caller unchanged. The methods keep no state of their own, and DLInvoiceDependantsMask is always
' the last pair in each query, forwarded as given.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy

#Region "  Provider Specific Functions "

    ''' <summary>
    ''' String.Format writes a Guid in its default hyphenated form, which holds only hex digits and
    ''' hyphens, so Guid values go into the query without escaping.
    ''' </summary>
    Public Async Function GetDLInvoiceModelListByDebtorAsync(ByVal Debtor As System.Guid ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                paramList = String.Format("Debtor={0}&DLInvoiceDependantsMask={1}", Debtor, DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        ' ConfigureAwait(False) lets the rest of the method continue without the caller's
        ' synchronization context; nothing after the await needs that context, because the result
        ' is only returned.
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByDebtor", paramList).ConfigureAwait(False)

        Return listObject
            End Function

    Public Async Function GetDLInvoiceModelListByPaymentScheduleAsync(ByVal PaymentSchedule As System.Guid ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                paramList = String.Format("PaymentSchedule={0}&DLInvoiceDependantsMask={1}", PaymentSchedule, DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByPaymentSchedule", paramList).ConfigureAwait(False)

        Return listObject
            End Function

    Public Async Function GetDLInvoiceModelListByCreatedByAsync(ByVal CreatedBy As System.Guid ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                paramList = String.Format("CreatedBy={0}&DLInvoiceDependantsMask={1}", CreatedBy, DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByCreatedBy", paramList).ConfigureAwait(False)

        Return listObject
            End Function

    ''' <summary>
    ''' Both keys are sent in one query, TransID first and then Debtor, matching the order in the
    ''' route name; the route therefore receives the pair together rather than as two separate
    ''' lookups.
    ''' </summary>
    Public Async Function GetDLInvoiceModelListByTransIDDebtorAsync(ByVal TransID As System.Guid ,ByVal Debtor As System.Guid ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                paramList = String.Format("TransID={0}&Debtor={1}&DLInvoiceDependantsMask={2}", TransID, Debtor, DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByTransIDDebtor", paramList).ConfigureAwait(False)

        Return listObject
            End Function

    Public Async Function GetDLInvoiceModelListByStatusAsync(ByVal Status As String ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                ' Status is the only free-text argument, so it alone is escaped. A null Status is
                ' sent as an empty value instead of failing. A value such as "A&B" becomes
                ' "A%26B", so its ampersand cannot split the query into an extra pair.
                paramList = String.Format("Status={0}&DLInvoiceDependantsMask={1}", System.Uri.EscapeDataString(If(Status, String.Empty)), DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByStatus", paramList).ConfigureAwait(False)

        Return listObject
            End Function

    Public Async Function GetDLInvoiceModelListByDebtorAcademicYearInvoiceTypeAsync(ByVal Debtor As System.Guid ,ByVal AcademicYear As System.Guid ,ByVal InvoiceType As System.Byte ,ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel))
                Dim paramList As String

                ' InvoiceType is a Byte, so it is written as a plain decimal number from 0 to 255
                ' and needs no escaping.
                paramList = String.Format("Debtor={0}&AcademicYear={1}&InvoiceType={2}&DLInvoiceDependantsMask={3}", Debtor, AcademicYear, InvoiceType, DLInvoiceDependantsMask )

                Dim listObject As ServerModelListReplyContext(Of Tortenix.Xperios.Models.DLInvoiceModel)
        listObject = Await GetModelListAsync(Of Tortenix.Xperios.Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByDebtorAcademicYearInvoiceType", paramList).ConfigureAwait(False)

        Return listObject
            End Function
#End Region

End Class
