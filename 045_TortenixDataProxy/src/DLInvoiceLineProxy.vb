' Keeps a local SQLite copy of the invoice line table in step with a schema version, and fetches
' invoice line records from the server. ValidateLocalTable reads the stored version from
' tblSyncTables and checks whether the table exists. When either is off, it drops and rebuilds the
' table and its indexes, then records the new version. A list on LocalDatabase lets later calls
' skip these checks. ReadLookup turns a row from the query LookupSQL builds into a lookup model,
' and the Get methods pass a formatted key string with a route to the inherited GetAsync or
' GetListAsync.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the inherited APIKey unset, so any key must be assigned before calls that need one.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property for later server calls made through the base
    ''' proxy.
    ''' </summary>
    Sub new(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Validates and Creates the Local copy of the database table for this class
    ''' </summary>
    ''' <returns>Returns an Empty ServerObjectReplyContext with IsSuccess set to TRUE or FALSE. If FALSE, Message will contain 1 or more errors</returns>
    Public Function ValidateLocalTable(optional UseMasterDatabase as boolean = false) As ServerObjectReplyContext(Of Boolean)
        '*********** Standard Code Block for Validate Local Table Function - Can be copied as is between classes **********
        Dim res As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The Master variant is a separate physical table with its own version row and its own
        ' entry in the validated list, so both can coexist and each is validated independently.
        Dim TableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then TableName = TableName & "Master"
        ' Once a name is in ValidatedObjectList, the call returns the default reply (Success
        ' unchanged, ReplyObject True) with no database work.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Target schema version; it must match the literal 11 written into tblSyncTables
            ' below, or every later run would see a mismatch and rebuild the table again.
            Dim ver as integer=11
            Dim objver As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' A failed version lookup is converted to a Boolean reply carrying False and returned
            ' before any table is touched.
            If Not objver.Success Then
                res = objver.asServerObjectReplyContext(of boolean)(false)
                return res
            End If
            Dim exists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            ' The existence reply is returned as is on failure, so the caller receives its error
            ' context unchanged.
            If Not exists.Success Then Return exists
            ' Example: a stored version of 10 with the table present leads to a drop and a
            ' rebuild; a stored version of 11 with the table absent skips the drop and goes
            ' straight to creation.
            If objver.ReplyObject <> ver OrElse Not exists.ReplyObject Then
                'Create / Recreate Local Table and Indexes
                If exists.ReplyObject Then
                    '******* Safe to delete as this table does not hold locally created records ******
                    Dim resp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    ' If the drop fails, res keeps ReplyObject True but has Success False, so
                    ' callers must check Success before reading ReplyObject.
                    If Not resp.Success Then
                        res.Success = False
                        res.ErrorContext = resp.ErrorContext
                        Return res
                    End If
                End If
                ' SQLite assigns column affinity from these type names, so money and smallint are
                ' accepted without error; GUIDs are kept as text and are parsed back in
                ' ReadLookup.
                Dim sql As New Text.StringBuilder
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                      sql.AppendLine("  [TransLineID] [text]  Not NULL Primary Key, ")
                      sql.AppendLine("  [TransID] [text]  Not NULL, ")
                      sql.AppendLine("  [TransLineNo] [smallint]  Not NULL, ")
                      sql.AppendLine("  [TransDate] [datetime]  Not NULL, ")
                      sql.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                      sql.AppendLine("  [VATCode] [text]  Not NULL, ")
                      sql.AppendLine("  [VATRate] [real]  Not NULL, ")
                      sql.AppendLine("  [Cost] [money]  Not NULL, ")
                      sql.AppendLine("  [Bursary1] [text]  NULL, ")
                      sql.AppendLine("  [Bursary2] [text]  NULL, ")
                      sql.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                      sql.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                      sql.AppendLine("  [Remission] [text]  NULL, ")
                      sql.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
                      sql.AppendLine("  [DiscountCodeID] [text]  NULL, ")
                      sql.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
                      sql.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
                      sql.AppendLine("  [Discount] [money]  Not NULL, ")
                      sql.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                      sql.AppendLine("  [VATValue] [money]  Not NULL, ")
                      sql.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
                      sql.AppendLine("  [LedgerCode] [text]  Not NULL, ")
                      sql.AppendLine("  [CreatedBy] [text]  Not NULL, ")
                      sql.AppendLine("  [AuthorisedDate] [datetime]  NULL, ")
                      sql.AppendLine("  [AuthorisedBy] [text]  NULL, ")
                      sql.AppendLine("  [AdjReason] [nvarchar]  Not NULL, ")
                      sql.AppendLine("  [ServiceType] [text]  Not NULL, ")
                      sql.AppendLine("  [SourceType] [tinyint]  Not NULL, ")
                      sql.AppendLine("  [SourceID] [text]  NULL, ")
                      sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                      sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                      sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' From here on each statement runs separately; a failure returns before the
                ' version row is written, so the next call still sees the old version, drops the
                ' partial table and starts over.
                Dim createResp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                ' A fresh builder is used for each index so that only one statement is sent per
                ' ExecuteLocalSQL call.
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_AuthorisedBy On " & TableName & " (AuthorisedBy)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_TransID On " & TableName & " (TransID)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                sql = New Text.StringBuilder
                ' This composite index serves lookups on SourceType alone or on SourceType
                ' together with SourceID, because SourceType is the leading column.
                sql.AppendLine("CREATE INDEX " & TableName & "_SourceTypeSourceID On " & TableName & " (SourceType,SourceID)")
                createResp = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createResp.Success Then
                    res.Success = False
                    res.ErrorContext = createResp.ErrorContext
                    Return res
                End If
                ' A version of -1 leads to inserting a new tblSyncTables row; any other value
                ' updates the existing row, which prevents a duplicate entry for the same table
                ' name.
                If objver.ReplyObject = -1 Then
                    createResp = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',11)")
                    If Not createResp.Success Then
                        res.Success = False
                        res.ErrorContext = createResp.ErrorContext
                        Return res
                    End If
                Else
                    createResp = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=11 where TableName = '" & TableName & "'")
                    If Not createResp.Success Then
                        res.Success = False
                        res.ErrorContext = createResp.ErrorContext
                        Return res
                    End If
                End If
                ' False here means the table was built during this call and therefore holds no
                ' rows yet, while True means the existing table was already at version 11.
                res.ReplyObject = False 'Table was created / recreated
            End If
            ' This line is reached only when no early return occurred, so a failed validation is
            ' retried on the next call instead of being cached.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If
        ' On success, ReplyObject tells the caller whether the table was rebuilt.
        Return res
        '*********** End of Standard Code Block for Validate Local Table Function **********
    End Function

    ''' <summary>
    ''' Columns are read by name, so their order in the result set does not matter; RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not copied into the model.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDLInvoiceLineModel
        Dim res As New LKDLInvoiceLineModel
        ' Guid.Parse throws a FormatException when the stored text is not a valid GUID, so one
        ' malformed row aborts the whole read.
        res.TransLineID = Guid.Parse(sdr.Item("TransLineID"))
        res.TransID = Guid.Parse(sdr.Item("TransID"))
        ' The reader returns an Object, which late binding converts to the property type; a stored
        ' value that cannot be converted throws at this point.
        res.TransLineNo = sdr.Item("TransLineNo")
        res.TransDate = sdr.Item("TransDate")
        res.Status = sdr.Item("Status")
        res.VATCode = Guid.Parse(sdr.Item("VATCode"))
        res.VATRate = sdr.Item("VATRate")
        res.Cost = sdr.Item("Cost")
        ' Nullable columns go through ReadSQLiteNullable, given the target type name, instead of
        ' Guid.Parse, because Guid.Parse cannot accept a database null.
        res.Bursary1 = ReadSQLiteNullable(Of Guid)(sdr.Item("Bursary1"), "Guid")
        res.Bursary2 = ReadSQLiteNullable(Of Guid)(sdr.Item("Bursary2"), "Guid")
        res.Bursary1Amt = sdr.Item("Bursary1Amt")
        res.Bursary2Amt = sdr.Item("Bursary2Amt")
        res.Remission = ReadSQLiteNullable(Of Guid)(sdr.Item("Remission"), "Guid")
        res.RemissionAmt = sdr.Item("RemissionAmt")
        res.DiscountCodeID = ReadSQLiteNullable(Of Guid)(sdr.Item("DiscountCodeID"), "Guid")
        res.DiscountCodeAmt = sdr.Item("DiscountCodeAmt")
        res.DiscountDsc = sdr.Item("DiscountDsc")
        res.Discount = sdr.Item("Discount")
        res.GoodsValue = sdr.Item("GoodsValue")
        res.VATValue = sdr.Item("VATValue")
        res.Narrative = sdr.Item("Narrative")
        res.LedgerCode = Guid.Parse(sdr.Item("LedgerCode"))
        res.CreatedBy = Guid.Parse(sdr.Item("CreatedBy"))
        ' AuthorisedDate and AuthorisedBy can both be null, which the schema allows for an
        ' unauthorised line.
        res.AuthorisedDate = ReadSQLiteNullable(Of Date)(sdr.Item("AuthorisedDate"), "DateTime")
        res.AuthorisedBy = ReadSQLiteNullable(Of Guid)(sdr.Item("AuthorisedBy"), "Guid")
        res.AdjReason = sdr.Item("AdjReason")
        res.ServiceType = Guid.Parse(sdr.Item("ServiceType"))
        res.SourceType = sdr.Item("SourceType")
        res.SourceID = ReadSQLiteNullable(Of Guid)(sdr.Item("SourceID"), "Guid")
        Return res
    End Function

    ''' <summary>
    ''' The query has no filter or ordering, so it returns every row, including rows whose
    ''' RecordDeleted flag is set.
    ''' </summary>
    Function LookupSQL(optional UseMasterDatabase as boolean = false) As String
        Dim AreaName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then AreaName = AreaName & "Master"
        Return "Select * from " & AreaName & ""
    End Function

    Public Async Function GetDLInvoiceLineListAsync(IncludeArchive as boolean, Offset as integer, Take as integer, optional UseMaster as boolean = false) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' With IncludeArchive False, Offset 0 and Take 50, the key is
        ' "IncludeArchive=False&Offset=0&Take=50", because String.Format writes a Boolean as True
        ' or False.
        Dim KeyValue as string=string.Format("IncludeArchive={0}&Offset={1}&Take={2}",IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) lets the method resume on any thread instead of the caller's
        ' captured context.
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineListAsync",KeyValue, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' This single-record fetch uses the bare route "DLInvoiceLine" through GetAsync, while the
    ''' list methods add a method segment to the route and call GetListAsync.
    ''' </summary>
    Public Async Function GetDLInvoiceLineAsync(TransLineID as guid, optional UseMaster as boolean = false) As Task(Of ServerModelReplyContext(Of DLInvoiceLineModel))
        ' A Guid formats in its default hyphenated form, so the key looks like TransLineID=
        ' followed by 36 characters.
        Dim KeyValue as string=string.Format("TransLineID={0}",TransLineID)
        Return Await GetAsync(Of DLInvoiceLineModel)("DLInvoiceLine",KeyValue, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' This method returns every line with the given VATCode from the server or master store chosen
    ''' by UseMaster; it does not read the local table.
    ''' </summary>
    Public Async Function GetDLInvoiceLineByVATCodeAsync(VATCode as guid, optional UseMaster as boolean = false) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim KeyValue as string=string.Format("VATCode={0}",VATCode)
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByVATCodeAsync",KeyValue, UseMaster).ConfigureAwait(false)
    End Function

    ''' <summary>
    ''' Works the same way as the VATCode fetch, but keyed on LedgerCode, and returns a list reply
    ''' because several lines can share one ledger code.
    ''' </summary>
    Public Async Function GetDLInvoiceLineByLedgerCodeAsync(LedgerCode as guid, optional UseMaster as boolean = false) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim KeyValue as string=string.Format("LedgerCode={0}",LedgerCode)
        Return Await GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByLedgerCodeAsync",KeyValue, UseMaster).ConfigureAwait(false)
    End Function

End Class
