' Keeps refund records in step between a remote service and a local SQLite table, tblDLRefund, or
' tblDLRefundMaster when the master flag is set. The server-side methods only build query strings
' and hand them to the inherited GetListAsync, GetAsync, UpdateAsync and UpdateListAsync helpers.
' Every client-side method calls ValidateLocalTable first. That method creates or rebuilds the
' local table whenever its version recorded in tblSyncTables is not 4, and it remembers the table
' name in LocalDatabase.ValidatedObjectList so the check runs once per name. Sync methods then
' upsert or delete rows, lookup methods read rows that are not flagged RecordDeleted through
' LookupSQL and ReadLookup, and the last region counts and lists pending refunds joined to invoice
' and contact tables.
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Newtonsoft

''' <summary>
''' Calls made without a qualifier, such as LocalDatabase, GetLookupListSortOrder and
''' GetToSyncAsync, resolve through the base class TortenixBaseProxy or the imported namespaces.
''' Their behaviour is taken as given by every method below.
''' </summary>
Public Class DLRefundProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves APIKey at whatever value the base class gives it.
    ''' </summary>
    Sub New()
    End Sub
    Sub New(APIKey As String)
        ' Me is needed here because the parameter has the same name as the inherited APIKey
        ' member.
        Me.APIKey = APIKey
    End Sub

#Region " Local Database Objects "
    ''' <summary>
    ''' Ensures the local table exists with the current schema. On success, ReplyObject is True when
    ''' the table was already current or had been validated earlier, and False when the table has
    ''' just been created or rebuilt empty. On any failure, Success is False and ErrorContext comes
    ''' from the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ValidateLocalTable = New ServerObjectReplyContext(Of Boolean)
        ValidateLocalTable.ReplyObject = True
        Dim TableName As String = "tblDLRefund"
        ' The same name rule is repeated in each client-side method, so all of them must keep the
        ' same base name. For example, True gives tblDLRefundMaster.
        If UseMasterDatabase Then TableName += "Master"
        ' After a name is in this list, later calls skip every database check and return True
        ' straight away, so a schema change during the same session is not seen.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' Raising this number makes any table recorded with a different version be dropped and
            ' rebuilt on its next validation. It should change whenever the column list below
            ' changes.
            Dim CorrectVersionNo As Int32 = 4
            ' A reply of -1 is treated further down as the table having no entry in tblSyncTables,
            ' which selects Insert instead of Update.
            Dim VRC As ServerObjectReplyContext(Of Int32) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If VRC.Success = False Then
                ' Carries the failure over to a Boolean reply whose value is False.
                ValidateLocalTable = VRC.asServerObjectReplyContext(Of Boolean)(False)
                Exit Function
            End If
            ' A failure here is returned as is. Success and ErrorContext come straight from
            ' TableExists.
            Dim SRC As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If SRC.Success = False Then
                Return SRC
            End If
            ' Worked cases: with version 3 and the table present, the table is dropped and
            ' recreated. With version 4 and the table missing, it is only created, and
            ' tblSyncTables is then updated because the version was not -1.
            If VRC.ReplyObject <> CorrectVersionNo OrElse SRC.ReplyObject = False Then
                ' The drop only runs for a table that exists, since DROP TABLE without IF EXISTS
                ' fails on a missing table. Dropping discards every local row.
                If SRC.ReplyObject = True Then
                    Dim DRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If DRC.Success = False Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = DRC.ErrorContext
                        Exit Function
                    End If
                End If
                ' These are SQLite type names, so the usual affinity rules apply. GUIDs and the
                ' formatted date strings written by the sync methods are stored as text.
                Dim sbSQL As New Text.StringBuilder()
                sbSQL.AppendLine("CREATE TABLE " & TableName & "(")
                ' The text key must match exactly. Every write and lookup here uses Guid.ToString,
                ' which gives the same hyphenated lower-case form each time.
                sbSQL.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
                sbSQL.AppendLine("  [TransNo] [smallint]  Not NULL, ")
                sbSQL.AppendLine("  [TransDate] [datetime]  Not NULL, ")
                sbSQL.AppendLine("  [TransValue] [money]  Not NULL, ")
                sbSQL.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [Debtor] [text]  Not NULL, ")
                sbSQL.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
                sbSQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [CreatedBy] [text]  Not NULL, ")
                sbSQL.AppendLine("  [AuthorisedDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [AuthorisedBy] [text]  NULL, ")
                ' There is no default value, so any insert must supply RecordDeleted. The insert
                ' in UpdateDLRefundListToSyncAsync writes a literal 0.
                sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If CRC.Success = False Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = CRC.ErrorContext
                    Exit Function
                End If

                ' Each index is its own statement. A failure stops the method before tblSyncTables
                ' is written, so the next call still sees the old version and drops and rebuilds
                ' the table again.
                sbSQL = New Text.StringBuilder()
                ' Each indexed column (AuthorisedBy, CreatedBy, InvoiceTransID, Debtor) backs one
                ' of the matching DLRefundLookupBy methods below.
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_AuthorisedBy On " & TableName & " (AuthorisedBy)")
                CRC = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If CRC.Success = False Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = CRC.ErrorContext
                    Exit Function
                End If

                sbSQL = New Text.StringBuilder()
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
                CRC = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If CRC.Success = False Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = CRC.ErrorContext
                    Exit Function
                End If

                sbSQL = New Text.StringBuilder()
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
                CRC = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If CRC.Success = False Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = CRC.ErrorContext
                    Exit Function
                End If

                sbSQL = New Text.StringBuilder()
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
                CRC = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If CRC.Success = False Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = CRC.ErrorContext
                    Exit Function
                End If

                ' A value of -1 means tblSyncTables has no row for this table yet, so a row is
                ' inserted. Otherwise the existing row's VersionNo is updated.
                If VRC.ReplyObject = (-1) Then
                    CRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CorrectVersionNo.ToString & ")")
                    If CRC.Success = False Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = CRC.ErrorContext
                        Exit Function
                    End If
                Else
                    CRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CorrectVersionNo.ToString & " where TableName = '" & TableName & "'")
                    If CRC.Success = False Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = CRC.ErrorContext
                        Exit Function
                    End If
                End If
                ' False tells callers such as GetDLRefundToSyncAsync that the table is freshly
                ' created and empty.
                ValidateLocalTable.ReplyObject = False
            End If
            ' The name is only reached after every step above succeeded or no rebuild was needed.
            ' Any early exit leaves it out of the list, so validation runs again next time.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
    End Function
    ''' <summary>
    ''' Maps the reader's current row into an LKDLRefundModel by column name, so any query handed to
    ''' it must return these columns. It is Shared, so it needs no proxy instance.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDLRefundModel
        Dim M As New LKDLRefundModel
        ' Guid.Parse throws on a value that is not a valid GUID. Every caller runs this inside a
        ' Try block and turns the exception into a failed reply.
        M.TransID = Guid.Parse(sdr("TransID"))
        ' These assignments depend on late-bound conversion of the reader's Object value to each
        ' property type. For example, TransDate is stored as text and converted here.
        M.TransNo = sdr("TransNo")
        M.TransDate = sdr("TransDate")
        M.TransValue = sdr("TransValue")
        M.Narrative = sdr("Narrative")
        M.Debtor = Guid.Parse(sdr("Debtor"))
        M.InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))
        M.Status = sdr("Status")
        M.CreatedBy = Guid.Parse(sdr("CreatedBy"))
        ' Nullable columns go through ProxyHelper with a type tag. This pairs with
        ' SetSQLiteNullable in the sync writes.
        M.AuthorisedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("AuthorisedDate"), "DateTime")
        M.AuthorisedBy = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AuthorisedBy"), "Guid")
        Return M
    End Function
    ''' <summary>
    ''' Returns only the bare select. Callers append their own where and order by clauses, which is
    ''' why no clause is added here. Select * makes sure ReadLookup finds every column it reads.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        Return "Select * from " & TableName & ""
    End Function
#End Region
#Region " Server Side Services "
    Public Async Function GetDLRefundListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        ' Values are interpolated without escaping. A Boolean formats as True or False, and an
        ' Integer as plain digits. Offset and Take page the remote list.
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of DLRefundModel)("DLRefund/GetDLRefundListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundAsync(TransID As Guid, DLRefundDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DLRefundModel))
        ' This is the only read that passes the bare DLRefund route with no action name.
        ' DLRefundDependantsMask is passed through unchanged.
        Dim Parameters As String = $"TransID={TransID}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetAsync(Of DLRefundModel)("DLRefund", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundByAuthorisedByAsync(AuthorisedBy As Guid, DLRefundDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        ' The four methods that fetch by a foreign key differ only in the parameter name and the
        ' route. Each one returns a list, because several refunds can share a value. A Guid
        ' interpolates in its default hyphenated form.
        Dim Parameters As String = $"AuthorisedBy={AuthorisedBy}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetListAsync(Of DLRefundModel)("DLRefund/GetDLRefundByAuthorisedByAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundByCreatedByAsync(CreatedBy As Guid, DLRefundDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim Parameters As String = $"CreatedBy={CreatedBy}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetListAsync(Of DLRefundModel)("DLRefund/GetDLRefundByCreatedByAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundByInvoiceTransIDAsync(InvoiceTransID As Guid, DLRefundDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim Parameters As String = $"InvoiceTransID={InvoiceTransID}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetListAsync(Of DLRefundModel)("DLRefund/GetDLRefundByInvoiceTransIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetDLRefundByDebtorAsync(Debtor As Guid, DLRefundDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim Parameters As String = $"Debtor={Debtor}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetListAsync(Of DLRefundModel)("DLRefund/GetDLRefundByDebtorAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateDLRefundAsync(DLRefundModel As DLRefundModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext = Await UpdateAsync(Of DLRefundModel)("DLRefund", DLRefundModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful save. After a failure the model keeps its
        ' added, modified or deleted state, so it can be saved again.
        If SRC.Success = True Then DLRefundModel.AcceptAllChanges()
        Return SRC
    End Function
    Public Async Function UpdateDLRefundListAsync(DLRefundModels As List(Of DLRefundModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input list makes no remote call and returns a new default ServerReplyContext.
        If DLRefundModels.Count > 0 Then
            ' Only changed or deleted models are uploaded. Or evaluates both flags. When nothing
            ' has changed, an empty list is still sent.
            Dim UploadList As List(Of DLRefundModel) = DLRefundModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim SRC As ServerReplyContext = Await UpdateListAsync(Of DLRefundModel)("DLRefund", UploadList, UseMaster).ConfigureAwait(False)
            If SRC.Success = True Then
                ' Only the uploaded models have their changes accepted. Unchanged models in the
                ' input list are left alone.
                For Each m As DLRefundModel In UploadList
                    m.AcceptAllChanges()
                Next
            End If
            Return SRC
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region
#Region " Client Side Services "
    Public Async Function GetDLRefundToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDLRefundModel))
        ' Validation runs before fetching. Its ReplyObject is False when the local table has just
        ' been rebuilt, and it is passed to GetToSyncAsync as the second argument.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success Then
            Return Await GetToSyncAsync(Of syncDLRefundModel)("DLRefund", VRC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim SyncModel As New ServerLKModelListReplyContext(Of syncDLRefundModel)
            ' A validation failure returns an empty list context that carries the validation
            ' error.
            SyncModel.SetError(VRC.ErrorContext, "")
            Return SyncModel
        End If
    End Function
    Public Async Function UpdateDLRefundToSyncAsync(RecordInSync As Boolean, syncDLRefundModel As syncDLRefundModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so both entry points share the same upsert
        ' path.
        Return Await UpdateDLRefundListToSyncAsync(RecordInSync, New List(Of syncDLRefundModel) From {syncDLRefundModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. It looks the row up by TransID, then updates it if
    ''' found or inserts it otherwise. The three commands are built once, and their parameters are
    ''' cleared and refilled for each model. No transaction wraps the loop, so rows written before a
    ''' failure stay written.
    ''' </summary>
    Public Async Function UpdateDLRefundListToSyncAsync(RecordInSync As Boolean, syncDLRefundModels As List(Of syncDLRefundModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success = False Then Return VRC.ToServerReplyContext
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        ' Existence check. TransID is the primary key, so it returns at most one row.
        Dim scmdI As New SqliteCommand("Select [TransID] from " & TableName & " where TransID = @TransID", LocalDatabase.LocalDatabaseConnection)
        scmdI.CommandType = CommandType.Text
        ' Every column is rewritten except RecordDeleted, so a row already flagged as deleted
        ' stays flagged after an update.
        Dim scmdU As New SqliteCommand("Update " & TableName & " Set [TransID] = @TransID,[TransNo] = @TransNo,[TransDate] = @TransDate,[TransValue] = @TransValue,[Narrative] = @Narrative,[Debtor] = @Debtor,[InvoiceTransID] = @InvoiceTransID,[Status] = @Status,[CreatedBy] = @CreatedBy,[AuthorisedDate] = @AuthorisedDate,[AuthorisedBy] = @AuthorisedBy,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID", LocalDatabase.LocalDatabaseConnection)
        scmdU.CommandType = CommandType.Text
        ' A new row always starts with RecordDeleted set to 0.
        Dim scmdA As New SqliteCommand("Insert into " & TableName & "([TransID],[TransNo],[TransDate],[TransValue],[Narrative],[Debtor],[InvoiceTransID],[Status],[CreatedBy],[AuthorisedDate],[AuthorisedBy],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@TransValue,@Narrative,@Debtor,@InvoiceTransID,@Status,@CreatedBy,@AuthorisedDate,@AuthorisedBy,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        scmdA.CommandType = CommandType.Text

        'Define The server reply
        Dim SRC As New ServerReplyContext

        'Perform the update.
        Try
            For Each m In syncDLRefundModels
                Dim UpdateRecord As Boolean = False
                ' For a new database the lookup is skipped and every model goes to the insert
                ' path. A TransID already present would then break the primary key and end the
                ' loop through the insert catch.
                If LocalDatabase.IsNewDatabase = True Then
                    'Because It's a new database skip the check for existing transactions.
                    UpdateRecord = False
                Else
                    scmdI.Parameters.Clear()
                    scmdI.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await scmdI.ExecuteReaderAsync
                            ' Reading any row at all is enough to mark the model as an existing
                            ' record.
                            Do While sdr.Read
                                UpdateRecord = True
                            Loop
                        End Using
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdI)
                        ' Returning inside the outer Try still runs its Finally, so all three
                        ' commands are disposed.
                        Return SRC
                    End Try
                End If
                If UpdateRecord = True Then
                    'Update Record
                    scmdU.Parameters.Clear()
                    Try
                        scmdU.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        scmdU.Parameters.AddWithValue("@TransNo", m.TransNo)
                        ' The date is formatted down to minutes. For example, 14:05:37 is stored
                        ' as 14:05, so seconds are lost in the local copy.
                        scmdU.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.TransDate))
                        scmdU.Parameters.AddWithValue("@TransValue", m.TransValue)
                        scmdU.Parameters.AddWithValue("@Narrative", m.Narrative)
                        scmdU.Parameters.AddWithValue("@Debtor", m.Debtor.ToString)
                        scmdU.Parameters.AddWithValue("@InvoiceTransID", m.InvoiceTransID.ToString)
                        scmdU.Parameters.AddWithValue("@Status", m.Status)
                        scmdU.Parameters.AddWithValue("@CreatedBy", m.CreatedBy.ToString)
                        ' Nullable values go through ProxyHelper with a type tag that matches the
                        ' one ReadLookup uses to read them back.
                        scmdU.Parameters.AddWithValue("@AuthorisedDate", ProxyHelper.SetSQLiteNullable(m.AuthorisedDate, "DateTime"))
                        scmdU.Parameters.AddWithValue("@AuthorisedBy", ProxyHelper.SetSQLiteNullable(m.AuthorisedBy, "Guid"))
                        ' RecordInSync True means the row matches the server, so ModifiedDateTime
                        ' is cleared and LastSyncDateTime is stamped with local time now. False
                        ' marks a pending local change, stamping ModifiedDateTime now while
                        ' keeping the model's own LastSyncDateTime.
                        If RecordInSync = True Then
                            scmdU.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            scmdU.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            scmdU.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            scmdU.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await scmdU.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdU)
                        Return SRC
                    End Try
                Else
                    'Add Record
                    Try
                        scmdA.Parameters.Clear()
                        scmdA.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        scmdA.Parameters.AddWithValue("@TransNo", m.TransNo)
                        scmdA.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.TransDate))
                        scmdA.Parameters.AddWithValue("@TransValue", m.TransValue)
                        scmdA.Parameters.AddWithValue("@Narrative", m.Narrative)
                        scmdA.Parameters.AddWithValue("@Debtor", m.Debtor.ToString)
                        scmdA.Parameters.AddWithValue("@InvoiceTransID", m.InvoiceTransID.ToString)
                        scmdA.Parameters.AddWithValue("@Status", m.Status)
                        scmdA.Parameters.AddWithValue("@CreatedBy", m.CreatedBy.ToString)
                        scmdA.Parameters.AddWithValue("@AuthorisedDate", ProxyHelper.SetSQLiteNullable(m.AuthorisedDate, "DateTime"))
                        scmdA.Parameters.AddWithValue("@AuthorisedBy", ProxyHelper.SetSQLiteNullable(m.AuthorisedBy, "Guid"))
                        ' The same in-sync rule as the update path, applied to new rows.
                        If RecordInSync = True Then
                            scmdA.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            scmdA.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            scmdA.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            scmdA.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await scmdA.ExecuteNonQueryAsync
                    Catch ex As Exception
                        SRC.Success = False
                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmdA)
                        ' An insert failure leaves the loop instead of returning, and the method
                        ' then returns SRC with the error. Later models in the list are not
                        ' written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            SRC.Success = False
            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            SRC.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            scmdI.Dispose()
            scmdU.Dispose()
            scmdA.Dispose()
        End Try

        ' SRC stays at its default state unless one of the handlers marked it as failed.
        Return SRC

    End Function
    ''' <summary>
    ''' Deletes one local row by TransID. A TransID with no matching row affects nothing and is not
    ''' an error.
    ''' </summary>
    Public Async Function DeleteDLRefundToSyncAsync(RecordInSync As Boolean, TransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success = False Then Return VRC.ToServerReplyContext
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        Dim SRC As New ServerReplyContext
        ' In sync, the row is removed outright. Otherwise it is only flagged with RecordDeleted =
        ' 1, which hides it from every lookup because they all filter on RecordDeleted = 0.
        If RecordInSync = True Then
            Using scmd As New SqliteCommand("Delete from " & TableName & " where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
                scmd.CommandType = CommandType.Text
                Try
                    scmd.Parameters.AddWithValue("@TransID", TransID.ToString)
                    Await scmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                End Try
            End Using
        Else
            Using scmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
                scmd.CommandType = CommandType.Text
                Try
                    scmd.Parameters.AddWithValue("@TransID", TransID.ToString)
                    Await scmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                End Try
            End Using
        End If
        Return SRC
    End Function
    ''' <summary>
    ''' Applies the same hard or soft delete to many rows in one statement, with the key list
    ''' written into the SQL text.
    ''' </summary>
    Public Async Function DeleteDLRefundListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Validate Table
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success = False Then Return VRC.ToServerReplyContext
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        'Generate Guid String
        Dim GuidList As String = ""
        ' Builds a comma-separated list of quoted keys, for example 'a1…','b2…' for two GUIDs, in
        ' the same Guid.ToString form the table stores. An empty list gives In (), which SQLite
        ' accepts and which matches no rows.
        For Each g As Guid In syncTransIDGuids
            If GuidList <> "" Then GuidList += ","
            GuidList = GuidList & "'" & g.ToString & "'"
        Next
        Dim SRC As New ServerReplyContext
        If RecordInSync = True Then
            Using scmd As New SqliteCommand("Delete from " & TableName & " where [TransID] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                scmd.CommandType = CommandType.Text
                Try
                    Await scmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                End Try
            End Using
        Else
            Using scmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TransID] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                scmd.CommandType = CommandType.Text
                Try
                    Await scmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                End Try
            End Using
        End If
        Return SRC
    End Function
#End Region
#Region " Client Side Lookup Services "
    ''' <summary>
    ''' Returns the rows that are not deleted, optionally filtered by Predicate. Predicate is raw
    ''' SQL and is inserted into the where clause as written.
    ''' </summary>
    Public Async Function DLRefundLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))
        Dim ModelList As New ServerLKModelListReplyContext(Of LKDLRefundModel)
        ' Validation runs before the query. A failure is copied into the reply and no query runs.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        If VRC.Success Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            ' GetLookupListSortOrder must return a complete clause including order by, since the
            ' text is appended as is. An empty result falls back to TransNo order.
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransNo"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL = $"{SQL} where {TableName}.RecordDeleted = 0 {OrderBy}"
            Else
                ' The parentheses keep an OR inside the predicate from escaping the deletion
                ' filter. For example, Status='P' or Status='A' becomes where (Status='P' or
                ' Status='A') and tblDLRefund.RecordDeleted = 0 order by tblDLRefund.TransNo.
                SQL = $"{SQL} where ({Predicate}) and {TableName}.RecordDeleted = 0 {OrderBy}"
            End If
            Using scmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ModelList.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' Returning inside Using still disposes the command, and the inner Using has
                    ' already closed the reader.
                    Return ModelList
                Catch ex As Exception
                    ModelList.Success = False
                    ModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return ModelList
                End Try
            End Using
        Else
            ModelList.Success = False
            ModelList.ErrorContext = VRC.ErrorContext
            Return ModelList
        End If
    End Function
    ''' <summary>
    ''' Reads one row by key. When no row matches, Model is left as the new reply context holds it
    ''' and Success is not changed, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function DLRefundLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDLRefundModel))
        'Define the Reply
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        If VRC.Success Then
            Dim SRC As New ServerLKModelReplyContext(Of LKDLRefundModel)
            'We now have to loop through the result set.
            Using scmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TransID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        ' The loop keeps the last row read, but the primary key allows only one.
                        Do While sdr.Read
                            SRC.Model = ReadLookup(sdr)
                        Loop
                    End Using
                    Return SRC
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return SRC
                End Try
            End Using
        Else
            'Sql Object Update Failed
            Dim ERC As New ServerLKModelReplyContext(Of LKDLRefundModel)
            ERC.Success = False
            ERC.ErrorContext = VRC.ErrorContext
            Return ERC
        End If
    End Function
    ''' <summary>
    ''' Lists rows that are not deleted for one AuthorisedBy value, using the index created in
    ''' ValidateLocalTable. The three methods after it follow the same pattern for CreatedBy,
    ''' InvoiceTransID and Debtor.
    ''' </summary>
    Public Async Function DLRefundLookupByAuthorisedByAsync(AuthorisedBy As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundModel))
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        'Define the Reply
        Dim SRC As New ServerModelListReplyContext(Of LKDLRefundModel)
        'We first need to make sure that the table is up to date.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success Then
            'Now we need to append the criteria selection.
            Dim sqlSQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransNo"
            sqlSQL = LookupSQL(UseMasterDatabase)
            ' {0} is filled by String.Format with the Guid's default hyphenated form, which
            ' matches the stored text. The sort order follows the same fallback rule as
            ' DLRefundLookupAsync.
            sqlSQL += " where " & TableName & ".AuthorisedBy = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            'We now have to loop through the result set.
            Using scmd As New SqliteCommand(String.Format(sqlSQL, AuthorisedBy), LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        Do While sdr.Read
                            SRC.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return SRC
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return SRC
                End Try
            End Using
        Else
            'Sql Object Update Failed
            SRC.Success = False
            SRC.ErrorContext = VRC.ErrorContext
            Return SRC
        End If
    End Function
    ''' <summary>
    ''' Same pattern as the AuthorisedBy lookup, filtered on CreatedBy.
    ''' </summary>
    Public Async Function DLRefundLookupByCreatedByAsync(CreatedBy As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundModel))
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        'Define the Reply
        Dim SRC As New ServerModelListReplyContext(Of LKDLRefundModel)
        'We first need to make sure that the table is up to date.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success Then
            'Now we need to append the criteria selection.
            Dim sqlSQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransNo"
            sqlSQL = LookupSQL(UseMasterDatabase)
            ' A CreatedBy value that matches no row gives an empty list with Success unchanged.
            sqlSQL += " where " & TableName & ".CreatedBy = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            'We now have to loop through the result set.
            Using scmd As New SqliteCommand(String.Format(sqlSQL, CreatedBy), LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        Do While sdr.Read
                            SRC.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return SRC
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return SRC
                End Try
            End Using
        Else
            'Sql Object Update Failed
            SRC.Success = False
            SRC.ErrorContext = VRC.ErrorContext
            Return SRC
        End If
    End Function
    ''' <summary>
    ''' Same pattern, filtered on InvoiceTransID, so it returns every refund linked to one invoice.
    ''' </summary>
    Public Async Function DLRefundLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundModel))
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        'Define the Reply
        Dim SRC As New ServerModelListReplyContext(Of LKDLRefundModel)
        'We first need to make sure that the table is up to date.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success Then
            'Now we need to append the criteria selection.
            Dim sqlSQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransNo"
            sqlSQL = LookupSQL(UseMasterDatabase)
            sqlSQL += " where " & TableName & ".InvoiceTransID = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            'We now have to loop through the result set.
            Using scmd As New SqliteCommand(String.Format(sqlSQL, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        Do While sdr.Read
                            SRC.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return SRC
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return SRC
                End Try
            End Using
        Else
            'Sql Object Update Failed
            SRC.Success = False
            SRC.ErrorContext = VRC.ErrorContext
            Return SRC
        End If
    End Function
    ''' <summary>
    ''' Same pattern, filtered on Debtor.
    ''' </summary>
    Public Async Function DLRefundLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLRefundModel))
        Dim TableName As String = "tblDLRefund"
        If UseMasterDatabase Then TableName += "Master"
        'Define the Reply
        Dim SRC As New ServerModelListReplyContext(Of LKDLRefundModel)
        'We first need to make sure that the table is up to date.
        Dim VRC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VRC.Success Then
            'Now we need to append the criteria selection.
            Dim sqlSQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".TransNo"
            sqlSQL = LookupSQL(UseMasterDatabase)
            sqlSQL += " where " & TableName & ".Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            'We now have to loop through the result set.
            Using scmd As New SqliteCommand(String.Format(sqlSQL, Debtor), LocalDatabase.LocalDatabaseConnection)
                Try
                    scmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                        Do While sdr.Read
                            SRC.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return SRC
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                    Return SRC
                End Try
            End Using
        Else
            'Sql Object Update Failed
            SRC.Success = False
            SRC.ErrorContext = VRC.ErrorContext
            Return SRC
        End If
    End Function
#End Region

#Region " Custom Online Proxy Commands "
    ''' <summary>
    ''' Counts refunds with Status 'P' that are not deleted. It always reads tblDLRefund, has no
    ''' master option, and calls no ValidateLocalTable first, so the joined tables must already
    ''' exist locally.
    ''' </summary>
    Public Async Function SelectRefundTasksCountAsync() As Task(Of ServerObjectReplyContext(Of Int32))
        Dim SRC As New ServerObjectReplyContext(Of Int32)
        ' The vbTab pieces only lay out the SQL text. Count(*) counts joined rows, so a refund
        ' whose invoice has three lines adds three, while one with no invoice lines or no matching
        ' contact adds nothing.
        Dim SQLSelect As String = "Select" & vbTab & "Count(*) " &
              vbTab & "from tblDLRefund " &
              vbTab & "inner join tblDLInvoice on tblDLInvoice.TransID = tblDLRefund.InvoiceTransID " &
              vbTab & "inner join tblDLInvoiceLine on tblDLInvoiceLine.TransID = tblDLInvoice.TransID " &
              vbTab & "Inner join tblContact on tblDLInvoice.Debtor=tblContact.ContactID " &
              vbTab & "where tblDLRefund.Status='P' and tblDLRefund.RecordDeleted = 0 "
        Using scmd As New SqliteCommand(SQLSelect, LocalDatabase.LocalDatabaseConnection)
            Try
                scmd.CommandType = CommandType.Text
                Dim o = Await scmd.ExecuteScalarAsync
                ' SQLite returns the count as a 64-bit integer. CInt narrows it to Int32 for the
                ' reply.
                SRC.ReplyObject = CInt(o)
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
            End Try
        End Using
        Return SRC
    End Function
    ''' <summary>
    ''' Lists pending, non-deleted refunds with contact name fields for authorisation. It uses the
    ''' same joins as the count, so it returns one item per invoice line, and each refund appears
    ''' once for every line on its invoice.
    ''' </summary>
    Public Async Function SelectRefundTasksAsync() As Task(Of ServerModelListReplyContext(Of DLRefund_AuthoriseTaskModel))
        Dim SRC As New ServerModelListReplyContext(Of DLRefund_AuthoriseTaskModel)
        Dim SQLSelect As String = "Select" & vbTab & "tblDLRefund.TransNo, " &
              vbTab & vbTab & "tblDLRefund.TransID, " &
              vbTab & vbTab & "tblDLRefund.TransDate, " &
              vbTab & vbTab & "tblDLRefund.TransValue, " &
              vbTab & vbTab & "tblDLRefund.Narrative, " &
              vbTab & vbTab & "Individual, " &
              vbTab & vbTab & "Title, " &
              vbTab & vbTab & "FirstName, " &
              vbTab & vbTab & "LastName, " &
              vbTab & vbTab & "ContactName " &
              vbTab & "from tblDLRefund " &
              vbTab & "inner join tblDLInvoice on tblDLInvoice.TransID = tblDLRefund.InvoiceTransID " &
              vbTab & "inner join tblDLInvoiceLine on tblDLInvoiceLine.TransID = tblDLInvoice.TransID " &
              vbTab & "Inner join tblContact on tblDLInvoice.Debtor=tblContact.ContactID " &
              vbTab & "where tblDLRefund.Status='P' and tblDLRefund.RecordDeleted = 0 "
        Using scmd As New SqliteCommand(SQLSelect, LocalDatabase.LocalDatabaseConnection)
            Try
                scmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync
                    Do While sdr.Read
                        ' Each joined row becomes a new task model. A NULL in any read column
                        ' fails its conversion and goes to the catch, which returns the items
                        ' added so far with Success set to False.
                        Dim RT As New DLRefund_AuthoriseTaskModel
                        RT.TransNo = sdr("TransNo")
                        RT.TransID = Guid.Parse(sdr("TransID"))
                        RT.TransDate = sdr("TransDate")
                        RT.TransValue = sdr("TransValue")
                        RT.Narrative = sdr("Narrative")
                        RT.Individual = sdr("Individual")
                        RT.Title = sdr("Title")
                        RT.FirstName = sdr("FirstName")
                        RT.LastName = sdr("LastName")
                        RT.ContactName = sdr("ContactName")
                        SRC.ModelList.Add(RT)
                    Loop
                End Using
                Return SRC
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scmd)
                Return SRC
            End Try
        End Using
    End Function

#End Region

End Class
