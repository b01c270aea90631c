' Keeps a local SQLite table of invoice lines in step with a fixed schema version, maps its rows
' to lookup models, and fetches invoice line lists from a remote service by one key each. The
' master flag set at construction adds the "Master" suffix to the table name, and
' ValidateLocalTable and LookupSQL both use it, so they always target the same table. A row read
' through ReadLookup must come from that table with its full column set, which ValidateLocalTable
' creates when the table is missing.
Imports Tortenix.Xperios.Core
Imports System.Net.Http
Imports System.Net.Http.Json
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite


Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy
    Public Sub New()
    End Sub
    ''' <summary>
    ''' This overload turns the unauthorised API service on by default, while the Boolean-only
    ''' overload below turns it off by default.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject stays True when the table exists at version 5. It becomes False when the table
    ''' was dropped and/or created, so an empty table is signalled. Success is False when the
    ''' version or existence check fails, or when the drop fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName = "tblDLInvoiceLine"
        If UseMasterDatabase Then TableName &= "Master"
        Using conn As New DatabaseConnection
            ' The stored version must equal this value. For example, a stored 4 with an existing
            ' table leads to a drop and a recreate, losing its local rows. Raising this number
            ' forces that rebuild on the next call.
            Dim TableVersionNumber = 5
            Dim osr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If osr.Success = False Then
                ' The Integer reply's failure is carried into a Boolean reply whose ReplyObject is
                ' False.
                result = osr.AsServerObjectReplyContext(False)
                Return result
            End If
            Dim bRes As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, conn.Connection)
            If bRes.Success = False Then Return bRes
            If osr.ReplyObject <> TableVersionNumber OrElse bRes.ReplyObject = False Then
                Dim sSQL As List(Of String)
                ' The drop runs only when the table exists, so a missing table goes straight to
                ' creation.
                If bRes.ReplyObject Then
                    'Drop this table
                    Dim IRes As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
                    If IRes.Success = False Then
                        result.Success = False
                        result.ErrorContext = IRes.ErrorContext
                        Return result
                    End If
                End If
                'Create a new table
                sSQL = DLInvoiceLineModel.GetCreateSQLite(UseMasterDatabase)
                For Each s As String In sSQL
                    LocalDatabase.ExecuteLocalSQL(s, conn.Connection)
                Next
                ' This value is reached after either a rebuild or a first creation.
                result.ReplyObject = False
            End If
        End Using
        Return result
    End Function
    ''' <summary>
    ''' The reader must be positioned on a row. Non-nullable Guid columns go through Guid.Parse,
    ''' which throws on text that is not a Guid. Nullable Guid columns are read through
    ''' ReadSQLiteNullable. SourceType is narrowed to a Byte with CByte, which throws for values
    ''' above 255.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDLInvoiceLineModel
        Dim oRet As New LKDLInvoiceLineModel With {
            .TransLineID = Guid.Parse(sdr("TransLineID")), .TransID = Guid.Parse(sdr("TransID")), .TransLineNo = sdr("TransLineNo"), .VATCode = Guid.Parse(sdr("VATCode")), .VATRate = sdr("VATRate"),
            .Cost = sdr("Cost"), .Subsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subsidy"), "Guid"), .SubsidyAmt = sdr("SubsidyAmt"), .SubsidyTransLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SubsidyTransLineID"), "Guid"), .Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid"),
            .Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid"), .Bursary1Amt = sdr("Bursary1Amt"), .Bursary2Amt = sdr("Bursary2Amt"), .Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid"), .RemissionAmt = sdr("RemissionAmt"),
            .DiscountCodeID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid"), .DiscountCodeAmt = sdr("DiscountCodeAmt"), .DiscountDsc = sdr("DiscountDsc"), .SiblingDiscount = sdr("SiblingDiscount"), .MultiDiscount = sdr("MultiDiscount"),
            .Discount = sdr("Discount"), .DeliveryCharge = sdr("DeliveryCharge"), .GoodsValue = sdr("GoodsValue"), .VATValue = sdr("VATValue"), .Narrative = sdr("Narrative"),
            .LedgerCode = Guid.Parse(sdr("LedgerCode")), .ServiceType = Guid.Parse(sdr("ServiceType")), .SourceType = CByte(sdr("SourceType")), .SourceID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SourceID"), "Guid"), .ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
            .PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid"), .Reference = sdr("Reference"), .CalculationDsc = sdr("CalculationDsc")}
        Return oRet
    End Function
    ''' <summary>
    ''' This query returns every row and column of the table that ValidateLocalTable maintains, and
    ''' ReadLookup expects that column set.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sSQL = "tblDLInvoiceLine"
        If UseMasterDatabase Then sSQL &= "Master"
        Return "Select * from " & sSQL & ""
    End Function

    Public Async Function GetDLInvoiceLineModelListByTransIDAsync(TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' All four fetchers send "Name=value"; keep this shape when adding one.
        Dim sParams As String = String.Format("TransID={0}", TransID)
        ' A Guid is formatted with its default hyphenated form, giving text such as "TransID="
        ' followed by 36 characters. ConfigureAwait(False) lets the continuation resume without
        ' the captured context.
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByTransID", sParams).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' This fetcher follows the same pattern as the TransID one, keyed on the ledger code.
        Dim sParams As String = String.Format("LedgerCode={0}", LedgerCode)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByLedgerCode", sParams).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' This fetcher follows the same pattern, keyed on the pupil.
        Dim sParams As String = String.Format("PupilID={0}", PupilID)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByPupilID", sParams).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListByRemissionAsync(Remission As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' This fetcher follows the same pattern, keyed on the remission Guid.
        Dim sParams As String = String.Format("Remission={0}", Remission)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByRemission", sParams).ConfigureAwait(False)
    End Function


End Class
