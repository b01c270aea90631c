' Reads debtor ledger rows from the local SQLite database and fetches debtor records from the
' server. The ledger method runs a parameterised SQL command, maps each row with
' ReadDebtorsLedgerItem and puts any exception into the reply instead of throwing. The other
' methods only format their arguments into a query string. They pass it, with a route name and the
' UseMaster flag, to the base class's GetListAsync or GetAsync.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region " Ledger"

    Public Async Function SelectLookupDebtorsLedgerDetailByParentInvoiceTransIDAsync(ParentInvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))
        ' ModelList starts empty, so a query with no matching rows returns an empty list rather
        ' than Nothing.
        Dim retModel = New ServerModelListReplyContext(Of Debtor_SelectLedgerModel) With {.ModelList = New List(Of Debtor_SelectLedgerModel)}

        Using cmd As New SqliteCommand(sql_DebtorsLedgerByParentInvoiceTransID, LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = Data.CommandType.Text
                ' The Guid is bound as its string text, so rows match only if the column stores
                ' that same text form.
                cmd.Parameters.AddWithValue("@ParentInvoiceTransID", ParentInvoiceTransID.ToString)
                Using dt = Await cmd.ExecuteReaderAsync()
                    Do While dt.Read
                        ' Rows added before an exception stay in ModelList, so a failed reply can
                        ' carry a partial list.
                        retModel.ModelList.Add(ReadDebtorsLedgerItem(dt))
                    Loop
                End Using
            Catch ex As Exception
                retModel.Success = False
                retModel.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The catch sits inside the Using block, so the command is still undisposed when
                ' its SQL and parameters are documented.
                retModel.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return retModel
    End Function
#End Region


    Public Async Function GetDebtorListAsync(IncludeArchive As Boolean, Offset As Int32, Take As Int32, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' For example, False, 20 and 10 give IncludeArchive=False&Offset=20&Take=10.
        Dim query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorListAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDebtorAsync(Debtor As Guid, IncludeContact As Boolean, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DebtorModel))
        Dim query As String = String.Format("Debtor={0}&IncludeContact={1}", Debtor, IncludeContact)
        ' This single-record fetch uses the bare Debtor route and returns one model rather than a
        ' list.
        Return Await GetAsync(Of DebtorModel)("Debtor", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDebtorByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        Dim query As String = String.Format("Debtor={0}", Debtor)
        Return Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByDebtorAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDebtorByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' A Nothing name becomes empty, and escaping turns Smith & Co into Smith%20%26%20Co so the
        ' ampersand cannot split the query.
        Dim query As String = String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)
        Return Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByContactNameContactIDAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetDebtorByPostCodeAsync(PostCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DebtorModel))
        ' The post code gets the same null and escaping treatment.
        Dim query As String = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))
        Return Await GetListAsync(Of DebtorModel)("Debtor/GetDebtorByPostCodeAsync", query, UseMaster).ConfigureAwait(False)
    End Function


End Class
