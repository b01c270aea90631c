' Fetches debtor data for three queries. The two financial-summary and invite methods pass a route
' and a formatted query string to GetModelListAsync. The lookup variant instead runs a SQLite
' query itself, maps each row into a model and reports any exception inside the returned reply
' rather than throwing it.
Imports System.Net.Http
Imports System.Text.Json

Imports Microsoft.Data.Sqlite

Imports Newtonsoft.Json

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectFinancialSummaryAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        ' The Guid is formatted into a single "Debtor=<guid text>" pair, which is sent with the
        ' route.
        Dim x As String = String.Format("Debtor={0}",
                                       Debtor
                                       )

        Return Await GetModelListAsync(Of Debtor_SelectFinancialSummaryModel)("Debtor/SelectFinancialSummary", x).ConfigureAwait(False)

    End Function

    Public Async Function SelectLookupFinancialSummaryAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        ' ModelList is created before the query runs, so a caller gets an empty list rather than
        ' Nothing when no rows match or the query fails.
        Dim x_ServerReply As New ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel)
        x_ServerReply.ModelList = New List(Of Debtor_SelectFinancialSummaryModel)

        Using x_Connection As New DatabaseConnection
            Using x_Command As New SqliteCommand(sql_Debtor_SelectFinancialSummary, x_Connection.Connection)
                Try
                    x_Command.CommandType = CommandType.Text
                    ' The Guid is bound as its string form, so the SQL compares it as text.
                    x_Command.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                    Using x_Reader = Await x_Command.ExecuteReaderAsync().ConfigureAwait(False)
                        ' Each row becomes one model. A DBNull balance would make CDec throw,
                        ' which ends in the Catch with the rows already read still in the list.
                        While x_Reader.Read
                            Dim x_Model As New Debtor_SelectFinancialSummaryModel
                            x_Model.DebtorBalance = CDec(x_Reader("DebtorBalance"))
                            x_Model.ScheduledPayments = CDec(x_Reader("ScheduledPayments"))
                            x_Model.LastCardPaymentStatus = CStr(x_Reader("LastCardPaymentStatus"))
                            ' Only the two date columns are checked for DBNull, and a null date
                            ' becomes Nothing.
                            If x_Reader("LastPayment") Is DBNull.Value Then
                                x_Model.LastPayment = Nothing
                            Else
                                x_Model.LastPayment = CDate(x_Reader("LastPayment"))
                            End If
                            If x_Reader("LastInvoice") Is DBNull.Value Then
                                x_Model.LastInvoice = Nothing
                            Else
                                x_Model.LastInvoice = CDate(x_Reader("LastInvoice"))
                            End If
                            x_ServerReply.ModelList.Add(x_Model)
                        End While
                    End Using
                Catch ex As Exception
                    x_ServerReply.Success = False
                    ' The error context gets this method's signature, and then the command as
                    ' documented by ProxyHelper.
                    x_ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    x_ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(x_Command)
                End Try
            End Using
        End Using

        Return x_ServerReply

    End Function

    Public Async Function SelectForZendevioInviteAsync() As Task(Of ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel))

        ' The invite query takes no parameters, so the query string is empty.
        Dim x As String = String.Format(""
                                       )

        Return Await GetModelListAsync(Of Debtor_SelectForZendevioInviteModel)("Debtor/SelectForZendevioInvite", x).ConfigureAwait(False)

    End Function

End Class
