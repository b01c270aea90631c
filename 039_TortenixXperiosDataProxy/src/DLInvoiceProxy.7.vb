Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Asynchronously performs a lookup for DLInvoice records based on the specified debtor and invoice type, returning a list of lookup models.
    ''' </summary>
    ''' <param name="Debtor">The unique identifier (GUID) of the debtor for which to filter the invoices.</param>
    ''' <param name="InvoiceType">The type of invoice to filter by, represented as a byte.</param>
    ''' <returns>
    ''' A <see cref="ServerLKModelListReplyContext{Models.LKDLInvoiceModel}"/> containing a list of <see cref="Models.LKDLInvoiceModel"/> 
    ''' objects that match the specified debtor and invoice type, or an empty list if no records are found.
    ''' </returns>
    Public Async Function DLInvoiceLookupByDebtorInvoiceTypeAsync(ByVal Debtor As Guid, ByVal InvoiceType As Byte) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))
        Dim Tbl As String

        ' Both conditions are qualified with the table in use: tblDLInvoiceMaster when
        ' UseMasterDatabase is set, otherwise tblDLInvoice.
        Tbl = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")

        ' The byte is written as a quoted literal, so 3 becomes '3'.
        Return Await Me.DLInvoiceLookupAsync($"{Tbl}.Debtor = '{Debtor}' And {Tbl}.InvoiceType = '{InvoiceType}'")
    End Function


    ''' <summary>
    ''' Asynchronously retrieves a list of debtor wallet dashboard models for a specified debtor.
    ''' </summary>
    ''' <param name="Debtor">The unique identifier (GUID) of the debtor for which to retrieve the wallet models.</param>
    ''' <returns>
    ''' A <see cref="ServerModelListReplyContext{Models.DLInvoice_SelectDashboardWalletByDebtorModel}"/> 
    ''' containing a list of <see cref="Models.DLInvoice_SelectDashboardWalletByDebtorModel"/> 
    ''' for the specified debtor. If no models are found, the list will be empty.
    ''' </returns>
    Public Async Function SelectDashboardWalletByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Models.DLInvoice_SelectDashboardWalletByDebtorModel))
        ' The GUID goes in unquoted, in its default hyphenated form, as the filter for the
        ' server endpoint.
        Dim Filter As String = $"Debtor={Debtor}"

        Dim Response As ServerModelListReplyContext(Of Models.DLInvoice_SelectDashboardWalletByDebtorModel)

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Response = Await Me.GetModelListAsync(Of Models.DLInvoice_SelectDashboardWalletByDebtorModel)("DLInvoice/SelectDashboardWalletByDebtor", Filter).ConfigureAwait(False)

        Return Response
    End Function


    ''' <summary>
    ''' Asynchronously retrieves a distinct list of transaction IDs for DLInvoiceLines based on the provided TransLineIDs.
    ''' </summary>
    ''' <param name="Term1InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <param name="Term2InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <param name="Term3InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <param name="Term4InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <param name="Term5InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <param name="Term6InvoiceLineID">Nullable TransLineID from Term Agreement</param>
    ''' <returns>
    ''' A <see cref="ServerObjectListReplyContext{Guid}"/> containing a distinct list of transaction IDs 
    ''' associated with the specified TransLineIDs. The response includes success status and any error information 
    ''' if applicable.
    ''' </returns>
    Public Async Function GetInvoiceTransID(Term1InvoiceLineID As Guid?, Term2InvoiceLineID As Guid?, Term3InvoiceLineID As Guid?, Term4InvoiceLineID As Guid?, Term5InvoiceLineID As Guid?, Term6InvoiceLineID As Guid?) As Task(Of ServerObjectListReplyContext(Of Guid))
        Dim Response As New ServerObjectListReplyContext(Of Guid)

        Dim Filter As String = ""

        ' The first ID present starts the filter, and each later one adds " or " only once the
        ' filter has text. Passing only the second and fifth IDs gives "TransLineID='x' or
        ' TransLineID='y'".
        If Term1InvoiceLineID.HasValue Then Filter &= $"TransLineID='{Term1InvoiceLineID}'"
        If Term2InvoiceLineID.HasValue Then
            If Filter <> "" Then Filter &= " or "
            Filter &= $"TransLineID='{Term2InvoiceLineID}'"
        End If
        If Term3InvoiceLineID.HasValue Then
            If Filter <> "" Then Filter &= " or "
            Filter &= $"TransLineID='{Term3InvoiceLineID}'"
        End If

        If Term4InvoiceLineID.HasValue Then
            If Filter <> "" Then Filter &= " or "
            Filter &= $"TransLineID='{Term4InvoiceLineID}'"
        End If

        If Term5InvoiceLineID.HasValue Then
            If Filter <> "" Then Filter &= " or "
            Filter &= $"TransLineID='{Term5InvoiceLineID}'"
        End If

        If Term6InvoiceLineID.HasValue Then
            If Filter <> "" Then Filter &= " or "
            Filter &= $"TransLineID='{Term6InvoiceLineID}'"
        End If


        If Filter = "" Then Return Response

        ' Distinct collapses several instalment lines on the same invoice into a single
        ' TransID.
        Dim sSQLCommand As String = $"Select Distinct TransID from tblDLInvoiceLine where {Filter}"

        ' Both Using blocks dispose the connection and command on either return path.
        Using DBConnection As New DatabaseConnection
            Using Command As New Microsoft.Data.Sqlite.SqliteCommand(sSQLCommand, DBConnection.Connection)
                Try
                    Command.CommandType = Data.CommandType.Text
                    Using aReader As Microsoft.Data.Sqlite.SqliteDataReader = Await Command.ExecuteReaderAsync
                        While aReader.Read()
                            ' TransID comes back as text. Guid.Parse throws on any value that
                            ' is not a GUID, which sends control to the Catch below.
                            Response.ObjectList.Add(Guid.Parse(aReader(0)))
                        End While
                    End Using

                    Return Response
                Catch ex As Exception

                    ' Rows read before the failure stay in ObjectList, so callers must check
                    ' Success before using the list.
                    Response.Success = False
                    Response.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The SQL text of the failing command goes into the error context for
                    ' diagnosis.
                    Response.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
                    Return Response
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Asynchronously performs a lookup for invoice options based on the specified criteria.
    ''' </summary>
    ''' <param name="InvoiceOption">The option to filter invoices, represented as an enum value.</param>
    ''' <param name="InvoiceFilter">The filter criteria for the invoice number or related text.</param>
    ''' <param name="FromDate">The start date for filtering invoices by transaction date.</param>
    ''' <param name="Todate">The end date for filtering invoices by transaction date.</param>
    ''' <returns>
    ''' A <see cref="ServerLKModelListReplyContext{Models.LKDLInvoiceModel}"/> containing a list of 
    ''' <see cref="Models.LKDLInvoiceModel"/> objects that match the specified criteria, along with 
    ''' relevant lookup information.
    ''' </returns>
    Public Async Function DLInvoiceLookupByOptionsync(ByVal InvoiceOption As Models.DLInvoiceModel.InvoiceOptionEnum, ByVal InvoiceFilter As String, ByVal FromDate As DateTime, ByVal Todate As DateTime) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))
        Dim Filter As String = ""

        Select Case InvoiceOption
            ' None adds no status condition. With no number or dates either, the lookup gets
            ' an empty filter.
            Case Models.DLInvoiceModel.InvoiceOptionEnum.None
                Filter = ""

            Case Models.DLInvoiceModel.InvoiceOptionEnum.Unpaid
                ' A nonzero TransValue minus PaidValue counts, whatever its sign. With
                ' TransValue 100 and PaidValue 40 the 60 still owed includes the invoice, and
                ' an overpayment is included as well. Invoices with a payment schedule are
                ' left out.
                Filter = "TransValue-PaidValue<>0 and PaymentSchedule is null and Status='N'"

            Case Models.DLInvoiceModel.InvoiceOptionEnum.Draft
                Filter = "Status='D'"

            Case Models.DLInvoiceModel.InvoiceOptionEnum.Release
                Filter = "Status='R'"

        End Select


        If InvoiceFilter <> "" Then
            If Filter <> "" Then Filter &= " and "
            ' Single quotes are doubled so the typed text stays inside the SQL literal. The
            ' trailing % makes this a prefix match on the invoice number read as text, so "12"
            ' matches 12, 120 and 1234.
            Filter &= $"CAST(TransNo AS TEXT) LIKE '{InvoiceFilter.Replace("'", "''")}%'"
        End If
        ' For a DateTime, Nothing is DateTime.MinValue, so an unset date adds no bound. Only
        ' the date part is written, in yyyy-MM-dd form, and the time of day is dropped.
        If FromDate <> Nothing Then
            If Filter <> "" Then Filter &= " and "
            Filter &= $"TransDate >= '{FromDate:yyyy-MM-dd}'"
        End If
        If Todate <> Nothing Then
            If Filter <> "" Then Filter &= " and "
            Filter &= $"TransDate <= '{Todate:yyyy-MM-dd}'"
        End If

        Return Await Me.DLInvoiceLookupAsync(Filter)
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a list of invoice breakdown models based on the provided transaction ID.
    ''' </summary>
    ''' <param name="TransID">The unique identifier (GUID) of the transaction for which to retrieve the invoice breakdown.</param>
    ''' <returns>
    ''' A <see cref="ServerModelListReplyContext{Models.DLInvoice_SelectInvoiceBreakdownByTransIDModel}"/> 
    ''' containing a list of <see cref="Models.DLInvoice_SelectInvoiceBreakdownByTransIDModel"/> 
    ''' for the specified transaction.
    ''' </returns>
    Public Async Function SelectInvoiceBreakdownByTransIDAsync(ByVal TransID As Guid) As Task(Of ServerModelListReplyContext(Of Models.DLInvoice_SelectInvoiceBreakdownByTransIDModel))
        Dim Response As ServerModelListReplyContext(Of Models.DLInvoice_SelectInvoiceBreakdownByTransIDModel)
        Dim Filter As String = $"TransID={TransID}"

        Response = Await Me.GetModelListAsync(Of Models.DLInvoice_SelectInvoiceBreakdownByTransIDModel)("DLInvoice/SelectInvoiceBreakdownByTransID", Filter).ConfigureAwait(False)

        Return Response
    End Function

End Class
