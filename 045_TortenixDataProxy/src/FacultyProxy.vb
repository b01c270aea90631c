' Keeps a local SQLite table of faculty records and relays faculty reads and updates to inherited
' server helpers under the "Faculty" route. Every local operation first calls ValidateLocalTable.
' It builds or rebuilds tblFaculty (or tblFacultyMaster) when the version stored for it differs
' from the code's version, and it records each checked name in LocalDatabase.ValidatedObjectList
' so the check runs once per name. Sync methods upsert incoming rows, hard-delete or soft-delete
' them, and stamp ModifiedDateTime and LastSyncDateTime according to RecordInSync. Lookup methods
' read the rows not flagged RecordDeleted into LKFacultyModel objects through ReadLookup and
' LookupSQL.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Works on one local table chosen per call by the UseMaster flags, plus the shared LocalDatabase
''' connection and lists inherited from TortenixBaseProxy.
''' </summary>
Public Class FacultyProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves the inherited APIKey at whatever default the base class gives it.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Only stores the key on the inherited property; no other setup happens here.
  ''' </summary>
  Public Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Success reports whether the checks and DDL worked. ReplyObject is True when the table was
  ''' already current and False when it was just dropped or created. Once a name is in
  ''' ValidatedObjectList, later calls return Success with True and touch nothing.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ' ReplyObject starts as True and is set to False only on the rebuild path below.
    Dim _validateReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblFaculty"
    ' With the Master flag the name becomes "tblFacultyMaster"; the same suffix rule is repeated
    ' in every method that builds SQL.
    If UseMasterDatabase Then TableName += "Master"
    '-----------------------------------------------------------------------------
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      '-----------------------------------------------------------------------------
      'Check VERSTION NO
      Dim LatestVersionNo As Integer = 1
      ' The stored version is compared with LatestVersionNo. A returned -1 is treated further down
      ' as having no tblSyncTables row yet, so one is inserted instead of updated.
      Dim _objectVersionNoResponse As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not _objectVersionNoResponse.Success Then
        ' Converts the failed Integer reply into a Boolean reply that keeps its error and carries
        ' False.
        _validateReply = _objectVersionNoResponse.asServerObjectReplyContext(Of Boolean)(False)
        Return _validateReply
      End If
      Dim _localVersionNo As Integer = _objectVersionNoResponse.ReplyObject
      '-----------------------------------------------------------------------------
      'Check if the Table exists
      Dim _tableExistsResponse As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
      ' The reply already has the Boolean type, so it is passed back unchanged.
      If Not _tableExistsResponse.Success Then Return _tableExistsResponse
      Dim _tableExists As Boolean = _tableExistsResponse.ReplyObject
      '-----------------------------------------------------------------------------
      'Compare Version No
      If _localVersionNo <> LatestVersionNo OrElse Not _tableExists Then
        ' Drop only when the table exists; a stale table is thrown away with all its rows, and the
        ' next sync repopulates it.
        If _tableExists Then
          Dim _dropCommandResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
          If Not _dropCommandResponse.Success Then
            _validateReply.Success = False
            _validateReply.ErrorContext = _dropCommandResponse.ErrorContext
            Return _validateReply
          End If
        End If
        '-----------------------------------------------------------------------------
        'Get the create Table SQL
        Dim _createTableSQL As New Text.StringBuilder
        ' Any change to these columns needs LatestVersionNo raised, along with the literal 1
        ' written to tblSyncTables below, so existing local copies get rebuilt. Faculty holds a
        ' Guid as text, which ReadLookup parses back.
        _createTableSQL.AppendLine("CREATE TABLE " & TableName & "(")
        _createTableSQL.AppendLine("  [Faculty] [text]  Not NULL Primary Key, ")
        _createTableSQL.AppendLine("  [FacultyDsc] [nvarchar]  Not NULL, ")
        _createTableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' Soft-delete flag; every lookup filters on RecordDeleted = 0, and the sync insert always
        ' writes 0.
        _createTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ' A NULL ModifiedDateTime marks a row that matches the server; a text time marks a local
        ' change not yet confirmed.
        _createTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _createTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        '-----------------------------------------------------------------------------
        Dim _createCommandResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(_createTableSQL.ToString)
        If Not _createCommandResponse.Success Then
          _validateReply.Success = False
          _validateReply.ErrorContext = _createCommandResponse.ErrorContext
          Return _validateReply
        End If
        _validateReply.ReplyObject = False 'This is before Sync so need to indicate that a filters and synctables need to be reset
        ' Example: on first use the version comes back -1 and the table is missing, so it is
        ' created and a row (name, 1) is inserted. If version 0 is stored for an existing table,
        ' the table is dropped and recreated, and its row is updated to 1.
        If _localVersionNo = -1 Then
          _createCommandResponse = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
          If Not _createCommandResponse.Success Then
            _validateReply.Success = False
            _validateReply.ErrorContext = _createCommandResponse.ErrorContext
            Return _validateReply
          End If
        Else
          _createCommandResponse = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
          If Not _createCommandResponse.Success Then
            _validateReply.Success = False
            _validateReply.ErrorContext = _createCommandResponse.ErrorContext
            Return _validateReply
          End If
        End If
        '-----------------------------------------------------------------------------
      End If
      '-----------------------------------------------------------------------------
      'Add to validatedList
      LocalDatabase.ValidatedObjectList.Add(TableName)
      '-----------------------------------------------------------------------------
    End If
    Return _validateReply
  End Function

  ''' <summary>
  ''' Maps the reader's current row. Faculty must hold a parsable Guid string, because Guid.Parse
  ''' throws otherwise. FacultyDsc and Archive are converted late-bound from the reader's Object
  ''' values.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKFacultyModel
    Dim _Faculty As New LKFacultyModel() With {
                .Faculty = Guid.Parse(sdr("Faculty")),
                .FacultyDsc = sdr("FacultyDsc"),
                .Archive = sdr("Archive")
            }
    Return _Faculty
  End Function

  ''' <summary>
  ''' Returns a bare SELECT with no WHERE so callers can append their own filter and order clauses
  ''' directly after the table name.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblFaculty"
    If UseMasterDatabase Then TableName += "Master"
    Return "Select * from " & TableName & ""
  End Function

  Public Async Function GetFacultyListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of FacultyModel))
    ' Example: IncludeArchive True, Offset 0, Take 50 gives
    ' "IncludeArchive=True&Offset=0&Take=50", since Boolean interpolates as "True".
    Dim Paramaters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of FacultyModel)("Faculty/GetFacultyListAsync", Paramaters, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Sends the Guid in its default hyphenated form as the Faculty query value to the inherited
  ''' GetAsync.
  ''' </summary>
  Public Async Function GetFacultyAsync(Faculty As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of FacultyModel))
    Dim Paramaters As String = $"Faculty={Faculty}"
    Return Await GetAsync(Of FacultyModel)("Faculty", Paramaters, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function UpdateFacultyAsync(FacultyModel As FacultyModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim _updateFacultyReply As ServerReplyContext = Await UpdateAsync("Faculty", FacultyModel, UseMaster).ConfigureAwait(False)
    ' Changes are accepted on the model only after the server reports success, so a failed update
    ' leaves its change state untouched.
    If _updateFacultyReply.Success Then FacultyModel.AcceptAllChanges()
    Return _updateFacultyReply
  End Function

  Public Async Function GetFacultyToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncFacultyModel))
    ' Validation runs first so the local table exists. Its ReplyObject, False when the table was
    ' just rebuilt, is passed on to GetToSyncAsync.
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not _validateReply.Success Then
      Dim _localCDReply As New ServerLKModelListReplyContext(Of syncFacultyModel)
      ' The validation error is copied into a list reply of the type this method returns.
      _localCDReply.SetError(_validateReply.ErrorContext, "")
      Return _localCDReply
    End If
    '------------------------------------------------------------------------------------------------------------------------
    Return Await GetToSyncAsync(Of syncFacultyModel)("Faculty", _validateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
  End Function

  Public Async Function UpdateFacultyToSyncAsync(RecordInSync As Boolean, syncFacultyModel As syncFacultyModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so both entry points share the same upsert path.
    Return Await UpdateFacultyListToSyncAsync(RecordInSync, New List(Of syncFacultyModel) From {syncFacultyModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Upserts each model in list order. An existence check by key decides between UPDATE and INSERT.
  ''' RecordInSync True writes a NULL ModifiedDateTime and the current time as LastSyncDateTime.
  ''' False writes the current time as ModifiedDateTime and keeps the model's LastSyncDateTime. No
  ''' transaction wraps the loop, so rows written before a failure stay written.
  ''' </summary>
  Public Async Function UpdateFacultyListToSyncAsync(RecordInSync As Boolean, syncFacultyModels As List(Of syncFacultyModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    '-----------------------------------------------------------------------------
    Dim _setStorageReply As ServerReplyContext = New ServerReplyContext
    '-----------------------------------------------------------------------------
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not _validateReply.Success Then Return _validateReply.ToServerReplyContext
    Dim _tableName As String = "tblFaculty"
    If UseMasterDatabase Then _tableName += "Master"
    '-----------------------------------------------------------------------------
    Dim _checkCommand As New SqliteCommand("Select [Faculty] from " & _tableName & " where Faculty = @Faculty", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    Dim _updateCommand As New SqliteCommand("Update " & _tableName & " Set [Faculty] = @Faculty,[FacultyDsc] = @FacultyDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" & " Where  [Faculty]= @Faculty", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    ' New rows always start with RecordDeleted 0, while the UPDATE above leaves RecordDeleted as
    ' it was.
    Dim _insertCommand As New SqliteCommand("Insert into " & _tableName & "([Faculty],[FacultyDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " & "(@Faculty,@FacultyDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    '-----------------------------------------------------------------------------
    Try
      For Each SyncFaculty As syncFacultyModel In syncFacultyModels
        ' Stays False when nothing is found, and also when the database is new, which sends the
        ' item to INSERT.
        Dim _checkCommandResponse As Boolean = False
        '----------------------------------------------------------------------------------
        If Not LocalDatabase.IsNewDatabase Then
          _checkCommand.Parameters.Clear()
          _checkCommand.Parameters.AddWithValue("@Faculty", SyncFaculty.Faculty.ToString)
          Try
            ' Any returned row sets the flag, so one match routes the item to UPDATE.
            Using dR As SqliteDataReader = Await _checkCommand.ExecuteReaderAsync()
              While dR.Read()
                _checkCommandResponse = True
              End While
            End Using
          Catch ex As Exception
            ' A failed check stops the whole batch; the outer Finally still disposes all three
            ' commands on this Return.
            _setStorageReply.Success = False
            _setStorageReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _setStorageReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_checkCommand)
            Return _setStorageReply
          End Try
        End If
        '----------------------------------------------------------------------------------
        If _checkCommandResponse Then
          ' Existing row: every synced column is overwritten, with the key also set to its own
          ' value.
          _updateCommand.Parameters.Clear()
          '-----------------------------------------------------------------------------
          Try
            '-----------------------------------------------------------------------------
            _updateCommand.Parameters.AddWithValue("@Faculty", SyncFaculty.Faculty.ToString)
            _updateCommand.Parameters.AddWithValue("@FacultyDsc", SyncFaculty.FacultyDsc)
            _updateCommand.Parameters.AddWithValue("@Archive", SyncFaculty.Archive)
            If RecordInSync Then
              _updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              ' Times are stored as minute-precision text; for example, 14:05:37 is written as a
              ' string ending in "14:05", and the seconds are dropped.
              _updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              _updateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              ' The model's own LastSyncDateTime is kept, so the row records when it last matched
              ' the server while ModifiedDateTime marks it as changed.
              _updateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{SyncFaculty.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await _updateCommand.ExecuteNonQueryAsync() 'Update the local table with values if Update succeeds
          Catch ex As Exception
            _setStorageReply.Success = False
            _setStorageReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _setStorageReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_updateCommand)
            ' Returns at once with the SQL and its parameter values documented for diagnosis.
            Return _setStorageReply
          End Try
          '-----------------------------------------------------------------------------
        Else
          '-----------------------------------------------------------------------------
          Try
            '-----------------------------------------------------------------------------
            _insertCommand.Parameters.Clear()
            _insertCommand.Parameters.AddWithValue("@Faculty", SyncFaculty.Faculty.ToString)
            _insertCommand.Parameters.AddWithValue("@FacultyDsc", SyncFaculty.FacultyDsc)
            _insertCommand.Parameters.AddWithValue("@Archive", SyncFaculty.Archive)
            If RecordInSync Then
              _insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              _insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              '-----------------------------------------------------------------------------
              _insertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              _insertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{SyncFaculty.LastSyncDateTime:yyyy-MM-dd HH:mm}")
              '-----------------------------------------------------------------------------
            End If
            ' Both branches of the insert write the same three value columns as the update, so a
            ' row reads the same whichever path created it.
            Await _insertCommand.ExecuteNonQueryAsync() 'Update the local table with values if Update succeeds
          Catch ex As Exception
            _setStorageReply.Success = False
            _setStorageReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _setStorageReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_insertCommand)
            ' Exit For ends the batch much like a Return does; control falls through the Finally
            ' to the final Return with the error set.
            Exit For
          Finally
          End Try
          '-----------------------------------------------------------------------------
        End If
      Next
    Catch ex As Exception
      _setStorageReply.Success = False
      _setStorageReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      ' Catches anything outside the per-command handlers and records the connection string
      ' instead of a command text.
      _setStorageReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' Runs on every exit from the Try, including the early Returns inside the loop.
      _checkCommand.Dispose()
      _updateCommand.Dispose()
      _insertCommand.Dispose()
    End Try
    '-----------------------------------------------------------------------------
    Return _setStorageReply
  End Function

  ''' <summary>
  ''' RecordInSync True removes the row outright. False only sets RecordDeleted, which hides the row
  ''' from lookups while keeping it locally. A key that matches no row affects nothing and still
  ''' reports success.
  ''' </summary>
  Public Async Function DeleteFacultyToSyncAsync(RecordInSync As Boolean, Faculty As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not _validateReply.Success Then Return _validateReply.ToServerReplyContext
    Dim _tableName As String = "tblFaculty"
    If UseMasterDatabase Then _tableName += "Master"
    '------------------------------------------------------------------------------------------------------------------------
    Dim _deleteSyncLKReply As New ServerReplyContext
    '------------------------------------------------------------------------------------------------------------------------
    If RecordInSync Then
      '------------------------------------------------------------------------------------------------------------------------
      Using _deleteCommand As New SqliteCommand("Delete from " & _tableName & " where [Faculty] = @Faculty", LocalDatabase.LocalDatabaseConnection)
        With _deleteCommand
          .CommandType = CommandType.Text
          '-----------------------------------------------------------------------------
          Try
            '-----------------------------------------------------------------------------
            .Parameters.AddWithValue("@Faculty", Faculty.ToString)
            ' Errors are caught into the reply rather than thrown, so callers must check Success.
            Await _deleteCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            _deleteSyncLKReply.Success = False
            _deleteSyncLKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _deleteSyncLKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_deleteCommand)
          Finally
          End Try
          '-----------------------------------------------------------------------------
        End With
      End Using
    Else
      ' Soft delete: only the flag changes, and the timestamp columns are left as they were.
      Using _updateCommand As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1" & " where [Faculty] = @Faculty", LocalDatabase.LocalDatabaseConnection)
        With _updateCommand
          .CommandType = CommandType.Text
          '-----------------------------------------------------------------------------
          Try
            '-----------------------------------------------------------------------------
            .Parameters.AddWithValue("@Faculty", Faculty.ToString)
            Await _updateCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            _deleteSyncLKReply.Success = False
            _deleteSyncLKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _deleteSyncLKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_updateCommand)
          Finally
          End Try
          '-----------------------------------------------------------------------------
        End With
      End Using
      '------------------------------------------------------------------------------------------------------------------------
    End If
    '------------------------------------------------------------------------------------------------------------------------
    Return _deleteSyncLKReply
  End Function

  ''' <summary>
  ''' Same hard-or-soft choice as DeleteFacultyToSyncAsync, but applied to all listed keys in one
  ''' statement.
  ''' </summary>
  Public Async Function DeleteFacultyListToSyncAsync(RecordInSync As Boolean, syncFacultyGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not _validateReply.Success Then Return _validateReply.ToServerReplyContext
    Dim _tableName As String = "tblFaculty"
    If UseMasterDatabase Then _tableName += "Master"
    ' Builds a comma-separated list of quoted Guid strings; for two keys it reads 'guid1','guid2',
    ' ready for the IN clause below.
    Dim _idList As String = ""
    For Each _item As Guid In syncFacultyGuids
      If _idList <> "" Then _idList += ","
      _idList += "'" & _item.ToString & "'"
    Next

    '------------------------------------------------------------------------------------------------------------------------
    Dim _deleteSyncLKReply As New ServerReplyContext
    '------------------------------------------------------------------------------------------------------------------------
    If RecordInSync Then
      '------------------------------------------------------------------------------------------------------------------------
      Using _deleteCommand As New SqliteCommand("Delete from " & _tableName & " where [Faculty] In (" & _idList & ")", LocalDatabase.LocalDatabaseConnection)
        With _deleteCommand
          .CommandType = CommandType.Text
          '-----------------------------------------------------------------------------
          Try
            ' One statement covers every key, so all listed rows are removed together or the
            ' statement reports one error.
            Await _deleteCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            _deleteSyncLKReply.Success = False
            _deleteSyncLKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _deleteSyncLKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_deleteCommand)
          End Try
          '-----------------------------------------------------------------------------
        End With
      End Using
    Else
      ' Sets the soft-delete flag for every listed key in a single statement.
      Using _updateCommand As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1" & " where [Faculty] In (" & _idList & ")", LocalDatabase.LocalDatabaseConnection)
        With _updateCommand
          .CommandType = CommandType.Text
          '-----------------------------------------------------------------------------
          Try
            Await _updateCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            _deleteSyncLKReply.Success = False
            _deleteSyncLKReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _deleteSyncLKReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_updateCommand)
          End Try
          '-----------------------------------------------------------------------------
        End With
      End Using
      '------------------------------------------------------------------------------------------------------------------------
    End If
    '------------------------------------------------------------------------------------------------------------------------
    Return _deleteSyncLKReply
  End Function

  ''' <summary>
  ''' Builds the lookup from LookupSQL, an optional caller filter, the RecordDeleted = 0 condition
  ''' and a sort clause, then maps each row through ReadLookup.
  ''' </summary>
  Public Async Function FacultyLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKFacultyModel))
    '-----------------------------------------------------------------------------
    Dim _lookupReply As New ServerLKModelListReplyContext(Of LKFacultyModel)
    '-----------------------------------------------------------------------------
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    ' The name is also needed here to qualify the RecordDeleted and FacultyDsc columns in the
    ' appended clauses.
    Dim TableName As String = "tblFaculty"
    If UseMasterDatabase Then TableName += "Master"
    '-----------------------------------------------------------------------------
    If _validateReply.Success Then
      '-----------------------------------------------------------------------------
      'Set the build the Lookup command
      Dim _lookupSQL As String = ""
      ' An empty result falls back to sorting by description, so the inherited value must be a
      ' complete "order by ..." clause.
      Dim _lookupListSortOrder As String = GetLookupListSortOrder()
      If _lookupListSortOrder = "" Then _lookupListSortOrder = "order by " & TableName & ".FacultyDsc"
      _lookupSQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        ' Example with no predicate: "Select * from tblFaculty where tblFaculty.RecordDeleted = 0
        ' order by tblFaculty.FacultyDsc".
        _lookupSQL += " where " & TableName & ".RecordDeleted = 0 " & _lookupListSortOrder
      Else
        ' The caller's text is wrapped in parentheses so an OR inside it cannot get around the
        ' RecordDeleted filter.
        _lookupSQL += " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & _lookupListSortOrder
      End If
      Using _getLKCommand As New SqliteCommand(_lookupSQL, LocalDatabase.LocalDatabaseConnection)
        With _getLKCommand
          .CommandType = CommandType.Text
          '-----------------------------------------------------------------------------
          Try
            Using dataReader As SqliteDataReader = Await .ExecuteReaderAsync()
              '-----------------------------------------------------------------------------
              ' Read each record returned
              Do While dataReader.Read
                '----------------------------------------------------------------------------------
                _lookupReply.ModelList.Add(ReadLookup(dataReader))
              Loop
              ' Returning inside the Using blocks still disposes both the reader and the command.
              Return _lookupReply
            End Using
          Catch ex As Exception
            _lookupReply.Success = False
            _lookupReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            _lookupReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_getLKCommand)
            Return _lookupReply
          End Try
          '-----------------------------------------------------------------------------
        End With
      End Using
    Else
      ' Validation failed, so no query runs and its error is passed back in a lookup reply.
      _lookupReply.Success = False
      _lookupReply.ErrorContext = _validateReply.ErrorContext
      Return _lookupReply
    End If
    '-----------------------------------------------------------------------------
  End Function

  ''' <summary>
  ''' Reads at most one non-deleted row by key. When nothing matches, Success stays True and Model
  ''' keeps the default the reply class gives it.
  ''' </summary>
  Public Async Function FacultyLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKFacultyModel))
    '-----------------------------------------------------------------------------
    Dim _validateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblFaculty"
    If UseMasterDatabase Then TableName += "Master"
    '-----------------------------------------------------------------------------
    If Not _validateReply.Success Then Return New ServerLKModelReplyContext(Of LKFacultyModel) With {.Success = False, .ErrorContext = _validateReply.ErrorContext}
    '-----------------------------------------------------------------------------
    '-----------------------------------------------------------------------------
    Dim _lookupReply As New ServerLKModelReplyContext(Of LKFacultyModel)
    '-----------------------------------------------------------------------------
    'Set the build the Lookup command
    Using _getLKCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Faculty = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      With _getLKCommand
        .CommandType = CommandType.Text
        '-----------------------------------------------------------------------------
        Try
          ' Faculty is the primary key, so the loop sees at most one row; if there were more, the
          ' last one read would be kept.
          Using dataReader As SqliteDataReader = Await .ExecuteReaderAsync()
            '-----------------------------------------------------------------------------
            ' Read each record returned
            Do While dataReader.Read
              '----------------------------------------------------------------------------------
              _lookupReply.Model = ReadLookup(dataReader)
            Loop
          End Using
        Catch ex As Exception
          _lookupReply.Success = False
          _lookupReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          _lookupReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(_getLKCommand)
          ' The reply carries the failing SQL text in AdditionalInformation for diagnosis.
          Return _lookupReply
        End Try
        '-----------------------------------------------------------------------------
      End With
    End Using
    '-----------------------------------------------------------------------------
    Return _lookupReply
  End Function

End Class
