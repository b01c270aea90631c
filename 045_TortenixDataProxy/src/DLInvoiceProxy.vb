Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Proxy object to access all for the interaction with DLInvoice objects either on the local Database or via the web Server
''' </summary>
''' <remarks></remarks>
Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Creates a new instance of a DLInvoiceProxy object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of a DLInvoiceProxy object, used for accessing Server Web API Methods
    ''' </summary>
    ''' <param name="APIKey">APIKey used for authenticating calls to the Web API, based on users login credentials.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()

        ' This key is kept for authenticating the Web API calls made through the base class.
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Validates the local database table against the current datamodel and attributes.
    ''' </summary>
    ''' <returns>ServerObjectReplyContext(Of Boolean), with the ReplyObject  set to True if a table was created or updated.
    ''' False if the table is validated as up to date.  Check the Success property of the returned ServerReplyContext object to
    ''' confirm success of the function call.</returns>
    ''' <remarks></remarks>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim serverReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Every method in this class derives the table name this way. A change to the name or to
        ' the Master suffix must be made in all of them.
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        If LocalDatabase.ValidatedObjectList.Contains(ObjectName) = False Then
            ' This version must equal the literal 7 written into tblSyncTables below. Raise all
            ' three together when the schema changes, or the table is rebuilt on every first
            ' access.
            Dim VersionNo As Integer = 7
            Dim VerReply = LocalDatabase.GetLocalObjectVersionNo(ObjectName)
            If VerReply.Success = False Then
                ' A failure to read the stored version stops validation before any table is
                ' touched.
                serverReply = VerReply.asServerObjectReplyContext(False)
                Return serverReply
            End If
            Dim ExistReply = LocalDatabase.TableExists(ObjectName)
            If ExistReply.Success = False Then
                Return ExistReply
            End If
            If VerReply.ReplyObject <> VersionNo OrElse ExistReply.ReplyObject = False Then
                Dim CMD As Text.StringBuilder
                ' A version mismatch drops the existing table before recreating it, so every local
                ' row in it is lost, including rows marked as modified but not yet sent.
                If ExistReply.ReplyObject = True Then
                    'Drop the current version of the table
                    Dim Reply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "")
                    If Reply.Success = False Then
                        serverReply.Success = Reply.Success
                        serverReply.ErrorContext = Reply.ErrorContext
                        Return serverReply
                    End If
                End If
                CMD = New Text.StringBuilder
                ' SQLite does not enforce these declared types; they only set column affinity.
                ' Values therefore keep the form they were written in, such as the Guid strings
                ' and the formatted date strings used by the write methods.
                CMD.AppendLine("CREATE TABLE " & ObjectName & "(")
                ' Keys are stored as text. Every write and lookup passes Guid.ToString, and
                ' ReadLookup uses Guid.Parse, so all of them must keep the same text form or
                ' equality matches fail.
                CMD.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
                CMD.AppendLine("  [TransNo] [int]  Not NULL, ")
                CMD.AppendLine("  [TransDate] [datetime]  Not NULL, ")
                CMD.AppendLine("  [Debtor] [text]  Not NULL, ")
                CMD.AppendLine("  [TransValue] [money]  Not NULL, ")
                CMD.AppendLine("  [PaidValue] [money]  Not NULL, ")
                CMD.AppendLine("  [Status] [nvarchar]  NULL, ")
                CMD.AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
                CMD.AppendLine("  [InvoiceHeading] [nvarchar]  Not NULL, ")
                CMD.AppendLine("  [AcademicYear] [text]  NULL, ")
                CMD.AppendLine("  [InvoiceType] [tinyint]  NULL, ")
                CMD.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                CMD.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CMD.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CMD.ToString)
                If CreateReply.Success = False Then
                    serverReply.Success = CreateReply.Success
                    serverReply.ErrorContext = CreateReply.ErrorContext
                    Return serverReply
                End If
                CMD = New Text.StringBuilder
                ' These two indexes back the where clauses of DLInvoiceLookupByAcademicYearAsync
                ' and DLInvoiceLookupByDebtorAsync.
                CMD.AppendLine("CREATE INDEX " & ObjectName & "_AcademicYear On " & ObjectName & " (AcademicYear)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CMD.ToString)
                If CreateReply.Success = False Then
                    serverReply.Success = CreateReply.Success
                    serverReply.ErrorContext = CreateReply.ErrorContext
                    Return serverReply
                End If
                CMD = New Text.StringBuilder
                CMD.AppendLine("CREATE INDEX " & ObjectName & "_Debtor On " & ObjectName & " (Debtor)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CMD.ToString)
                If CreateReply.Success = False Then
                    serverReply.Success = CreateReply.Success
                    serverReply.ErrorContext = CreateReply.ErrorContext
                    Return serverReply
                End If
                ' A version of -1 is treated as having no row for this table in tblSyncTables, so
                ' one is inserted. Any other value updates the existing row to 7.
                If VerReply.ReplyObject = -1 Then
                    ' The table name is built into the SQL text here. It only ever comes from the
                    ' fixed names above.
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjectName & "',7)")
                    If CreateReply.Success = False Then
                        serverReply.Success = CreateReply.Success
                        serverReply.ErrorContext = CreateReply.ErrorContext
                        Return serverReply
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=7 where TableName = '" & ObjectName & "'")
                    If CreateReply.Success = False Then
                        serverReply.Success = CreateReply.Success
                        serverReply.ErrorContext = CreateReply.ErrorContext
                        Return serverReply
                    End If
                End If
                ' The reply ends False only when the table has just been dropped and recreated. It
                ' stays True when the table was already at version 7, or when this name had
                ' already been validated earlier.
                serverReply.ReplyObject = False
            End If
            ' Each name is checked once, and later calls skip the version and existence queries.
            ' The standard and Master tables are cached under separate names, so each is validated
            ' on its own.
            LocalDatabase.ValidatedObjectList.Add(ObjectName)
        End If
        Return serverReply
    End Function

    ''' <summary>
    ''' Builds a LKDLInvoiceModel object from an SQLite Data Reader
    ''' </summary>
    ''' <param name="sdr">SQLite Data Reader.</param>
    ''' <returns>A LKDLInvoiceModel object.</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDLInvoiceModel
        Dim newLKDLInvoice As New LKDLInvoiceModel
        ' Guid.Parse throws if the stored text is not a GUID. Values written through the methods
        ' in this class always use Guid.ToString.
        newLKDLInvoice.TransID = Guid.Parse(sdr("TransID"))
        newLKDLInvoice.TransNo = sdr("TransNo")
        newLKDLInvoice.TransDate = sdr("TransDate")
        newLKDLInvoice.Debtor = Guid.Parse(sdr("Debtor"))
        newLKDLInvoice.TransValue = sdr("TransValue")
        newLKDLInvoice.PaidValue = sdr("PaidValue")
        ' Only the columns declared NULL in the table go through ReadSQLiteNullable. The NOT NULL
        ' columns are read directly. RecordDeleted and the two sync stamps are not read into the
        ' lookup model.
        newLKDLInvoice.Status = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("Status"), "String")
        newLKDLInvoice.OrderNo = sdr("OrderNo")
        newLKDLInvoice.InvoiceHeading = sdr("InvoiceHeading")
        newLKDLInvoice.AcademicYear = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid")
        newLKDLInvoice.InvoiceType = ProxyHelper.ReadSQLiteNullable(Of Byte)(sdr("InvoiceType"), "Byte")

        Return newLKDLInvoice
    End Function

    ''' <summary>
    ''' Returns the basic SQL required to load a DLInvoiceModel object
    ''' </summary>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False.</param>
    ''' <returns>String as SQL command.</returns>
    ''' <remarks></remarks>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        ' Because the query selects *, ReadLookup reads columns by name, so the column order in
        ' the table does not matter.
        Return "Select * from " & ObjectName & ""
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a list of DLInvoiceModel objects.
    ''' </summary>
    ''' <param name="IncludeArchive">Flag to determine whether to include archived transactions or not.</param>
    ''' <param name="Offset">Indexer, used to skip records prior to retrieving.</param>
    ''' <param name="Take">Used to retrieve a specified number of records.</param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelListReplyContext wrapping a list of DLInvoiceModel objects.  Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successfull completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function GetDLInvoiceListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        ' String.Format renders the Boolean as True or False and the integers in decimal, all in
        ' plain query-string form.
        Dim PostData As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await MyBase.GetListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceListAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a populated Server Model object for DLInvoice record.
    ''' </summary>
    ''' <param name="TransID">Unique identiefier of the Server Model object to retrieve from the Server.</param>
    ''' <param name="DLInvoiceDependantsMask">Mask used to retrieve Dependant items along with the Main model object.</param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelReplyContext wrapping a DLInvoiceModel object.  Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successfull completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function GetDLInvoiceAsync(ByVal TransID As Guid, ByVal DLInvoiceDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DLInvoiceModel))
        ' The Guid is formatted with Guid.ToString's default hyphenated form.
        Dim PostData As String = String.Format("TransID={0}&DLInvoiceDependantsMask={1}", TransID, DLInvoiceDependantsMask)
        Return Await MyBase.GetAsync(Of DLInvoiceModel)("DLInvoice", PostData, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a populated Server Model object for DLInvoice records within a given AcademicYear.
    ''' </summary>
    ''' <param name="AcademicYear">Unique identefier of the AcademicYear to the list of DLInvoice objects to retrieve.</param>
    ''' <param name="DLInvoiceDependantsMask">Mask used to retrieved Dependant items along with the Main model object.</param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelListReplyContext wrapping a list of DLInvoiceModel objects.  Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successfull completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function GetDLInvoiceByAcademicYearAsync(ByVal AcademicYear As Guid, ByVal DLInvoiceDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        Dim PostData As String = String.Format("AcademicYear={0}&DLInvoiceDependantsMask={1}", AcademicYear, DLInvoiceDependantsMask)
        Return Await MyBase.GetListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceByAcademicYearAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a populated Server Model object for DLInvoice records for a given debtor.
    ''' </summary>
    ''' <param name="Debtor">Unique identefier of the Debtor to retrieve all DLInvoice records for.</param>
    ''' <param name="DLInvoiceDependantsMask">Mask used to retrieve Dependant items along with the Main model object.</param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelListReplyContext wrapping a list of DLInvoiceModel objects.  Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successfull completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function GetDLInvoiceByDebtorAsync(ByVal Debtor As Guid, ByVal DLInvoiceDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
        Dim PostData As String = String.Format("Debtor={0}&DLInvoiceDependantsMask={1}", Debtor, DLInvoiceDependantsMask)
        Return Await MyBase.GetListAsync(Of DLInvoiceModel)("DLInvoice/GetDLInvoiceByDebtorAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asynchronously updates or inserts a single DLInvoiceModel object
    ''' </summary>
    ''' <param name="DLInvoiceModel">DLInvoiceModel object to be updated.  Update is based on the Unique Identifier. </param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateDLInvoiceAsync(ByVal DLInvoiceModel As DLInvoiceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await MyBase.UpdateAsync(Of DLInvoiceModel)("DLInvoice", DLInvoiceModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then
            ' AcceptAllChanges runs only after the server reports success, so a failed save leaves
            ' the model still marked as changed.
            DLInvoiceModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Asynchronously updates or inserts a list of DLInvoiceModel objects
    ''' </summary>
    ''' <param name="DLInvoiceModels">List of DLInvoiceModel objects to be updated.  Update is based on the Unique Identifier. </param>
    ''' <param name="UseMaster">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateDLInvoiceListAsync(ByVal DLInvoiceModels As List(Of DLInvoiceModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If DLInvoiceModels.Count > 0 Then
            ' Only added, modified or deleted models are sent to the server. When none qualify,
            ' the call still goes out with an empty list.
            Dim cache = (From m In DLInvoiceModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd = Await MyBase.UpdateListAsync(Of DLInvoiceModel)("DLInvoice", cache, UseMaster).ConfigureAwait(False)
            ' Changes are accepted only on success. After a failure the models keep their change
            ' state, so the same list can be sent again.
            If cmd.Success Then
                For Each m In cache
                    m.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty input makes no server call and returns a default ServerReplyContext.
            Return New ServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' Asynchronously gets a list of DLInvoice changed since the given datetime and place to synbhronize. 
    ''' </summary>
    ''' <param name="LastSyncDateTime">LastSync point for the local client.</param>
    ''' <param name="Offset">Indexer, used to skip records prior to retrieving.</param>
    ''' <param name="Take">Used to retrieve a specified number of records.</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successfull completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function GetDLInvoiceToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDLInvoiceModel))
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            ' The validation result is passed on as is, so the flag is False immediately after the
            ' local table has been rebuilt.
            Return Await MyBase.GetToSyncAsync(Of syncDLInvoiceModel)("DLInvoice", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is returned as an error on an empty sync reply, without calling
            ' the server.
            Dim cmd As New ServerLKModelListReplyContext(Of syncDLInvoiceModel)
            cmd.SetError(ValidateReply.ErrorContext)
            Return cmd
        End If
    End Function

    ''' <summary>
    ''' Asynchronously updates or inserts a single syncDLInvoiceModel object to the Client LocalDatabase
    ''' </summary>
    ''' <param name="RecordInSync">Flag to determine that all SyncStamp tags are to be updated for the record when written.</param>
    ''' <param name="syncDLInvoiceModel">syncDLInvoiceModel object to be updated.  Update is based on the Unique Identifier. </param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateDLInvoiceToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLInvoiceModel As syncDLInvoiceModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' A single model goes through the list path, so validation, the existence check and the
        ' stamping rules are the same as for a batch.
        Return Await UpdateDLInvoiceListToSyncAsync(RecordInSync, New List(Of syncDLInvoiceModel) From {syncDLInvoiceModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Asynchronously updates or inserts a list of syncDLInvoiceModel objects to the Client LocalDatabase
    ''' </summary>
    ''' <param name="RecordInSync">Flag to determine that all SyncStamp tags are to be updated for the record when written.</param>
    ''' <param name="syncDLInvoiceModels">List of syncDLInvoiceModel objects to be updated.  Update is based on the Unique Identifier. </param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function UpdateDLInvoiceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDLInvoiceModels As List(Of syncDLInvoiceModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        ' The select, update and insert commands are built once and reused for every model in the
        ' list. This is why each branch clears its parameters before adding them again.
        Dim updCmd As New SqliteCommand("Select [TransID] from " & ObjectName & " where TransID = @TransID", LocalDatabase.LocalDatabaseConnection)
        updCmd.CommandType = CommandType.Text
        ' This update never touches RecordDeleted. A row that was soft-deleted locally stays
        ' deleted when it is overwritten here.
        Dim updateCMD As New SqliteCommand("Update " & ObjectName & _
                                                   " Set " & _
                                                   "[TransID] = @TransID," & _
                                                   "[TransNo] = @TransNo," & _
                                                   "[TransDate] = @TransDate," & _
                                                   "[Debtor] = @Debtor," & _
                                                   "[TransValue] = @TransValue," & _
                                                   "[PaidValue] = @PaidValue," & _
                                                   "[Status] = @Status," & _
                                                   "[OrderNo] = @OrderNo," & _
                                                   "[InvoiceHeading] = @InvoiceHeading," & _
                                                   "[AcademicYear] = @AcademicYear," & _
                                                   "[InvoiceType] = @InvoiceType," & _
                                                   "[ModifiedDateTime] = @ModifiedDateTime, " & _
                                                   "[LastSyncDateTime] = @LastSyncDateTime " & _
                                                   "Where " & _
                                                   " [TransID]= @TransID", LocalDatabase.LocalDatabaseConnection)
        updateCMD.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted = 0, which satisfies the NOT NULL column and
        ' makes them visible to the lookups.
        Dim insCmd As New SqliteCommand("Insert into " & ObjectName & "(" & _
                                                "[TransID]," & _
                                                "[TransNo]," & _
                                                "[TransDate]," & _
                                                "[Debtor]," & _
                                                "[TransValue]," & _
                                                "[PaidValue]," & _
                                                "[Status]," & _
                                                "[OrderNo]," & _
                                                "[InvoiceHeading]," & _
                                                "[AcademicYear]," & _
                                                "[InvoiceType]," & _
                                                "[ModifiedDateTime]," & _
                                                "[LastSyncDateTime],[RecordDeleted]) values (@TransID,@TransNo,@TransDate,@Debtor,@TransValue,@PaidValue,@Status,@OrderNo,@InvoiceHeading,@AcademicYear,@InvoiceType,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insCmd.CommandType = CommandType.Text

        Dim serverReply As New ServerReplyContext
        Try

            For Each m In syncDLInvoiceModels
                Dim RecordExists As Boolean = False
                ' On a new database the existence query is skipped and every model is inserted. A
                ' TransID repeated in the same list then fails the primary key on its second
                ' insert, and the loop stops there.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    ' Without this Clear, AddWithValue would add a second @TransID to the reused
                    ' command on every iteration.
                    updCmd.Parameters.Clear()
                    updCmd.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                    Try
                        ' Any returned row counts as existing. Because TransID is the primary key,
                        ' there is at most one.
                        Using sdr = Await updCmd.ExecuteReaderAsync
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failure returns at once. Models earlier in the list have already been
                        ' written and stay written, because the writes are not undone.
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                        Return serverReply
                    End Try
                End If
                If RecordExists Then
                    updateCMD.Parameters.Clear()
                    Try
                        updateCMD.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        updateCMD.Parameters.AddWithValue("@TransNo", m.TransNo)
                        ' Dates are stored as "yyyy-MM-dd HH:mm" text, so seconds and fractions
                        ' are dropped. For example, 14:35:59 is stored as 14:35.
                        updateCMD.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.TransDate))
                        updateCMD.Parameters.AddWithValue("@Debtor", m.Debtor.ToString)
                        updateCMD.Parameters.AddWithValue("@TransValue", m.TransValue)
                        updateCMD.Parameters.AddWithValue("@PaidValue", m.PaidValue)
                        updateCMD.Parameters.AddWithValue("@Status", ProxyHelper.SetSQLiteNullable(m.Status, "String"))
                        updateCMD.Parameters.AddWithValue("@OrderNo", m.OrderNo)
                        updateCMD.Parameters.AddWithValue("@InvoiceHeading", m.InvoiceHeading)
                        updateCMD.Parameters.AddWithValue("@AcademicYear", ProxyHelper.SetSQLiteNullable(m.AcademicYear, "Guid"))
                        updateCMD.Parameters.AddWithValue("@InvoiceType", ProxyHelper.SetSQLiteNullable(m.InvoiceType, "Byte"))
                        ' When RecordInSync is True, the row is marked as matching the server:
                        ' ModifiedDateTime is cleared and LastSyncDateTime is set to now. When it
                        ' is False, ModifiedDateTime is stamped now and the model's own
                        ' LastSyncDateTime is kept.
                        If RecordInSync = True Then
                            updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await updateCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                        Return serverReply
                    End Try
                Else
                    Try
                        insCmd.Parameters.Clear()
                        insCmd.Parameters.AddWithValue("@TransID", m.TransID.ToString)
                        insCmd.Parameters.AddWithValue("@TransNo", m.TransNo)
                        insCmd.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.TransDate))
                        insCmd.Parameters.AddWithValue("@Debtor", m.Debtor.ToString)
                        insCmd.Parameters.AddWithValue("@TransValue", m.TransValue)
                        insCmd.Parameters.AddWithValue("@PaidValue", m.PaidValue)
                        insCmd.Parameters.AddWithValue("@Status", ProxyHelper.SetSQLiteNullable(m.Status, "String"))
                        insCmd.Parameters.AddWithValue("@OrderNo", m.OrderNo)
                        insCmd.Parameters.AddWithValue("@InvoiceHeading", m.InvoiceHeading)
                        insCmd.Parameters.AddWithValue("@AcademicYear", ProxyHelper.SetSQLiteNullable(m.AcademicYear, "Guid"))
                        insCmd.Parameters.AddWithValue("@InvoiceType", ProxyHelper.SetSQLiteNullable(m.InvoiceType, "Byte"))
                        If RecordInSync = True Then
                            insCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await insCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        serverReply.Success = False
                        serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCmd)
                        ' An insert failure leaves the loop rather than returning. Success is
                        ' already False, and the reply is returned after the outer Try.
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            serverReply.Success = False
            serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            ' This catches failures outside the per-model blocks, such as building the parameter
            ' list. It records the connection string instead of a command.
            serverReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            updCmd.Dispose()
            updateCMD.Dispose()
            insCmd.Dispose()
        End Try
        Return serverReply
    End Function

    ''' <summary>
    ''' Deletes a single DLInvoiceModel object in the Client LocalDatabase.
    ''' </summary>
    ''' <param name="RecordInSync">Flag to determine that all SyncStamp tags are to be updated for the record when written.</param>
    ''' <param name="TransID">Unique Identifier of the DLInvoiceModel object to be deleted.</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DeleteDLInvoiceToSyncAsync(ByVal RecordInSync As Boolean, ByVal TransID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            Return ValidateReply.ToServerReplyContext
        End If

        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        Dim serverReply As New ServerReplyContext
        ' When RecordInSync is True, the row is removed outright. When it is False, the row is
        ' kept with RecordDeleted = 1, which every lookup in this class filters out.
        If RecordInSync Then
            Dim delCMD As New SqliteCommand("Delete from " & ObjectName & " where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
            Using delCMD
                delCMD.CommandType = CommandType.Text
                Try
                    delCMD.Parameters.AddWithValue("@TransID", TransID.ToString)
                    Await delCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCMD)
                End Try
            End Using
        Else
            Dim updCMD As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [TransID] = @TransID", LocalDatabase.LocalDatabaseConnection)
            Using updCMD
                updCMD.CommandType = CommandType.Text
                Try
                    updCMD.Parameters.AddWithValue("@TransID", TransID.ToString)
                    Await updCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCMD)
                End Try
            End Using
        End If
        Return serverReply
    End Function

    ''' <summary>
    ''' Deletes a list of DLInvoiceModel objects in the Client LocalDatabase.
    ''' </summary>
    ''' <param name="RecordInSync">Flag to determine that all SyncStamp tags are to be updated for the record when written.</param>
    ''' <param name="syncTransIDGuids">List of Unique Identifiers of the DLInvoiceModel objects to be deleted.</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerReplyContext.  Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DeleteDLInvoiceListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTransIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            Return ValidateReply.ToServerReplyContext
        End If

        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        ' The keys are joined as quoted, comma-separated Guid strings. For example, two ids give
        ' 'id1','id2'. Guid.ToString yields only hex digits and hyphens, so no quote can appear
        ' inside a value.
        Dim CMD As String = ""
        For Each m In syncTransIDGuids
            If CMD <> "" Then
                CMD &= ","
            End If
            CMD &= "'" & m.ToString & "'"
        Next


        Dim serverReply As New ServerReplyContext
        If RecordInSync Then
            ' An empty list yields "In ()", which SQLite accepts and which matches no rows.
            Dim delCMD As New SqliteCommand("Delete from " & ObjectName & " where [TransID] In (" & CMD & ")", LocalDatabase.LocalDatabaseConnection)
            Using delCMD
                delCMD.CommandType = CommandType.Text
                Try
                    Await delCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCMD)
                End Try
            End Using
        Else
            Dim updCMD As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [TransID] In (" & CMD & ")", LocalDatabase.LocalDatabaseConnection)
            Using updCMD
                updCMD.CommandType = CommandType.Text
                Try
                    Await updCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCMD)
                End Try
            End Using
        End If
        Return serverReply
    End Function

    ''' <summary>
    ''' Asynchronously retrieves a list of lookup DLInvoice objects, determined by the provided Search Predicate.
    ''' </summary>
    ''' <param name="Predicate">Sql where Caluse value.  Must be valid Sql.  If empty, all records are returned.</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerLKModelListReplyContext wrapping a list of LKDLInvoiceModel objects.  Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DLInvoiceLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))
        Dim serverReply As New ServerLKModelListReplyContext(Of LKDLInvoiceModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        If ValidateReply.Success = True Then
            Dim cmdText As String = ""
            ' Whatever is returned is appended directly after the where clause, so a non-empty
            ' value must be a complete "order by" clause. An empty value falls back to ordering by
            ' TransNo.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & ObjectName & ".TransNo"
            End If
            cmdText = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate, every row that is not soft-deleted is returned.
                cmdText = cmdText & " where " & ObjectName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot escape
                ' the RecordDeleted = 0 filter. The caller must pass a valid SQL condition written
                ' against the columns of this table.
                cmdText = cmdText & " where (" & Predicate & ") and " & ObjectName & ".RecordDeleted = 0 " & SortOrder
            End If


            Dim cmd As New SqliteCommand(cmdText, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            serverReply.ModelList.Add(DLInvoiceProxy.ReadLookup(sdr))
                        End While
                    End Using
                    Return serverReply
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return serverReply
                End Try
            End Using
        Else
            serverReply.Success = False
            serverReply.ErrorContext = ValidateReply.ErrorContext
            Return serverReply
        End If

    End Function

    ''' <summary>
    ''' Asynchronously retrieves a single DLInvoiceModel lookup object
    ''' </summary>
    ''' <param name="ID">TransID Unique identifier of the DLInvoiceModel object to return</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerLKModelReplyContext wrapping a LKDLInvoiceModel object.  Use the Model property to use the object.
    ''' Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DLInvoiceLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDLInvoiceModel))
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = True Then
            Dim ObjectName As String = "tblDLInvoice"
            If UseMasterDatabase Then
                ObjectName = ObjectName & "Master"
            End If
            Dim serverReply As New ServerLKModelReplyContext(Of LKDLInvoiceModel)
            ' TransID is the primary key, so at most one row is read. With no match, or when the
            ' only match is soft-deleted, Model is left as the reply sets it, and Success is left
            ' unchanged.
            Dim cmd As New SqliteCommand(LookupSQL(UseMasterDatabase) & " where TransID = @TransID and " & ObjectName & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@TransID", ID.ToString)
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            serverReply.Model = DLInvoiceProxy.ReadLookup(sdr)
                        End While
                    End Using
                    Return serverReply
                Catch ex As Exception
                    serverReply.Success = False
                    serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return serverReply
                End Try
            End Using
        Else
            Return New ServerLKModelReplyContext(Of LKDLInvoiceModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Asynchronously retrieves all lookup DLInvoice records within the specified AcademicYear.
    ''' </summary>
    ''' <param name="AcademicYear">Unique identifier of the AcademicYear to provide all DLInvoice records for.</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelListReplyContext wrapping a list of LKDLInvoiceModel objects. Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DLInvoiceLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceModel))
        Dim serverReply As New ServerModelListReplyContext(Of LKDLInvoiceModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            serverReply.Success = False
            serverReply.ErrorContext = ValidateReply.ErrorContext
            Return serverReply
        End If
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        Dim cmdText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".TransNo"
        End If
        cmdText = LookupSQL(UseMasterDatabase)
        ' The AcademicYear parameter is passed as Guid.ToString text, so a row only matches if it
        ' was stored in that same form.
        cmdText = cmdText & " where " & ObjectName & ".AcademicYear = @AcademicYear and " & ObjectName & ".RecordDeleted=0 " & SortOrder

        Dim cmd As New SqliteCommand(cmdText, LocalDatabase.LocalDatabaseConnection)
        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString)
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        serverReply.ModelList.Add(DLInvoiceProxy.ReadLookup(sdr))
                    End While
                End Using
                Return serverReply
            Catch ex As Exception
                serverReply.Success = False
                serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return serverReply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Asynchronously retrieves all lookup DLInvoice records for the specified Debtor.
    ''' </summary>
    ''' <param name="Debtor">Unique identifier of the debtor to provide all DLInvoice records for.</param>
    ''' <param name="UseMasterDatabase">Flag to determine whether standard or Masterfile database.  Defaults to False</param>
    ''' <returns>A ServerModelListReplyContext wrapping a list of LKDLInvoiceModel objects. Use the ReplyObject property to use the list.
    ''' Test for the Success flag of the ServerReplyContext for successful completion of the call</returns>
    ''' <remarks></remarks>
    Public Async Function DLInvoiceLookupByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceModel))
        Dim serverReply As New ServerModelListReplyContext(Of LKDLInvoiceModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            serverReply.Success = False
            serverReply.ErrorContext = ValidateReply.ErrorContext
            Return serverReply
        End If
        Dim ObjectName As String = "tblDLInvoice"
        If UseMasterDatabase Then
            ObjectName = ObjectName & "Master"
        End If
        Dim cmdText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".TransNo"
        End If
        cmdText = LookupSQL(UseMasterDatabase)
        ' The Debtor parameter is passed as Guid.ToString text, which is the form the write
        ' methods store in this column.
        cmdText = cmdText & " where " & ObjectName & ".Debtor = @Debtor and " & ObjectName & ".RecordDeleted=0 " & SortOrder

        Dim cmd As New SqliteCommand(cmdText, LocalDatabase.LocalDatabaseConnection)
        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        serverReply.ModelList.Add(DLInvoiceProxy.ReadLookup(sdr))
                    End While
                End Using
                Return serverReply
            Catch ex As Exception
                serverReply.Success = False
                serverReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                serverReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return serverReply
            End Try
        End Using

    End Function

End Class
