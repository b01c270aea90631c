' Debtor data is fetched in two ways here. The remote methods build a "Name=value" instruction and
' pass it, with a route name and the UseMaster flag, to the inherited GetListAsync, returning its
' reply. The lookup methods run SQL text held in class fields against
' LocalDatabase.LocalDatabaseConnection and map each row into a model. On any exception they
' return the reply marked unsuccessful, with error details and a description of the command. The
' command is disposed in Finally whether the query succeeds or fails.
Imports System.Reflection
Imports Microsoft.Data.SQLite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy


#Region "Select Financial Summary"


    Public Async Function SelectFinancialSummaryAsync(ByVal Debtor As Guid,
                                                      Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        ' The Guid is formatted in its default hyphenated form, giving "Debtor=" followed by that
        ' text.
        Dim instruction As String = String.Format("Debtor={0}", Debtor)

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' captured context.
        Return Await Me.GetListAsync(Of Debtor_SelectFinancialSummaryModel)("Debtor/SelectFinancialSummaryAsync", instruction, UseMaster) _
                      .ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Selects the financial summary, used for lookup only
    ''' </summary>
    Public Async Function SelectLookupFinancialSummaryAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel))

        ' The list is created up front, so a query with no rows yields an empty list rather than
        ' Nothing.
        Dim returnValue As New ServerModelListReplyContext(Of Debtor_SelectFinancialSummaryModel)
        returnValue.ModelList = New List(Of Debtor_SelectFinancialSummaryModel)

        Dim command As New SqliteCommand(sql_Debtor_SelectFinancialSummary, LocalDatabase.LocalDatabaseConnection)

        Try

            command.CommandType = System.Data.CommandType.Text
            ' The Guid is bound as its string form, so rows match only where the column holds that
            ' same text.
            command.Parameters.AddWithValue("@Debtor", Debtor.ToString())

            Using rdr As SqliteDataReader = Await command.ExecuteReaderAsync

                Do While rdr.Read


                    Dim model As New Debtor_SelectFinancialSummaryModel

                    ' These three columns are assigned without a DBNull check; a null value here
                    ' fails the conversion and is handled by the Catch below.
                    model.DebtorBalance = rdr("DebtorBalance")
                    model.ScheduledPayments = rdr("ScheduledPayments")
                    model.LastCardPaymentStatus = rdr("LastCardPaymentStatus")

                    ' These columns may be null, so DBNull is turned into Nothing instead of being
                    ' converted.
                    If rdr("LastPayment") Is DBNull.Value Then
                        model.LastPayment = Nothing
                    Else
                        model.LastPayment = rdr("LastPayment")
                    End If

                    If rdr("LastInvoice") Is DBNull.Value Then
                        model.LastInvoice = Nothing
                    Else
                        model.LastInvoice = rdr("LastInvoice")
                    End If

                    returnValue.ModelList.Add(model)

                Loop

            End Using

        Catch ex As Exception

            ' Rows added before the failure stay in ModelList; callers should check Success before
            ' using them.
            With returnValue
                .Success = False
                .ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
            End With

        Finally

            If command IsNot Nothing Then
                ' Only the command is disposed; the shared LocalDatabaseConnection is left as it
                ' is for other callers.
                command.Dispose()
            End If

        End Try


        Return returnValue

    End Function

#End Region

#Region "Debtor_SelectForZendevioInviteModel"


    ''' <summary>
    ''' The debugger steps over this method rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function SelectForZendevioInviteAsync(Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel))

        ' This route takes no filter, so no parameters are sent.
        Dim instruction As String = String.Format("")

        Dim returnValue As ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel) = Await Me.GetListAsync(Of Debtor_SelectForZendevioInviteModel)("Debtor/SelectForZendevioInviteAsync", instruction, UseMaster) _
                     .ConfigureAwait(False)

        Return returnValue

    End Function

#End Region



#Region "Ledger"

    Public Async Function SelectLedgerAsync(ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

        Dim instruction As String = String.Format("Debtor={0}", Debtor)

        Dim returnValue As ServerModelListReplyContext(Of Debtor_SelectLedgerModel) = Await Me.GetListAsync(Of Debtor_SelectLedgerModel)("Debtor/SelectLedgerAsync", instruction, UseMaster) _
                      .ConfigureAwait(False)

        Return returnValue

    End Function

    ''' <summary>
    ''' Used specifically for lookups 
    ''' </summary>
    Public Async Function SelectLookupDebtorsLedgerByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

        Dim returnValue As New ServerModelListReplyContext(Of Debtor_SelectLedgerModel)
        returnValue.ModelList = New List(Of Debtor_SelectLedgerModel)

        Dim command As New SqliteCommand(sql_DebtorsLedgerByDebtor, LocalDatabase.LocalDatabaseConnection)

        Try

            command.CommandType = System.Data.CommandType.Text
            command.Parameters.AddWithValue("@Debtor", Debtor.ToString())

            Using rdr As SqliteDataReader = Await command.ExecuteReaderAsync

                Do While rdr.Read

                    ' Row mapping is handled by ReadDebtorsLedgerItem. An exception there ends the
                    ' loop and is caught below, and rows already read are kept.
                    Dim model As Debtor_SelectLedgerModel = Me.ReadDebtorsLedgerItem(rdr)

                    returnValue.ModelList.Add(model)

                Loop

            End Using

        Catch ex As Exception

            With returnValue
                .Success = False
                .ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                .ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
            End With

        Finally

            If command IsNot Nothing Then
                command.Dispose()
            End If

        End Try


        Return returnValue

    End Function

#End Region

End Class
