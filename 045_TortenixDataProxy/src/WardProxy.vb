' Provides access to Ward records in two places: remote API calls through the base proxy's
' GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync, and a local SQLite table named tblWard,
' or tblWardMaster when the master flag is set. Every local operation first calls
' ValidateLocalTable, which creates or rebuilds the table when its stored schema version differs
' and then records the name in LocalDatabase.ValidatedObjectList, so later calls skip the check.
' Sync methods write incoming models into the local table or mark them deleted, and the lookup
' methods read rows that are not marked deleted back through ReadLookup into LKWardModel objects.
' Failures are reported through the reply context's Success and ErrorContext.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class WardProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Creates a proxy with no API key set, relying on the base class constructor alone.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Visual Basic still runs the base parameterless constructor implicitly before APIKey is
    ''' assigned here.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region


#Region "Validate Local Tables"
    ''' <summary>
    ''' Returns Success with ReplyObject True when the table already matched the expected version,
    ''' or ReplyObject False when it had to be created or rebuilt during this call. Any failed step
    ''' returns at once with Success False and that step's error, and the name is then not cached,
    ''' so the next call retries.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        'Set return object
        Dim toReturn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        'Get table version no
        Dim tableName As String = "tblWard"
        ' Suffixing gives two independent tables, for example "tblWard" becomes "tblWardMaster",
        ' each with its own version row and validation cache entry.
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        ' The cache check means the version lookup and schema work run at most once per table name
        ' while the name stays in this list.
        If LocalDatabase.ValidatedObjectList.Contains(tableName) = False Then
            ' Any stored version other than this one causes a drop and rebuild, so a change to the
            ' CREATE statement below needs a new number here to reach existing databases.
            Dim CurrentVersionNo As Integer = 3
            'Get table Version
            Dim vnReturn As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName)
            If vnReturn.Success = False Then
                toReturn = vnReturn.asServerObjectReplyContext(False)
                Return toReturn
            End If
            Dim existReturn As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName)
            If existReturn.Success = False Then
                Return existReturn
            End If
            ' Rebuild when the version differs or the table is missing; for example a stored
            ' version of 2 with an existing table leads to a drop, a create and an update of the
            ' version row to 3.
            If vnReturn.ReplyObject <> CurrentVersionNo OrElse existReturn.ReplyObject = False Then
                'Drop table
                If existReturn.ReplyObject Then
                    Dim dropReturn = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "")
                    If Not dropReturn.Success Then
                        toReturn.Success = False
                        toReturn.ErrorContext = dropReturn.ErrorContext
                        Return toReturn
                    End If
                End If
                'Build table
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & tableName & "(")
                ' Ward holds the Guid in its ToString text form, which is how every write and
                ' lookup in this class binds or compares it.
                sb.AppendLine("  [Ward] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [WardDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [LocalAuthority] [text]  NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted marks soft deletes; every lookup filters on RecordDeleted = 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createReturn = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createReturn.Success Then
                    toReturn.Success = False
                    toReturn.ErrorContext = createReturn.ErrorContext
                    Return toReturn
                End If
                'Create indexes
                sb = New System.Text.StringBuilder
                ' Indexes LocalAuthority, the column WardLookupByLocalAuthorityAsync filters on;
                ' the index name is derived from the table so both table variants get distinct
                ' index names.
                sb.AppendLine("CREATE INDEX " & tableName & "_LocalAuthority On " & tableName & " (LocalAuthority)")
                createReturn = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createReturn.Success Then
                    toReturn.Success = False
                    toReturn.ErrorContext = createReturn.ErrorContext
                    Return toReturn
                End If
                'Insert or Update the tblSyncTables
                If vnReturn.ReplyObject = -1 Then
                    createReturn = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "'," & CurrentVersionNo.ToString & ")")
                    If Not createReturn.Success Then
                        toReturn.Success = False
                        toReturn.ErrorContext = createReturn.ErrorContext
                        Return toReturn
                    End If
                Else
                    createReturn = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNo.ToString & " where TableName = '" & tableName & "'")
                    If Not createReturn.Success Then
                        toReturn.Success = False
                        toReturn.ErrorContext = createReturn.ErrorContext
                        Return toReturn
                    End If
                End If
                'Set return value that table was reconstructed
                toReturn.ReplyObject = False
            End If
            ' Reached after either a successful rebuild or a matching version, so the table is
            ' only cached once it is known to be in the current shape.
            LocalDatabase.ValidatedObjectList.Add(tableName & "")
        End If
        Return toReturn
    End Function
#End Region

#Region "Read SqlDataReaders"
    ''' <summary>
    ''' Maps the current reader row to an LKWardModel; the text Ward column is parsed back into a
    ''' Guid, so a value that is not Guid text makes Guid.Parse throw inside the caller's Try block.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKWardModel
        Dim toReturn As New LKWardModel
        toReturn.Ward = Guid.Parse(CStr(sdr("Ward")))
        toReturn.WardDsc = CStr(sdr("WardDsc"))
        ' LocalAuthority is nullable in the schema, so it goes through the helper rather than a
        ' direct Guid.Parse.
        toReturn.LocalAuthority = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LocalAuthority"), "Guid")
        toReturn.Archive = CBool(sdr("Archive"))
        Return toReturn
    End Function
#End Region

#Region "Construct Lookup SQL"
    ''' <summary>
    ''' Returns only the select and table part, for example "Select * from tblWardMaster"; callers
    ''' append their own where and order by clauses, so this text ends without a trailing space.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function
#End Region

#Region "Ward"

    ''' <summary>
    ''' Boolean and Integer values format with their default text, for example
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50", and paging is passed through to the API
    ''' unchanged.
    ''' </summary>
    Public Async Function GetWardListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of WardModel))
        'Build Query String
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        'Send the request to the API
        Return Await Me.GetListAsync(Of WardModel)("Ward/GetWardListAsync", QueryString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is written in its default hyphenated form as the single query value.
    ''' </summary>
    Public Async Function GetWardAsync(Ward As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of WardModel))
        'Build Query String
        Dim QueryString As String = String.Format("Ward={0}", Ward)

        'Send the request to the API
        Return Await Me.GetAsync(Of WardModel)("Ward", QueryString, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetWardByLocalAuthorityAsync(LocalAuthority As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of WardModel))
        'Build Query String
        Dim QueryString As String = String.Format("LocalAuthority={0}", LocalAuthority)

        'Send the request to the API
        Return Await Me.GetListAsync(Of WardModel)("Ward/GetWardByLocalAuthorityAsync", QueryString, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful server update, so a failed call leaves the
    ''' model's pending changes as they were for a later retry.
    ''' </summary>
    Public Async Function UpdateWardAsync(WardModel As WardModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'Send the request to the API
        Dim toReturn As ServerReplyContext = Await Me.UpdateAsync(Of WardModel)("Ward", WardModel, UseMaster).ConfigureAwait(False)

        'If update was succesful then accept changes
        If toReturn.Success Then
            WardModel.AcceptAllChanges()
        End If

        'Return result
        Return toReturn

    End Function

    ''' <summary>
    ''' The local table must be valid before the base sync call, and whether it was just rebuilt
    ''' (ReplyObject False) is passed to GetToSyncAsync.
    ''' </summary>
    Public Async Function GetWardToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncWardModel))
        'Validate the local table
        Dim vReturn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        'Check that the object validated OK
        If vReturn.Success = False Then
            'Create the return object
            Dim rReturnError As New ServerLKModelListReplyContext(Of syncWardModel)
            ' The validation error is copied into a list reply of the sync model type so the
            ' caller sees the same error context.
            rReturnError.SetError(vReturn.ErrorContext, "")
            'Return the object
            Return rReturnError
        End If
        'Call the base class method
        Return Await GetToSyncAsync(Of syncWardModel)("Ward", vReturn.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch syncs share the same upsert
    ''' logic.
    ''' </summary>
    Public Async Function UpdateWardToSyncAsync(RecordInSync As Boolean, syncWardModel As syncWardModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateWardListToSyncAsync(RecordInSync, New List(Of syncWardModel) From {syncWardModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table in list order using three prepared commands created
    ''' once and reused per model, with parameters cleared each time. The first failing model stops
    ''' processing; models before it stay written, since no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateWardListToSyncAsync(RecordInSync As Boolean, syncWardModels As List(Of syncWardModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Validate the local table
        Dim vReturn = ValidateLocalTable(UseMasterDatabase)
        'Check that the object validated OK
        If vReturn.Success = False Then
            'Return the error
            Return vReturn.ToServerReplyContext
        End If
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        'Check if the Row exists
        Dim recordExistCmd As New SqliteCommand("Select [Ward] from " & tableName & " where Ward = @Ward", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        'Update the Row if it exists
        Dim updateCmd As New SqliteCommand("Update " & tableName & " Set [Ward] = @Ward,[WardDsc] = @WardDsc,[LocalAuthority] = @LocalAuthority,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Ward]= @Ward", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        'Insert the Row if it does not exist
        Dim insertCmd As New SqliteCommand("Insert into " & tableName & "([Ward],[WardDsc],[LocalAuthority],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Ward,@WardDsc,@LocalAuthority,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        'Declare return object
        Dim toReturn As New ServerReplyContext
        ' The outer Try catches anything not handled by the per-command catches, and the Finally
        ' disposes all three commands on every exit path, including the early Returns.
        Try
            For Each syncWardModel As syncWardModel In syncWardModels
                Dim recordExists As Boolean = False
                ' For a new database the existence query is skipped, so recordExists stays False
                ' and every model takes the insert path.
                If LocalDatabase.IsNewDatabase = False Then
                    'Check if row exists
                    recordExistCmd.Parameters.Clear()
                    recordExistCmd.Parameters.AddWithValue("@Ward", syncWardModel.Ward.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await recordExistCmd.ExecuteReaderAsync
                            ' Any row returned means the Ward already exists; since Ward is the
                            ' primary key, at most one row can come back.
                            While sdr.Read
                                recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(recordExistCmd)
                        Return toReturn
                    End Try
                End If
                ' The update leaves RecordDeleted untouched, so a row already marked deleted stays
                ' deleted, while the insert always sets RecordDeleted to 0.
                If recordExists Then
                    'Update record
                    updateCmd.Parameters.Clear()
                    updateCmd.Parameters.AddWithValue("@Ward", syncWardModel.Ward.ToString)
                    updateCmd.Parameters.AddWithValue("@WardDsc", syncWardModel.WardDsc)
                    updateCmd.Parameters.AddWithValue("@LocalAuthority", ProxyHelper.SetSQLiteNullable(syncWardModel.LocalAuthority, "Guid"))
                    updateCmd.Parameters.AddWithValue("@Archive", syncWardModel.Archive)
                    ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with
                    ' the current time; False stamps ModifiedDateTime with the current time and
                    ' keeps the model's own LastSyncDateTime. Both are stored as text to the
                    ' minute in 24-hour form, with seconds dropped.
                    If RecordInSync Then
                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncWardModel.LastSyncDateTime))
                    End If
                    Try
                        Await updateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        Return toReturn
                    End Try
                Else
                    'Insert new record
                    insertCmd.Parameters.Clear()
                    insertCmd.Parameters.AddWithValue("@Ward", syncWardModel.Ward.ToString)
                    insertCmd.Parameters.AddWithValue("@WardDsc", syncWardModel.WardDsc)
                    insertCmd.Parameters.AddWithValue("@LocalAuthority", ProxyHelper.SetSQLiteNullable(syncWardModel.LocalAuthority, "Guid"))
                    insertCmd.Parameters.AddWithValue("@Archive", syncWardModel.Archive)
                    ' Same timestamp rules as the update branch, so a row's timestamps do not
                    ' depend on whether it was inserted or updated.
                    If RecordInSync Then
                        insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncWardModel.LastSyncDateTime))
                    End If
                    Try
                        Await insertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                        ' Unlike the lookup and update failures, an insert failure leaves the loop
                        ' with Exit For, and the error reply is returned after the Finally has
                        ' disposed the commands.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            toReturn.Success = False
            toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            ' For errors outside the individual commands, the connection string is recorded
            ' instead of a command description.
            toReturn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            recordExistCmd.Dispose()
            updateCmd.Dispose()
            insertCmd.Dispose()
        End Try
        'Return outcome
        Return toReturn
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row physically; False only sets RecordDeleted = 1, which keeps
    ''' the row but hides it from every lookup. A Ward with no matching row changes nothing and
    ''' still returns the default reply.
    ''' </summary>
    Public Async Function DeleteWardToSyncAsync(RecordInSync As Boolean, Ward As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Validate the local table
        Dim vReturn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        'Check that the object validated OK
        If vReturn.Success = False Then
            'Return the error
            Return vReturn.ToServerReplyContext
        End If
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Dim toReturn As New ServerReplyContext
        If RecordInSync Then
            ' The Guid is bound as a parameter in the same text form used when the row was
            ' written, so the comparison matches the stored key.
            Using Command As New SqliteCommand("Delete from " & tableName & " where [Ward] = @Ward", LocalDatabase.LocalDatabaseConnection)
                'Execute Delete Command Async
                With Command
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@Ward", Ward.ToString)
                        Await .ExecuteNonQueryAsync
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    End Try
                End With
            End Using
        Else
            Using Command As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Ward] = @Ward", LocalDatabase.LocalDatabaseConnection)
                'Execute update Command Async
                With Command
                    .CommandType = CommandType.Text
                    Try
                        .Parameters.AddWithValue("@Ward", Ward.ToString)
                        Await .ExecuteNonQueryAsync
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    End Try
                End With
            End Using
        End If
        Return toReturn
    End Function

    ''' <summary>
    ''' Applies the same physical or soft delete as DeleteWardToSyncAsync to many Wards in one
    ''' statement, using an IN list built from the Guids instead of parameters.
    ''' </summary>
    Public Async Function DeleteWardListToSyncAsync(RecordInSync As Boolean, syncWardGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Validate the local table
        Dim vReturn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        'Check that the object validated OK
        If vReturn.Success = False Then
            'Return the error
            Return vReturn.ToServerReplyContext
        End If
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        'Build the list of Guids
        Dim GuidList As String = ""
        ' Each Guid is quoted and comma-separated, for example two Guids give
        ' "'<guid1>','<guid2>'"; an empty list leaves the string empty and the statement ends in
        ' "In ()", which SQLite accepts and which matches no rows.
        For Each syncWardGuid As Guid In syncWardGuids
            If GuidList <> "" Then GuidList &= ","
            GuidList &= "'" & syncWardGuid.ToString & "'"
        Next

        'Create the return object
        Dim toReturn As New ServerReplyContext
        If RecordInSync Then
            Using Command As New SqliteCommand("Delete from " & tableName & " where [Ward] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                'Execute Delete Command Async
                With Command
                    .CommandType = CommandType.Text
                    Try
                        Await .ExecuteNonQueryAsync
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    End Try
                End With
            End Using
        Else
            Using Command As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Ward] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                'Execute update Command Async
                With Command
                    .CommandType = CommandType.Text
                    Try
                        Await .ExecuteNonQueryAsync
                    Catch ex As Exception
                        toReturn.Success = False
                        toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    End Try
                End With
            End Using
        End If
        Return toReturn
    End Function

#End Region

#Region "LKWard"

    ''' <summary>
    ''' Reads every non-deleted row, optionally narrowed by a caller-supplied SQL predicate, sorted
    ''' by the base class sort order or by WardDsc. If validation fails, the validation error is
    ''' returned with an empty list.
    ''' </summary>
    Public Async Function WardLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKWardModel))
        'Declare Return object
        Dim toReturn As New ServerLKModelListReplyContext(Of LKWardModel)
        'Validate the local table
        Dim vReturn = ValidateLocalTable(UseMasterDatabase)
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        'If the table validated OK, read the lookup list
        If vReturn.Success Then
            Dim whereClause As String = "", sortOrder As String
            ' An empty sort order from GetLookupListSortOrder falls back to the description column
            ' qualified by the table name.
            sortOrder = GetLookupListSortOrder()
            If sortOrder = "" Then sortOrder = "order by " & tableName & ".WardDsc"
            whereClause = LookupSQL(UseMasterDatabase)
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter; for example "Archive = 0" gives "Select * from tblWard where
            ' (Archive = 0) and tblWard.RecordDeleted = 0 order by tblWard.WardDsc".
            If Predicate = "" Then
                whereClause &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder
            Else
                whereClause &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
            End If
            Using Command As New SqliteCommand(whereClause, LocalDatabase.LocalDatabaseConnection)
                Try
                    With Command
                        .CommandType = CommandType.Text
                        Using sdr As SqliteDataReader = Await .ExecuteReaderAsync()
                            While sdr.Read
                                ' Each row is mapped by ReadLookup; a mapping exception is caught
                                ' below, and the rows already added stay in ModelList.
                                toReturn.ModelList.Add(ReadLookup(sdr))
                            End While
                        End Using
                    End With
                Catch ex As Exception
                    toReturn.Success = False
                    toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            toReturn.Success = False
            toReturn.ErrorContext = vReturn.ErrorContext
        End If
        Return toReturn
    End Function

    ''' <summary>
    ''' Fetches one non-deleted row by its Guid; when no row matches, Model is never assigned and
    ''' Success stays at its default, so callers must check Model as well.
    ''' </summary>
    Public Async Function WardLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKWardModel))
        'Validate the local table
        Dim vReturn = ValidateLocalTable(UseMasterDatabase)
        If vReturn.Success = False Then
            Return New ServerLKModelReplyContext(Of LKWardModel) With {.Success = False, .ErrorContext = vReturn.ErrorContext}
        End If
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        'Declare Return object
        Dim toReturn As New ServerLKModelReplyContext(Of LKWardModel)
        ' The Guid is placed in the SQL text in its default hyphenated form, the same form used
        ' when rows are written.
        Using Command As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Ward = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                With Command
                    .CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await .ExecuteReaderAsync
                        ' Because Ward is the primary key the loop assigns Model at most once.
                        While sdr.Read
                            toReturn.Model = ReadLookup(sdr)
                        End While
                    End Using
                End With
            Catch ex As Exception
                toReturn.Success = False
                toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                Return toReturn
            End Try
        End Using
        Return toReturn
    End Function

    ''' <summary>
    ''' Returns non-deleted rows for one LocalAuthority, using the column indexed at table creation,
    ''' sorted by the base class order or by WardDsc.
    ''' </summary>
    Public Async Function WardLookupByLocalAuthorityAsync(LocalAuthority As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKWardModel))
        'Declare Return object
        Dim toReturn As New ServerModelListReplyContext(Of LKWardModel)
        'Validate the local table
        Dim vReturn = ValidateLocalTable(UseMasterDatabase)
        If vReturn.Success = False Then
            toReturn.Success = False
            toReturn.ErrorContext = vReturn.ErrorContext
            Return toReturn
        End If
        'Get the TableName
        Dim tableName As String = "tblWard"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Dim whereClause As String = "", sortOrder As String
        sortOrder = GetLookupListSortOrder()
        ' The fallback sort here uses the unqualified column name, unlike WardLookupAsync.
        If sortOrder = "" Then sortOrder = "order by WardDsc"
        whereClause = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format on the next line with the LocalAuthority
        ' Guid in its default text form, matching how ProxyHelper.SetSQLiteNullable is given the
        ' value during sync writes.
        whereClause &= " where LocalAuthority = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder
        'Declare Command
        Using Command As New SqliteCommand(String.Format(whereClause, LocalAuthority), LocalDatabase.LocalDatabaseConnection)
            Try
                With Command
                    .CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sdr.Read
                            toReturn.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                ' On error, rows read before the failure stay in ModelList alongside Success
                ' False.
                toReturn.Success = False
                toReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                toReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using
        Return toReturn
    End Function

#End Region

End Class
