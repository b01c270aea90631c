' Gives a client access to invoice data: it prepares a local SQLite table for invoice lookups and
' fetches invoice models from a remote service through request helpers inherited from the base
' proxy. UseMasterDatabase picks either the plain table or its "Master" variant, and
' ValidateLocalTable, LookupSQL and the create script all follow it, so it must be set before they
' are called. ReadLookup maps one row of the LookupSQL result to a lookup model. Each async method
' builds a query string from its arguments and passes it to the base class with an endpoint path.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy
    Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the constructor below, so
    ''' the two overloads behave differently when it is omitted.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True when the table already exists at the current version and nothing was changed,
    ''' and False after it was created or rebuilt. On any failure it returns with Success set to
    ''' False and the error context of the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim retVal As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        Dim TableName As String = "tblDLInvoice"
        If (Me.UseMasterDatabase = True) Then TableName &= "Master"

        Using dbconn As New DatabaseConnection
            ' The table is kept only when its stored version equals this number, so raising it
            ' forces a drop and rebuild on the next call.
            Dim CurrentVersion As Integer = 3

            Dim dbv = LocalDatabase.GetLocalObjectVersionNo(TableName, dbconn.Connection)
            If dbv.Success = False Then
                retVal = dbv.AsServerObjectReplyContext(Of Boolean)(False)
                Return retVal
            End If

            Dim dbTableExists = LocalDatabase.TableExists(TableName, dbconn.Connection)
            If dbTableExists.Success = False Then Return dbTableExists
            ' For example, stored version 3 with the table present returns True at once, while
            ' version 2 with the table present drops it, recreates it and returns False.
            If dbv.ReplyObject = CurrentVersion AndAlso dbTableExists.ReplyObject = True Then Return retVal

            ' Dropping discards every row held locally, so callers must be able to repopulate the
            ' table after a rebuild.
            If dbTableExists.ReplyObject = True Then
                'Drop table and recreate.
                Dim dbdt = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbconn.Connection)
                If dbdt.Success = False Then
                    retVal.Success = False
                    retVal.ErrorContext = dbdt.ErrorContext
                    Return retVal
                End If
            End If

            Dim CreateSQL As List(Of String) = DLInvoiceModel.GetCreateSQLite(Me.UseMasterDatabase)
            ' Statements run in list order, and the first failure stops the loop, which can leave
            ' the table partly built.
            For Each strSQL In CreateSQL
                Dim dbct = LocalDatabase.ExecuteLocalSQL(strSQL, dbconn.Connection)
                If dbct.Success = False Then
                    retVal.Success = False
                    retVal.ErrorContext = dbct.ErrorContext
                    Return retVal
                End If
            Next
            retVal.ReplyObject = False
        End Using


        Return retVal
    End Function
    ''' <summary>
    ''' Reads columns by name, so the query must return all of these columns. Columns read with
    ''' Guid.Parse must hold GUID text, while the columns read through ReadSQLiteNullable may be
    ''' null.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKDLInvoiceModel
        Dim lkDLInvoice As New LKDLInvoiceModel
        lkDLInvoice.TransID = Guid.Parse(sdr("TransID"))
        lkDLInvoice.TransNo = sdr("TransNo")
        lkDLInvoice.TransDate = sdr("TransDate")
        lkDLInvoice.Debtor = Guid.Parse(sdr("Debtor"))
        lkDLInvoice.TransValue = sdr("TransValue")
        lkDLInvoice.PaidValue = sdr("PaidValue")
        lkDLInvoice.Status = sdr("Status")
        lkDLInvoice.OrderNo = sdr("OrderNo")
        lkDLInvoice.InvoiceHeading = sdr("InvoiceHeading")
        lkDLInvoice.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        lkDLInvoice.AcademicYearTerm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYearTerm"), "Guid")
        lkDLInvoice.InvoiceType = sdr("InvoiceType")
        lkDLInvoice.PaymentSchedule = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PaymentSchedule"), "Guid")
        lkDLInvoice.CreatedBy = Guid.Parse(sdr("CreatedBy"))
        lkDLInvoice.Tags = sdr("Tags")
        lkDLInvoice.ExportedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ExportedDate"), "DateTime")
        Return lkDLInvoice
    End Function
    Public Function LookupSQL() As String
        Dim Tablename As String = "tblDLInvoice"
        If UseMasterDatabase = True Then Tablename &= "Master"
        ' Selecting every column keeps the result compatible with the column names that ReadLookup
        ' reads.
        Return "Select * from " & Tablename & ""
    End Function

    Public Async Function SelectByDebtorAcademicYearAsync(ByVal Debtor As System.Guid, ByVal AcademicYear As System.Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_SelectByDebtorAcademicYearModel))
        ' Guid text is made up of hex digits and hyphens, so the values are joined into the query
        ' string without encoding.
        Dim OS As String = "Debtor=" & Debtor.ToString & "&AcademicYear=" & AcademicYear.ToString
        Return Await Me.GetModelListAsync(Of DLInvoice_SelectByDebtorAcademicYearModel)("DLInvoice/SelectByDebtorAcademicYear", OS).ConfigureAwait(False)
    End Function

    Public Async Function GetDLInvoiceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        ' With the default values, the call requests records starting at offset 0 with a Take of
        ' 10000.
        Dim OS As String = "IncludeArchive=" & IncludeArchive.ToString & "&Offset=" & Offset.ToString & "&Take=" & Take.ToString
        Return Await Me.GetModelListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceModelList", OS).ConfigureAwait(False)
    End Function

    Public Async Function GetDLInvoiceModelAsync(ByVal TransID As System.Guid, ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of DLInvoiceModel))
        ' The dependants mask is sent to the service as a plain integer and is not interpreted
        ' here.
        Dim OS As String = "TransID=" & TransID.ToString & "&DLInvoiceDependantsMask=" & DLInvoiceDependantsMask.ToString
        Return Await Me.GetModelAsync(Of DLInvoiceModel)("DLInvoice", OS).ConfigureAwait(False)
    End Function

    Public Async Function GetDLInvoiceModelListByAcademicYearAsync(ByVal AcademicYear As System.Guid, ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        Dim OS As String = "AcademicYear=" & AcademicYear.ToString & "&DLInvoiceDependantsMask=" & DLInvoiceDependantsMask.ToString
        Return Await Me.GetModelListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByAcademicYear", OS).ConfigureAwait(False)
    End Function

    Public Async Function GetDLInvoiceModelListByAcademicYearTermAsync(ByVal AcademicYearTerm As System.Guid, ByVal DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        Dim OS As String = "AcademicYearTerm=" & AcademicYearTerm.ToString & "&DLInvoiceDependantsMask=" & DLInvoiceDependantsMask.ToString
        Return Await Me.GetModelListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByAcademicYearTerm", OS).ConfigureAwait(False)
    End Function

End Class
