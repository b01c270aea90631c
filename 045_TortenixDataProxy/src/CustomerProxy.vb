' Keeps a local SQLite copy of customer records in step with a remote service and answers customer
' lookups from that copy. Remote reads and updates go through the inherited GetListAsync,
' GetAsync, UpdateAsync, PostAsync and GetToSyncAsync helpers, using query strings built here.
' Local writes, deletes and lookups run SqliteCommands on LocalDatabase.LocalDatabaseConnection.
' Each local sync or lookup method first calls ValidateLocalTable, which creates or rebuilds
' tblCustomer (or tblCustomerMaster when the master flag is set) at schema version 8. It then
' records the table in LocalDatabase.ValidatedObjectList so later calls skip the check. Rows
' written by the sync methods are read back by ReadLookup into LKCustomerModel, and every lookup
' leaves out rows flagged RecordDeleted = 1.
Imports Tortenix.Models
Imports Tortenix.Core


Imports Microsoft.Data.Sqlite
Imports System.Linq.Expressions
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports System.Threading.Tasks

''' <summary>
''' LocalDatabase, the error helpers, the SQLite nullable helpers and the remote call helpers all
''' come from TortenixBaseProxy. This class adds no fields of its own, so everything it shares
''' between calls lives in the base class or in LocalDatabase.
''' </summary>
Public Class CustomerProxy
#Region "CustomerProxy"
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves APIKey as the base class initialises it.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey property. No check is made for Nothing or an empty
    ''' value.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local customer table exists at schema version 8. ReplyObject is True when the
    ''' table was already usable and False when this call created or rebuilt it, in which case the
    ''' table is empty. Any failing step returns Success = False with that step's ErrorContext and
    ''' keeps the name out of ValidatedObjectList, so the next call tries the whole check again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean)
        reply.ReplyObject = True
        ' The master flag selects a second table, tblCustomerMaster, with the same schema. Every
        ' method below repeats this naming rule, so any change to it must be made in all of them.
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"

        ' The check runs once per table name. Once the name is in
        ' LocalDatabase.ValidatedObjectList, later calls return True at once without touching the
        ' database.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' Schema version of the CREATE TABLE below. Raising it makes every existing local
            ' table with a different stored version be dropped and rebuilt on its next validation.
            Dim localDBVersion As Integer = 8

            ' Version stored for this table in tblSyncTables. A value of -1 is handled below as
            ' having no row yet, and that choice decides between inserting and updating the
            ' version row.
            Dim VersionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If VersionNoResult.Success = False Then
                ' A failed version lookup is turned into a Boolean reply carrying False and the
                ' lookup's error.
                reply = VersionNoResult.asServerObjectReplyContext(False)
                Return reply
            End If
            Dim TableExistResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            ' TableExists already returns the Boolean reply type, so its failure is returned as it
            ' stands.
            If TableExistResult.Success = False Then Return TableExistResult
            ' Rebuild when the stored version differs or the table is missing. Example: stored
            ' version 7 with the table present drops it, recreates it and updates the version row
            ' to 8, returning False. Stored version 8 with the table present skips to marking it
            ' validated, with ReplyObject still True.
            If VersionNoResult.ReplyObject <> localDBVersion OrElse TableExistResult.ReplyObject = False Then
                If TableExistResult.ReplyObject = True Then
                    ' Dropping discards every locally synced row. After a rebuild the table is
                    ' empty, which is why ReplyObject ends as False.
                    Dim DropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If DropResult.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = DropResult.ErrorContext
                        Return reply
                    End If
                End If
                ' Column definitions follow. ReadLookup and the UPDATE and INSERT commands in
                ' UpdateCustomerListToSyncAsync name these columns, and they have to change
                ' together with this list and with localDBVersion.
                Dim CreateTableSQL As New StringBuilder
                CreateTableSQL.AppendLine("CREATE TABLE " & TableName & "(")

                ' CustomerID is stored as text in the Guid ToString format. ReadLookup parses it
                ' back with Guid.Parse, and each query below compares it with Guid text produced
                ' by ToString or String.Format.
                CreateTableSQL.AppendLine("  [CustomerID] [text]  Not NULL Primary Key, ")
                CreateTableSQL.AppendLine("  [CustomerNo] [int]  Not NULL, ")
                CreateTableSQL.AppendLine("  [CustomerKey] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [DatabaseMinorVersion] [int]  Not NULL, ")
                CreateTableSQL.AppendLine("  [SQLServer] [smallint]  Not NULL, ")
                CreateTableSQL.AppendLine("  [CustomerPrefix] [nvarchar]  NULL, ")
                CreateTableSQL.AppendLine("  [AvailableTextMsgs] [int]  Not NULL, ")
                CreateTableSQL.AppendLine("  [CustomerNoTxt] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [IsTestDatabase] [bit]  Not NULL, ")
                CreateTableSQL.AppendLine("  [IsEvaluationDatabase] [bit]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProvider] [int]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderAPIUrl] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderPortalUrl] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderClientKey] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderServiceKey] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderPassword] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [PaymentProviderRef] [nvarchar]  Not NULL, ")
                ' APIKey0 is required and parsed directly as a Guid when read. APIKey1 and APIKey2
                ' may be NULL and are read through ReadSQLiteNullable.
                CreateTableSQL.AppendLine("  [APIKey0] [text]  Not NULL, ")
                CreateTableSQL.AppendLine("  [APIKey1] [text]  NULL, ")
                CreateTableSQL.AppendLine("  [APIKey2] [text]  NULL, ")
                CreateTableSQL.AppendLine("  [Allocated] [bit]  Not NULL, ")
                CreateTableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                CreateTableSQL.AppendLine("  [ArchivedDate] [datetime]  NULL, ")

                ' These three columns serve syncing. RecordDeleted marks soft deletes and is
                ' tested by every lookup, while ModifiedDateTime and LastSyncDateTime are written
                ' by UpdateCustomerListToSyncAsync. ReadLookup reads none of the three.
                CreateTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                CreateTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' Each DDL step checks its reply and stops at the first failure. If a later step
                ' fails, the version row is not yet updated, so the next validation sees the old
                ' version (or -1), drops the half-built table and rebuilds it.
                Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                If CreateResult.Success = False Then
                    reply.Success = False
                    reply.ErrorContext = CreateResult.ErrorContext
                    Return reply
                End If
                ' A fresh builder per statement keeps each ExecuteLocalSQL call to one statement.
                CreateTableSQL = New StringBuilder
                ' Index names carry the table name as a prefix because SQLite index names share
                ' one namespace per database. This lets the normal and master tables each have
                ' their own indexes side by side.
                CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_CustomerID On " & TableName & " (CustomerID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                If CreateResult.Success = False Then
                    reply.Success = False
                    reply.ErrorContext = CreateResult.ErrorContext
                    Return reply
                End If
                CreateTableSQL = New StringBuilder
                CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_CustomerNo On " & TableName & " (CustomerNo)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                If CreateResult.Success = False Then
                    reply.Success = False
                    reply.ErrorContext = CreateResult.ErrorContext
                    Return reply
                End If
                CreateTableSQL = New StringBuilder
                CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_CustomerPrefix On " & TableName & " (CustomerPrefix)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString)
                If CreateResult.Success = False Then
                    reply.Success = False
                    reply.ErrorContext = CreateResult.ErrorContext
                    Return reply
                End If
                ' -1 means tblSyncTables has no row for this table, so one is inserted with
                ' version 8. Any other value means a row exists, and its VersionNo is set to 8.
                If VersionNoResult.ReplyObject = -1 Then
                    CreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & localDBVersion & ")")
                    If CreateResult.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = CreateResult.ErrorContext
                        Return reply
                    End If
                Else
                    CreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & localDBVersion & " where TableName = '" & TableName & "'")
                    If CreateResult.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = CreateResult.ErrorContext
                        Return reply
                    End If
                End If
                ' Reports that the table was freshly created and so holds no rows.
                ' GetCustomerToSyncAsync forwards this flag to GetToSyncAsync.
                reply.ReplyObject = False
            End If
            ' Reached only after every step succeeded, whether because the table was already
            ' current or because the rebuild finished.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return reply
    End Function
    ''' <summary>
    ''' Maps the reader's current row to an LKCustomerModel by column name, so the column order of
    ''' SELECT * does not matter. Every column named here must exist, though. Non-null columns are
    ''' assigned straight from the reader's Object values through Visual Basic's implicit
    ''' conversion, and NULL-able ones go through ReadSQLiteNullable. Shared because it uses no
    ''' instance state; each lookup method calls it once per row.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKCustomerModel
        Dim model As New LKCustomerModel
        ' Throws if the stored text is not a Guid. The lookup methods catch that and return it as
        ' an error reply with the command text attached.
        model.CustomerID = Guid.Parse(sdr("CustomerID"))
        model.CustomerNo = sdr("CustomerNo")
        model.CustomerKey = sdr("CustomerKey")
        model.DatabaseMinorVersion = sdr("DatabaseMinorVersion")
        model.SQLServer = sdr("SQLServer")
        ' The type name string tells ReadSQLiteNullable which conversion to use. CustomerPrefix,
        ' APIKey1, APIKey2 and ArchivedDate are the NULL-able columns that this method reads.
        model.CustomerPrefix = ReadSQLiteNullable(Of String)(sdr("CustomerPrefix"), "String")
        model.AvailableTextMsgs = sdr("AvailableTextMsgs")
        model.CustomerNoTxt = sdr("CustomerNoTxt")
        model.IsTestDatabase = sdr("IsTestDatabase")
        model.IsEvaluationDatabase = sdr("IsEvaluationDatabase")
        model.PaymentProvider = sdr("PaymentProvider")
        model.PaymentProviderAPIUrl = sdr("PaymentProviderAPIUrl")
        model.PaymentProviderPortalUrl = sdr("PaymentProviderPortalUrl")
        model.PaymentProviderClientKey = sdr("PaymentProviderClientKey")
        model.PaymentProviderServiceKey = sdr("PaymentProviderServiceKey")
        model.PaymentProviderPassword = sdr("PaymentProviderPassword")
        model.PaymentProviderRef = sdr("PaymentProviderRef")
        model.APIKey0 = Guid.Parse(sdr("APIKey0"))
        model.APIKey1 = ReadSQLiteNullable(Of Guid)(sdr("APIKey1"), "Guid")
        model.APIKey2 = ReadSQLiteNullable(Of Guid)(sdr("APIKey2"), "Guid")
        model.Allocated = sdr("Allocated")
        model.Archive = sdr("Archive")
        model.ArchivedDate = ReadSQLiteNullable(Of DateTime)(sdr("ArchivedDate"), "DateTime")


        Return model
    End Function
    ''' <summary>
    ''' Returns the base SELECT with no WHERE or ORDER BY, because every caller appends its own
    ''' filter and sort. Example: with the master flag set it returns Select * from
    ''' tblCustomerMaster.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblCustomer"
        If UseMasterDatabase = True Then tableName &= "Master"
        ' SELECT * brings back the sync bookkeeping columns too; ReadLookup simply ignores them.
        Return "Select * from " & tableName & ""
    End Function

    ''' <summary>
    ''' Remote paging call in which Offset and Take pass straight through to the service. Example:
    ''' IncludeArchive True, Offset 0 and Take 50 produce
    ''' IncludeArchive=True&amp;Offset=0&amp;Take=50, which GetListAsync sends with the route and
    ''' the UseMaster flag.
    ''' </summary>
    Public Async Function GetCustomerListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        Dim KeyValues As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. Nothing after the await needs that context.
        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerListAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Single-record fetch through GetAsync on the plain Customer route, while the list methods
    ''' below name an action after the route. CustomerDependantsMask travels as a plain integer, and
    ''' the shown code gives its bits no meaning.
    ''' </summary>
    Public Async Function GetCustomerAsync(ByVal CustomerID As Guid, ByVal CustomerDependantsMask As Integer, ByVal IncludeContact As Boolean, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CustomerModel))

        ' Guids interpolate in their default hyphenated form, which holds only hex digits and
        ' hyphens and needs no escaping in the key string.
        Dim KeyValues As String = $"CustomerID={CustomerID}&CustomerDependantsMask={CustomerDependantsMask}&IncludeContact={IncludeContact}"

        Return Await GetAsync(Of CustomerModel)("Customer", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' The service reply comes back as a list reply even for a single ID, so callers read ModelList
    ''' rather than a single model.
    ''' </summary>
    Public Async Function GetCustomerByCustomerIDAsync(ByVal CustomerID As Guid, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        Dim KeyValues As String = $"CustomerID={CustomerID}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByCustomerIDAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' The integer key interpolates as plain digits with an optional minus sign, so no escaping is
    ''' applied.
    ''' </summary>
    Public Async Function GetCustomerByCustomerNoAsync(ByVal CustomerNo As Integer, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        Dim KeyValues As String = $"CustomerNo={CustomerNo}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByCustomerNoAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByCustomerPrefixAsync(ByVal CustomerPrefix As String, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' Free-text keys go through Uri.EscapeDataString so that characters such as &, = or spaces
        ' cannot split the key string; "A&B" is sent as A%26B. Nothing is replaced by an empty
        ' string first, because EscapeDataString throws on Nothing.
        Dim KeyValues As String = $"CustomerPrefix={Uri.EscapeDataString(If(CustomerPrefix, ""))}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByCustomerPrefixAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' Two keys are combined here. Only the name is escaped, because the Guid text is already
        ' URL-safe.
        Dim KeyValues As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByContactNameContactIDAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByPostCodeAsync(ByVal PostCode As String, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' Same escaping and null handling as the prefix search, applied to the postcode.
        Dim KeyValues As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByPostCodeAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' The Guid key needs no escaping, as in GetCustomerByCustomerIDAsync.
        Dim KeyValues As String = $"ZendevioContactID={ZendevioContactID}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByZendevioContactIDAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByTownAsync(ByVal Town As String, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' The town name is escaped and a null town is sent as an empty value.
        Dim KeyValues As String = $"Town={Uri.EscapeDataString(If(Town, ""))}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByTownAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByEmailAsync(ByVal Email As String, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' The email is escaped, so an address containing + is sent as %2B and not read as a space.
        Dim KeyValues As String = $"Email={Uri.EscapeDataString(If(Email, ""))}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByEmailAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function
    Public Async Function GetCustomerByWorkEmailAsync(ByVal WorkEmail As String, ByVal CustomerDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerModel))

        ' Same pattern as GetCustomerByEmailAsync, sent under the WorkEmail key.
        Dim KeyValues As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, ""))}&CustomerDependantsMask={CustomerDependantsMask}"

        Return Await GetListAsync(Of CustomerModel)("Customer/GetCustomerByWorkEmailAsync", KeyValues, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends the whole model through UpdateAsync on the Customer route.
    ''' </summary>
    Public Async Function UpdateCustomerAsync(ByVal CustomerModel As CustomerModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await UpdateAsync(Of CustomerModel)("Customer", CustomerModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only on success, so after a failed update the model's change state
        ' is left as it was.
        If reply.Success = True Then CustomerModel.AcceptAllChanges()
        Return reply
    End Function

    ''' <summary>
    ''' Validates the local table first and passes its ReplyObject to GetToSyncAsync as the second
    ''' argument. That value is False when the table was just built and is empty, and True when it
    ''' was already current. LastSyncDateTime, Offset and Take pass through unchanged.
    ''' </summary>
    Public Async Function GetCustomerToSyncAsync(ByVal LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCustomerModel))

        Dim localDBExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If localDBExists.Success = True Then
            ' No remote call is made unless validation succeeded.
            Return Await GetToSyncAsync(Of syncCustomerModel)("Customer", localDBExists.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ErrorReply As New ServerLKModelListReplyContext(Of syncCustomerModel)
            ' A validation failure returns an error reply with no items and no remote call made.
            ErrorReply.SetError(localDBExists.ErrorContext, "")
            Return ErrorReply
        End If
    End Function
    Public Async Function UpdateCustomerToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCustomerModel As syncCustomerModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that the insert-or-update logic lives only
        ' in UpdateCustomerListToSyncAsync.
        Return Await UpdateCustomerListToSyncAsync(RecordInSync, New List(Of syncCustomerModel) From {syncCustomerModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table: it checks by CustomerID, then runs UPDATE when a
    ''' row exists and INSERT otherwise. RecordInSync chooses the timestamps, as described at the
    ''' branch below. An empty list runs no commands and returns the reply as constructed.
    ''' </summary>
    Public Async Function UpdateCustomerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCustomerModels As List(Of syncCustomerModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim localDBExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If localDBExists.Success = True Then
            Dim TableName As String = "tblCustomer"
            If UseMasterDatabase = True Then TableName &= "Master"

            ' The table name is concatenated because SQLite parameters cannot stand for a table
            ' name, while the ID is bound as a parameter. The three commands are built once and
            ' reused for every model.
            Dim sqlcheckCommand As New SqliteCommand("Select [CustomerID] from " & TableName & " where CustomerID = @CustomerID", LocalDatabase.LocalDatabaseConnection)
            sqlcheckCommand.CommandType = CommandType.Text
            ' The SET list leaves RecordDeleted out, so updating a soft-deleted row keeps its
            ' flag. CustomerID is both a SET value and the WHERE key and is given the same
            ' parameter, so the key itself never changes.
            Dim sqlUpdateCommand As New SqliteCommand("Update " & TableName & " Set [CustomerID] = @CustomerID,[CustomerNo] = @CustomerNo,[CustomerKey] = @CustomerKey,[DatabaseMinorVersion] = @DatabaseMinorVersion,[SQLServer] = @SQLServer,[CustomerPrefix] = @CustomerPrefix,[AvailableTextMsgs] = @AvailableTextMsgs,[CustomerNoTxt] = @CustomerNoTxt,[IsTestDatabase] = @IsTestDatabase,[IsEvaluationDatabase] = @IsEvaluationDatabase,[PaymentProvider] = @PaymentProvider,[PaymentProviderAPIUrl] = @PaymentProviderAPIUrl,[PaymentProviderPortalUrl] = @PaymentProviderPortalUrl,[PaymentProviderClientKey] = @PaymentProviderClientKey,[PaymentProviderServiceKey] = @PaymentProviderServiceKey,[PaymentProviderPassword] = @PaymentProviderPassword,[PaymentProviderRef] = @PaymentProviderRef,[APIKey0] = @APIKey0,[APIKey1] = @APIKey1,[APIKey2] = @APIKey2,[Allocated] = @Allocated,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CustomerID]= @CustomerID", LocalDatabase.LocalDatabaseConnection)
            sqlUpdateCommand.CommandType = CommandType.Text
            ' The INSERT sets RecordDeleted to the literal 0, so newly inserted rows are visible
            ' to the lookups.
            Dim sqlInsertCommand As New SqliteCommand("Insert into " & TableName & "([CustomerID],[CustomerNo],[CustomerKey],[DatabaseMinorVersion],[SQLServer],[CustomerPrefix],[AvailableTextMsgs],[CustomerNoTxt],[IsTestDatabase],[IsEvaluationDatabase],[PaymentProvider],[PaymentProviderAPIUrl],[PaymentProviderPortalUrl],[PaymentProviderClientKey],[PaymentProviderServiceKey],[PaymentProviderPassword],[PaymentProviderRef],[APIKey0],[APIKey1],[APIKey2],[Allocated],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CustomerID,@CustomerNo,@CustomerKey,@DatabaseMinorVersion,@SQLServer,@CustomerPrefix,@AvailableTextMsgs,@CustomerNoTxt,@IsTestDatabase,@IsEvaluationDatabase,@PaymentProvider,@PaymentProviderAPIUrl,@PaymentProviderPortalUrl,@PaymentProviderClientKey,@PaymentProviderServiceKey,@PaymentProviderPassword,@PaymentProviderRef,@APIKey0,@APIKey1,@APIKey2,@Allocated,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            sqlInsertCommand.CommandType = CommandType.Text
            Dim dbreply As New ServerReplyContext
            Try
                ' Each model runs as its own command, and this method rolls nothing back, so rows
                ' written before a failure stay written.
                For Each syncCustomerModel As syncCustomerModel In syncCustomerModels
                    Dim recordExists As Boolean = False

                    ' When LocalDatabase.IsNewDatabase is set the existence check is skipped and
                    ' every model takes the insert path. A CustomerID repeated in the same list
                    ' then hits the primary key and ends the loop through the insert error
                    ' handler.
                    If LocalDatabase.IsNewDatabase = False Then
                        ' Parameters are cleared before each reuse because AddWithValue appends,
                        ' and a second @CustomerID would otherwise pile up on the shared command.
                        sqlcheckCommand.Parameters.Clear()
                        ' IDs are bound as Guid ToString text to match how they were stored.
                        sqlcheckCommand.Parameters.AddWithValue("@CustomerID", syncCustomerModel.CustomerID.ToString)
                        Using sdr = Await sqlcheckCommand.ExecuteReaderAsync
                            ' Any returned row marks the record as present; the loop only drains
                            ' the reader so it closes before the next command runs.
                            Do While sdr.Read
                                recordExists = True
                            Loop
                        End Using
                    End If


                    If recordExists = True Then

                        sqlUpdateCommand.Parameters.Clear()
                        sqlUpdateCommand.Parameters.AddWithValue("@CustomerID", syncCustomerModel.CustomerID.ToString)
                        sqlUpdateCommand.Parameters.AddWithValue("@CustomerNo", syncCustomerModel.CustomerNo)
                        sqlUpdateCommand.Parameters.AddWithValue("@CustomerKey", syncCustomerModel.CustomerKey)
                        sqlUpdateCommand.Parameters.AddWithValue("@DatabaseMinorVersion", syncCustomerModel.DatabaseMinorVersion)
                        sqlUpdateCommand.Parameters.AddWithValue("@SQLServer", syncCustomerModel.SQLServer)
                        ' SetSQLiteNullable converts the nullable model values, with the type name
                        ' choosing the conversion. It mirrors ReadSQLiteNullable on the read side.
                        sqlUpdateCommand.Parameters.AddWithValue("@CustomerPrefix", SetSQLiteNullable(syncCustomerModel.CustomerPrefix, "String"))
                        sqlUpdateCommand.Parameters.AddWithValue("@AvailableTextMsgs", syncCustomerModel.AvailableTextMsgs)
                        sqlUpdateCommand.Parameters.AddWithValue("@CustomerNoTxt", syncCustomerModel.CustomerNoTxt)
                        sqlUpdateCommand.Parameters.AddWithValue("@IsTestDatabase", syncCustomerModel.IsTestDatabase)
                        sqlUpdateCommand.Parameters.AddWithValue("@IsEvaluationDatabase", syncCustomerModel.IsEvaluationDatabase)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProvider", syncCustomerModel.PaymentProvider)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderAPIUrl", syncCustomerModel.PaymentProviderAPIUrl)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderPortalUrl", syncCustomerModel.PaymentProviderPortalUrl)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderClientKey", syncCustomerModel.PaymentProviderClientKey)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderServiceKey", syncCustomerModel.PaymentProviderServiceKey)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderPassword", syncCustomerModel.PaymentProviderPassword)
                        sqlUpdateCommand.Parameters.AddWithValue("@PaymentProviderRef", syncCustomerModel.PaymentProviderRef)
                        ' APIKey0 is stored as Guid text so that ReadLookup's Guid.Parse can read
                        ' it back.
                        sqlUpdateCommand.Parameters.AddWithValue("@APIKey0", syncCustomerModel.APIKey0.ToString)
                        sqlUpdateCommand.Parameters.AddWithValue("@APIKey1", SetSQLiteNullable(syncCustomerModel.APIKey1, "Guid"))
                        sqlUpdateCommand.Parameters.AddWithValue("@APIKey2", SetSQLiteNullable(syncCustomerModel.APIKey2, "Guid"))
                        sqlUpdateCommand.Parameters.AddWithValue("@Allocated", syncCustomerModel.Allocated)
                        sqlUpdateCommand.Parameters.AddWithValue("@Archive", syncCustomerModel.Archive)
                        sqlUpdateCommand.Parameters.AddWithValue("@ArchivedDate", SetSQLiteNullable(syncCustomerModel.ArchivedDate, "DateTime"))
                        ' In-sync rows clear ModifiedDateTime and stamp LastSyncDateTime with the
                        ' local clock. Rows changed locally stamp ModifiedDateTime instead and
                        ' keep the model's own LastSyncDateTime. Both use the yyyy-MM-dd HH:mm
                        ' format, so seconds are dropped: 14:05:59 is stored as 14:05.
                        If RecordInSync = True Then
                            sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqlUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCustomerModel.LastSyncDateTime))
                        End If
                        ' An update failure returns at once with the failing command's text and
                        ' parameters in AdditionalInformation. The outer Finally still disposes
                        ' all three commands.
                        Try
                            Await sqlUpdateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            dbreply.Success = False
                            ' GetCurrentMethod supplies the method name that is recorded in the
                            ' error context.
                            dbreply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            dbreply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdateCommand)
                            Return dbreply
                        End Try

                    Else

                        ' The insert mirrors the update's parameter list. Keep the two lists, the
                        ' column list and ReadLookup in step whenever a column changes.
                        sqlInsertCommand.Parameters.Clear()
                        sqlInsertCommand.Parameters.AddWithValue("@CustomerID", syncCustomerModel.CustomerID.ToString)
                        sqlInsertCommand.Parameters.AddWithValue("@CustomerNo", syncCustomerModel.CustomerNo)
                        sqlInsertCommand.Parameters.AddWithValue("@CustomerKey", syncCustomerModel.CustomerKey)
                        sqlInsertCommand.Parameters.AddWithValue("@DatabaseMinorVersion", syncCustomerModel.DatabaseMinorVersion)
                        sqlInsertCommand.Parameters.AddWithValue("@SQLServer", syncCustomerModel.SQLServer)
                        sqlInsertCommand.Parameters.AddWithValue("@CustomerPrefix", SetSQLiteNullable(syncCustomerModel.CustomerPrefix, "String"))
                        sqlInsertCommand.Parameters.AddWithValue("@AvailableTextMsgs", syncCustomerModel.AvailableTextMsgs)
                        sqlInsertCommand.Parameters.AddWithValue("@CustomerNoTxt", syncCustomerModel.CustomerNoTxt)
                        sqlInsertCommand.Parameters.AddWithValue("@IsTestDatabase", syncCustomerModel.IsTestDatabase)
                        sqlInsertCommand.Parameters.AddWithValue("@IsEvaluationDatabase", syncCustomerModel.IsEvaluationDatabase)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProvider", syncCustomerModel.PaymentProvider)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderAPIUrl", syncCustomerModel.PaymentProviderAPIUrl)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderPortalUrl", syncCustomerModel.PaymentProviderPortalUrl)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderClientKey", syncCustomerModel.PaymentProviderClientKey)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderServiceKey", syncCustomerModel.PaymentProviderServiceKey)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderPassword", syncCustomerModel.PaymentProviderPassword)
                        sqlInsertCommand.Parameters.AddWithValue("@PaymentProviderRef", syncCustomerModel.PaymentProviderRef)
                        sqlInsertCommand.Parameters.AddWithValue("@APIKey0", syncCustomerModel.APIKey0.ToString)
                        sqlInsertCommand.Parameters.AddWithValue("@APIKey1", SetSQLiteNullable(syncCustomerModel.APIKey1, "Guid"))
                        sqlInsertCommand.Parameters.AddWithValue("@APIKey2", SetSQLiteNullable(syncCustomerModel.APIKey2, "Guid"))
                        sqlInsertCommand.Parameters.AddWithValue("@Allocated", syncCustomerModel.Allocated)
                        sqlInsertCommand.Parameters.AddWithValue("@Archive", syncCustomerModel.Archive)
                        sqlInsertCommand.Parameters.AddWithValue("@ArchivedDate", SetSQLiteNullable(syncCustomerModel.ArchivedDate, "DateTime"))
                        ' Same timestamp rule as the update branch, so a row gets identical
                        ' timestamps whichever path wrote it.
                        If RecordInSync = True Then
                            sqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqlInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqlInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncCustomerModel.LastSyncDateTime))
                        End If
                        ' An insert failure records the error and leaves the loop with Exit For.
                        ' Execution then falls through to the return after the Finally, so later
                        ' models in the list are not written.
                        Try
                            Await sqlInsertCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            dbreply.Success = False
                            dbreply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            dbreply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsertCommand)
                            Exit For
                        End Try

                    End If

                Next
            Catch ex As Exception
                ' Errors outside the per-command handlers, such as from the existence check or
                ' from opening its reader, report the connection string instead of a command.
                dbreply.Success = False
                dbreply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                dbreply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Disposal runs on every path, including the early Return after a failed update.
                sqlcheckCommand.Dispose()
                sqlUpdateCommand.Dispose()
                sqlInsertCommand.Dispose()
            End Try
            ' When every model was written, dbreply is returned in its constructed state.
            Return dbreply
        Else
            Dim dbreply As New ServerReplyContext
            ' A validation failure returns before any command is built.
            dbreply.SetError(localDBExists.ErrorContext)
            Return dbreply
        End If

    End Function
    ''' <summary>
    ''' RecordInSync True removes the row outright, while False sets RecordDeleted = 1 and keeps the
    ''' row, which every lookup then filters out. An ID with no matching row changes nothing, and
    ''' the reply does not report that, since the affected-row count is never read.
    ''' </summary>
    Public Async Function DeleteCustomerToSyncAsync(ByVal RecordInSync As Boolean, ByVal CustomerID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim localDBExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' ToServerReplyContext narrows the Boolean validation reply to the plain reply type on
        ' failure.
        If localDBExists.Success = False Then Return localDBExists.ToServerReplyContext
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"

        Dim reply As New ServerReplyContext
        If RecordInSync = True Then
            'Delete Record
            Using sDelete As New SqliteCommand("Delete from " & TableName & " where [CustomerID] = @CustomerID", LocalDatabase.LocalDatabaseConnection)
                sDelete.CommandType = CommandType.Text
                Try
                    ' The ID is bound as Guid text, the same form the sync methods store.
                    sDelete.Parameters.AddWithValue("@CustomerID", CustomerID.ToString)
                    ' Errors are caught into the reply rather than thrown, and the Using block
                    ' still disposes the command.
                    Await sDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sDelete)
                End Try
            End Using
        Else
            'Update Record
            Using sUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CustomerID] = @CustomerID", LocalDatabase.LocalDatabaseConnection)
                sUpdate.CommandType = CommandType.Text
                Try
                    sUpdate.Parameters.AddWithValue("@CustomerID", CustomerID.ToString)
                    ' The soft delete leaves every other column, including ModifiedDateTime,
                    ' untouched.
                    Await sUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sUpdate)
                End Try
            End Using
        End If
        Return reply

    End Function
    ''' <summary>
    ''' Performs the same hard or soft delete as DeleteCustomerToSyncAsync, but as one statement
    ''' over a list of IDs, so either all matching rows change or the one command fails.
    ''' </summary>
    Public Async Function DeleteCustomerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCustomerIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim localDBExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If localDBExists.Success = True Then
            Dim TableName As String = "tblCustomer"
            If UseMasterDatabase = True Then TableName &= "Master"
            Dim GuidIDList As String = ""
            ' Builds a quoted, comma-separated IN list from Guid text. Example: two IDs give
            ' 'id1','id2', and the WHERE clause becomes [CustomerID] In ('id1','id2'). The list is
            ' written into the SQL text rather than bound.
            For Each syncCustomerIDGuid As Guid In syncCustomerIDGuids
                If GuidIDList <> "" Then GuidIDList &= ","
                GuidIDList &= "'" & syncCustomerIDGuid.ToString & "'"
            Next

            Dim reply As New ServerReplyContext
            ' These commands sit outside Using blocks, so each branch disposes its own command in
            ' Finally.
            If RecordInSync = True Then
                'Delete Records
                Dim sDelete As New SqliteCommand("Delete from " & TableName & " where [CustomerID] In (" & GuidIDList & ")", LocalDatabase.LocalDatabaseConnection)
                sDelete.CommandType = CommandType.Text
                Try
                    Await sDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sDelete)
                Finally
                    ' Runs whether the delete succeeded or failed.
                    sDelete.Dispose()
                End Try
            Else
                'Update Records
                Dim sUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CustomerID] In (" & GuidIDList & ")", LocalDatabase.LocalDatabaseConnection)
                sUpdate.CommandType = CommandType.Text
                Try
                    Await sUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sUpdate)
                Finally
                    sUpdate.Dispose()
                End Try
            End If
            ' Success keeps the reply as constructed; failure carries the command text in
            ' AdditionalInformation.
            Return reply
        Else
            Dim dbreply As New ServerReplyContext
            dbreply.SetError(localDBExists.ErrorContext)
            Return dbreply
        End If
    End Function

    ''' <summary>
    ''' Lists the non-deleted local customers, optionally filtered by Predicate, a raw SQL condition
    ''' placed inside parentheses. Example: Predicate CustomerNo &gt; 100 with no stored sort gives
    ''' Select * from tblCustomer where (CustomerNo &gt; 100) and tblCustomer.RecordDeleted = 0
    ''' order by tblCustomer.CustomerNo.
    ''' </summary>
    Public Async Function CustomerLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            ' GetLookupListSortOrder's text is appended as it stands, so it must be a complete
            ' ORDER BY clause like the default. An empty string falls back to CustomerNo order.
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by " & TableName & ".CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
            ' filter.
            If Predicate = "" Then
                sql = sql & " where " & TableName & ".RecordDeleted = 0 " & sqlsort
            Else
                sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sqlsort
            End If
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Adds one LKCustomerModel per row, in query order. When no rows
                            ' match, ModelList is empty and the reply stays as constructed.
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    ' Read and parse errors, including a bad Guid caught in ReadLookup, come back
                    ' as an error reply with the SQL text attached.
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            ' Validation errors are passed through and no query is run.
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Fetches one customer by ID into reply.Model. CustomerID is the primary key, so at most one
    ''' row matches; when none does, Model is never assigned.
    ''' </summary>
    Public Async Function CustomerLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCustomerModel))
        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' A validation failure is returned early in a reply initialised inline.
        If Status.Success = False Then Return New ServerLKModelReplyContext(Of LKCustomerModel) With {.Success = False, .ErrorContext = Status.ErrorContext}
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim reply As New ServerLKModelReplyContext(Of LKCustomerModel)
        ' ID.ToString produces the same hyphenated text that the sync methods store, so the quoted
        ' literal matches exactly.
        Using cmdSelect As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where CustomerID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmdSelect.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                    Do While sdr.Read
                        ' Assigned per row read, which with a primary-key filter means once at
                        ' most.
                        reply.Model = ReadLookup(sdr)
                    Loop
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                Return reply
            End Try
        End Using
    End Function

    ''' <summary>
    ''' List-shaped counterpart of CustomerLookupItemAsync: the same filter plus the lookup sort
    ''' order, with results in ModelList. Its default sort names CustomerNo without a table prefix,
    ''' unlike CustomerLookupAsync.
    ''' </summary>
    Public Async Function CustomerLookupByCustomerIDAsync(ByVal CustomerID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            ' String.Format fills {0} with the Guid's default format, the same text ToString
            ' writes during sync.
            sql = sql & " where CustomerID = '{0}' and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(String.Format(sql, CustomerID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    ''' <summary>
    ''' Returns every non-deleted row with the given customer number, in ModelList.
    ''' </summary>
    Public Async Function CustomerLookupByCustomerNoAsync(ByVal CustomerNo As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            ' CustomerNo is quoted as text in the filter. The column's declared int type gives it
            ' integer affinity in SQLite, so '42' is compared as the number 42.
            sql = sql & " where (CustomerNo = '{0}') and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(String.Format(sql, CustomerNo), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    Public Async Function CustomerLookupByCustomerPrefixAsync(ByVal CustomerPrefix As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (CustomerPrefix = @CustomerPrefix) and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    ' Nothing becomes an empty string, which matches rows whose prefix is empty
                    ' but never rows whose CustomerPrefix is NULL, because = does not match NULL.
                    cmdSelect.Parameters.AddWithValue("@CustomerPrefix", If(CustomerPrefix, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    ''' <summary>
    ''' Filters on ContactName and ContactID together: the name is bound as a parameter, and the
    ''' Guid is written into the text through {0}.
    ''' </summary>
    Public Async Function CustomerLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (ContactName = @ContactName and ContactID = '{0}') and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(String.Format(sql, ContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    ' The parameter is added after String.Format has run, so @ContactName survives
                    ' in the SQL text untouched by the formatting.
                    cmdSelect.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    Public Async Function CustomerLookupByPostCodeAsync(ByVal PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    cmdSelect.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    ''' <summary>
    ''' The Guid key is written into the SQL text through {0}, as in
    ''' CustomerLookupByCustomerIDAsync.
    ''' </summary>
    Public Async Function CustomerLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (ZendevioContactID = '{0}') and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(String.Format(sql, ZendevioContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    Public Async Function CustomerLookupByTownAsync(ByVal Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    cmdSelect.Parameters.AddWithValue("@Town", If(Town, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    ''' <summary>
    ''' The email match is an exact = comparison on the bound value. SQLite's default text
    ''' comparison is case-sensitive, so a difference in letter case does not match.
    ''' </summary>
    Public Async Function CustomerLookupByEmailAsync(ByVal Email As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (Email = @Email) and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    cmdSelect.Parameters.AddWithValue("@Email", If(Email, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function
    Public Async Function CustomerLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCustomerModel))
        Dim reply As New ServerModelListReplyContext(Of LKCustomerModel)

        Dim Status As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCustomer"
        If UseMasterDatabase = True Then TableName &= "Master"
        If Status.Success = True Then
            Dim sql As String = ""
            Dim sqlsort As String = GetLookupListSortOrder()
            If sqlsort = "" Then sqlsort = "order by CustomerNo"
            sql = LookupSQL(UseMasterDatabase)

            sql = sql & " where (WorkEmail = @WorkEmail) and " & TableName & ".RecordDeleted=0 " & sqlsort
            Using cmdSelect As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    cmdSelect.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))
                    Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = Status.ErrorContext
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Remote-only call that posts the two IDs to the service. It neither validates nor touches the
    ''' local table, and it has no master option.
    ''' </summary>
    Public Async Function EnsureAssociationExistAsync(ByVal ZendevioID As Guid, ByVal CustomerID As Guid) As Task(Of ServerReplyContext)

        ' Both Guids interpolate in hyphenated form and need no escaping.
        Dim KeyValues As String = $"&ZendevioID={ZendevioID}&CustomerID={CustomerID}"

        Return Await PostAsync("Customer/EnsureAssociationExistAsync", KeyValues, True).ConfigureAwait(False)

    End Function
#End Region
End Class
