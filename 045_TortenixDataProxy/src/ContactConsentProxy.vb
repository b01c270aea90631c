' Keeps a local SQLite table of contact consent records in step with a remote service, and calls
' that service for reads and updates. The server methods build form-style post strings and pass
' them to the Get/Update helpers. The local methods first call ValidateLocalTable, which creates
' or rebuilds the table when it is missing or its recorded version is not 1. It then caches the
' table name in LocalDatabase.ValidatedObjectList so later calls skip the check. Sync writes
' insert or update rows by the ContactConsent key, deletes either remove rows or set
' RecordDeleted, and lookups read rows that are not flagged deleted. Each local method can target
' either the plain table or its "Master" twin.
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class ContactConsentProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' The parameterless constructor leaves APIKey unset, so a caller using it must set the key
  ''' before server calls need it.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Runs the base constructor first, then stores the key in the inherited APIKey property.
  ''' </summary>
  Public Sub New(APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub

#Region "Local Data Methods"
  ''' <summary>
  ''' Returns Success False with the error if any step fails. On success, ReplyObject is True when
  ''' the table was already valid and False when it had to be built in this call.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim response = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' Every local method repeats this naming rule, so the Master flag always picks
    ' tblContactConsentMaster and never mixes the two tables.
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    ' A cached name skips all checks for the life of that list, so the table is only re-examined
    ' in a fresh session.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      Dim LocalVersionNumber = 1
      ' The version comes from tblSyncTables. A value of -1 is handled below by inserting a new
      ' row there rather than updating one.
      Dim TableVersionNumber = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not TableVersionNumber.Success Then
        ' Converts the failed version reply into a Boolean reply so the caller gets its error
        ' context.
        response = TableVersionNumber.asServerObjectReplyContext(False)
        Return response
      End If
      Dim TableExists = LocalDatabase.TableExists(TableName)
      If Not TableExists.Success Then
        ' On failure the TableExists reply itself is returned, carrying its own error and
        ' ReplyObject.
        Return TableExists
      End If
      ' Rebuilds when the stored version is not 1 or the table is absent. For example, version 0
      ' with the table present leads to drop, recreate and a version update, and any local rows
      ' are lost.
      If TableVersionNumber.ReplyObject <> LocalVersionNumber OrElse Not TableExists.ReplyObject Then
        If TableExists.ReplyObject Then
          Dim drop = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
          If Not drop.Success Then
            response.Success = False : response.ErrorContext = drop.ErrorContext
            Return response
          End If
        End If
        Dim sbSQL = New System.Text.StringBuilder
        sbSQL.AppendLine("CREATE TABLE " & TableName & "(")
        ' The key and both foreign IDs are stored as Guid text, produced by ToString on write and
        ' read back with Guid.Parse.
        sbSQL.AppendLine("  [ContactConsent] [text]  Not NULL Primary Key, ")
        sbSQL.AppendLine("  [ContactID] [text]  Not NULL, ")
        sbSQL.AppendLine("  [ConsentQuestion] [text]  Not NULL, ")
        sbSQL.AppendLine("  [ConsentDate] [datetime]  NULL, ")
        sbSQL.AppendLine("  [ConsentGiven] [bit]  Not NULL, ")
        ' RecordDeleted is the soft-delete flag. Inserts always write 0, and every lookup filters
        ' on 0.
        sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim create = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
        If Not create.Success Then
          response.Success = False : response.ErrorContext = create.ErrorContext
          Return response
        End If
        sbSQL = New System.Text.StringBuilder
        ' These two indexes back the ConsentQuestion and ContactID lookups further down.
        sbSQL.AppendLine("CREATE INDEX " & TableName & "_ConsentQuestion On " & TableName & " (ConsentQuestion)")
        create = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
        If Not create.Success Then
          response.Success = False : response.ErrorContext = create.ErrorContext
          Return response
        End If
        sbSQL = New System.Text.StringBuilder
        sbSQL.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
        create = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
        If Not create.Success Then
          response.Success = False : response.ErrorContext = create.ErrorContext
          Return response
        End If
        ' Records version 1 so the next check in a new session passes without another rebuild.
        If TableVersionNumber.ReplyObject = -1 Then
          Dim Updatesync = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
          If Not Updatesync.Success Then
            response.Success = False : response.ErrorContext = Updatesync.ErrorContext
            Return response
          End If
        Else
          Dim Updatesync = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
          If Not Updatesync.Success Then
            response.Success = False : response.ErrorContext = Updatesync.ErrorContext
            Return response
          End If
        End If
        ' False tells callers such as GetContactConsentToSyncAsync that the table was just created
        ' or rebuilt.
        response.ReplyObject = False
      End If
      ' Only reached when every step succeeded, so a failed build is retried on the next call.
      LocalDatabase.ValidatedObjectList.Add(TableName & "")
    End If
    Return response
  End Function

  ''' <summary>
  ''' Maps one reader row to a lookup model. Guid.Parse throws on text that is not a Guid, and
  ''' callers catch that in their own Try blocks.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactConsentModel
    Dim LookupItem = New LKContactConsentModel
    LookupItem.ContactConsent = Guid.Parse(CStr(sdr("ContactConsent")))
    LookupItem.ContactID = Guid.Parse(CStr(sdr("ContactID")))
    LookupItem.ConsentQuestion = Guid.Parse(CStr(sdr("ConsentQuestion")))
    ' ConsentDate is the only nullable column read here, so it goes through the nullable helper.
    LookupItem.ConsentDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ConsentDate"), "DateTime")
    ' ConsentGiven is written as the model's Boolean and converted back with CBool.
    LookupItem.ConsentGiven = CBool(sdr("ConsentGiven"))
    Return LookupItem
  End Function

  ''' <summary>
  ''' Returns an unfiltered select. Callers append their own where and order by clauses.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Return "Select * from " & TableName & ""
  End Function

#End Region

#Region "Server Methods"

  Public Async Function GetContactConsentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
    ' Values go into the query string as plain interpolation, so the Boolean appears as True or
    ' False.
    Dim PostData = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of ContactConsentModel)("ContactConsent/GetContactConsentListAsync", PostData, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetContactConsentAsync(ContactConsent As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactConsentModel))
    Dim PostData = $"ContactConsent={ContactConsent}"
    ' Unlike the list calls, this passes only the controller name to GetAsync.
    Return Await GetAsync(Of ContactConsentModel)("ContactConsent", PostData, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetContactConsentByConsentQuestionAsync(ConsentQuestion As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
    Dim PostData = $"ConsentQuestion={ConsentQuestion}"
    Return Await GetListAsync(Of ContactConsentModel)("ContactConsent/GetContactConsentByConsentQuestionAsync", PostData, UseMaster).ConfigureAwait(False)
  End Function


  Public Async Function GetContactConsentByContactIDAsync(ContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactConsentModel))
    Dim PostData = $"ContactID={ContactID}"
    Return Await GetListAsync(Of ContactConsentModel)("ContactConsent/GetContactConsentByContactIDAsync", PostData, UseMaster).ConfigureAwait(False)
  End Function


  Public Async Function UpdateContactConsentAsync(ContactConsentModel As ContactConsentModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    ' AcceptAllChanges runs only after success, so a failed call keeps the change flags and the
    ' same model can be sent again.
    Dim reply = Await UpdateAsync("ContactConsent", ContactConsentModel, UseMaster).ConfigureAwait(False)
    If reply.Success Then
      ContactConsentModel.AcceptAllChanges()
    End If
    Return reply
  End Function

  Public Async Function UpdateContactConsentListAsync(ContactConsentModels As List(Of ContactConsentModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    ' An empty input returns a new reply without calling the server. A non-empty input with no
    ' changed models still calls UpdateListAsync with an empty list.
    If ContactConsentModels.Count > 0 Then
      ' Sends only added, modified or deleted models, and only those get AcceptAllChanges below.
      Dim updatelist = ContactConsentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim reply = Await UpdateListAsync("ContactConsent", updatelist, UseMaster).ConfigureAwait(False)
      If reply.Success Then
        For Each m In updatelist
          m.AcceptAllChanges()
        Next
      End If
      Return reply
    Else
      Return New ServerReplyContext
    End If
  End Function


  Public Async Function GetContactConsentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactConsentModel))
    ' Validation ensures the local table exists before sync starts. Its ReplyObject (False when
    ' just built) is passed through to GetToSyncAsync.
    Dim ValidateTable = ValidateLocalTable(UseMasterDatabase)
    If ValidateTable.Success Then
      Return Await GetToSyncAsync(Of syncContactConsentModel)("ContactConsent", ValidateTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim reply = New ServerLKModelListReplyContext(Of syncContactConsentModel)()
      ' SetError copies the validation error into the list reply type this method returns.
      reply.SetError(ValidateTable.ErrorContext, "")
      Return reply
    End If
  End Function

  Public Async Function UpdateContactConsentToSyncAsync(RecordInSync As Boolean, syncContactConsentModel As syncContactConsentModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-element list so single and bulk writes share one code path.
    Return Await UpdateContactConsentListToSyncAsync(RecordInSync, New List(Of syncContactConsentModel) From {syncContactConsentModel}, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Inserts or updates each model by its ContactConsent key, stopping at the first failure. The
  ''' three commands are built once and reused for every row, and their parameters are cleared
  ''' before each row.
  ''' </summary>
  Public Async Function UpdateContactConsentListToSyncAsync(RecordInSync As Boolean, syncContactConsentModels As List(Of syncContactConsentModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      Return TableValidated.ToServerReplyContext
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    ' Selecting only the key column is enough: the reader is used only to see whether any row
    ' comes back.
    Dim ExistsSQLCommand = New SqliteCommand("Select [ContactConsent] from " & TableName & " where ContactConsent = @ContactConsent", LocalDatabase.LocalDatabaseConnection)
    ExistsSQLCommand.CommandType = CommandType.Text
    Dim UpdateSQLCommand = New SqliteCommand("Update " & TableName & " Set " &
      "[ContactConsent] = @ContactConsent," &
      "[ContactID] = @ContactID," &
      "[ConsentQuestion] = @ConsentQuestion," &
      "[ConsentDate] = @ConsentDate," &
      "[ConsentGiven] = @ConsentGiven," &
      "[ModifiedDateTime] = @ModifiedDateTime, " &
      "[LastSyncDateTime] = @LastSyncDateTime " &
      "Where  [ContactConsent]= @ContactConsent", LocalDatabase.LocalDatabaseConnection)
    UpdateSQLCommand.CommandType = CommandType.Text

    Dim InsertSQLCommand = New SqliteCommand("Insert into " & TableName & "(" &
      "[ContactConsent]," &
      "[ContactID]," &
      "[ConsentQuestion]," &
      "[ConsentDate]," &
      "[ConsentGiven]," &
      "[ModifiedDateTime]," &
      "[LastSyncDateTime]," &
      "[RecordDeleted]) values (" &
      "@ContactConsent," &
      "@ContactID," &
      "@ConsentQuestion," &
      "@ConsentDate," &
      "@ConsentGiven," &
      "@ModifiedDateTime," &
      "@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    InsertSQLCommand.CommandType = CommandType.Text

    Dim response = New ServerReplyContext
    Try
      For Each syncm In syncContactConsentModels
        Dim exists = False
        ' On a database flagged as new, the existence query is skipped and every model is
        ' inserted.
        If LocalDatabase.IsNewDatabase Then
          exists = False
        Else
          ExistsSQLCommand.Parameters.Clear()
          ExistsSQLCommand.Parameters.AddWithValue("@ContactConsent", syncm.ContactConsent.ToString)

          Try
            Using sdr = Await ExistsSQLCommand.ExecuteReaderAsync
              ' Any row returned marks the key as present. Because it is the primary key, there is
              ' at most one row.
              While sdr.Read
                exists = True
              End While
            End Using
          Catch ex As Exception
            response.Success = False
            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ExistsSQLCommand)
            ' Returning here still runs the outer Finally, so all three commands are disposed.
            Return response
          End Try
        End If

        If exists Then
          UpdateSQLCommand.Parameters.Clear()

          Try
            UpdateSQLCommand.Parameters.AddWithValue("@ContactConsent", syncm.ContactConsent.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@ContactID", syncm.ContactID.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@ConsentQuestion", syncm.ConsentQuestion.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@ConsentDate", ProxyHelper.SetSQLiteNullable(syncm.ConsentDate, "DateTime"))
            UpdateSQLCommand.Parameters.AddWithValue("@ConsentGiven", syncm.ConsentGiven)
            ' When RecordInSync is True, ModifiedDateTime is cleared and LastSyncDateTime is set
            ' to now. Otherwise ModifiedDateTime is set to now and the model's own
            ' LastSyncDateTime is kept. Both are stored as yyyy-MM-dd HH:mm text, so seconds are
            ' dropped.
            If RecordInSync Then
              UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
              UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncm.LastSyncDateTime))
            End If
            ' The update does not set RecordDeleted, so a row keeps whatever flag it already had.
            Await UpdateSQLCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            response.Success = False
            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
            Return response
          End Try
        Else
          Try
            InsertSQLCommand.Parameters.Clear()
            InsertSQLCommand.Parameters.AddWithValue("@ContactConsent", syncm.ContactConsent.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@ContactID", syncm.ContactID.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@ConsentQuestion", syncm.ConsentQuestion.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@ConsentDate", ProxyHelper.SetSQLiteNullable(syncm.ConsentDate, "DateTime"))
            InsertSQLCommand.Parameters.AddWithValue("@ConsentGiven", syncm.ConsentGiven)
            If RecordInSync Then
              InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
              InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncm.LastSyncDateTime))
            End If
            ' New rows always start with RecordDeleted 0, the literal in the insert text.
            Await InsertSQLCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            response.Success = False
            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLCommand)
            ' Exit For ends the loop, and the error reply is returned after the Finally block.
            ' Rows written earlier in the loop stay, as no transaction is opened here.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      response.Success = False
      response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      ' Catches exceptions raised outside the per-row handlers and records the connection string
      ' as extra information.
      response.ErrorContext.AdditionalInformation = "Connection String : " + LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      ' Runs on every path, including the early Return after a failed existence check.
      ExistsSQLCommand.Dispose()
      UpdateSQLCommand.Dispose()
      InsertSQLCommand.Dispose()
    End Try
    Return response
  End Function

  ''' <summary>
  ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, so lookups
  ''' hide the row while it stays in the table.
  ''' </summary>
  Public Async Function DeleteContactConsentToSyncAsync(RecordInSync As Boolean, ContactConsent As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      Return TableValidated.ToServerReplyContext
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    ' A new reply counts as success unless a catch below sets the error. A key matching no row
    ' still succeeds.
    Dim response As New ServerReplyContext
    If RecordInSync Then
      Dim DeleteCommand = New SqliteCommand("Delete from " & TableName & " where [ContactConsent] = @ContactConsent", LocalDatabase.LocalDatabaseConnection)
      Using DeleteCommand
        DeleteCommand.CommandType = CommandType.Text
        Try
          DeleteCommand.Parameters.AddWithValue("@ContactConsent", ContactConsent.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          ' The error is recorded but not returned here; control leaves the Using block, disposing
          ' the command, and the reply is returned at the end.
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      Dim DeleteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ContactConsent] = @ContactConsent", LocalDatabase.LocalDatabaseConnection)
      Using DeleteCommand
        DeleteCommand.CommandType = CommandType.Text
        Try
          DeleteCommand.Parameters.AddWithValue("@ContactConsent", ContactConsent.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    End If
    Return response
  End Function

  ''' <summary>
  ''' Does the same work as the single-key delete for many keys at once, using one statement with an
  ''' In list.
  ''' </summary>
  Public Async Function DeleteContactConsentListToSyncAsync(RecordInSync As Boolean, syncContactConsentGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      Return TableValidated.ToServerReplyContext
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Dim GuidList = ""
    For Each ContactConsentGuid In syncContactConsentGuids
      If GuidList <> "" Then
        GuidList = GuidList & ","
      End If
      ' Each Guid becomes quoted text in the same format ToString wrote at insert time. For two
      ' keys a and b the list reads 'a','b'.
      GuidList = GuidList + $"'{ContactConsentGuid.ToString}'"
    Next
    Dim response As New ServerReplyContext
    If RecordInSync Then
      ' The whole list goes out in one statement, so it either runs completely or fails as a whole
      ' with the error recorded below.
      Dim DeleteCommand = New SqliteCommand("Delete from " & TableName & " where [ContactConsent] In (" & GuidList + ")", LocalDatabase.LocalDatabaseConnection)
      Using DeleteCommand
        DeleteCommand.CommandType = CommandType.Text
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      Dim DeleteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ContactConsent] In (" & GuidList + ")", LocalDatabase.LocalDatabaseConnection)
      Using DeleteCommand
        DeleteCommand.CommandType = CommandType.Text
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    End If
    Return response
  End Function

  ''' <summary>
  ''' Predicate is raw SQL that is appended to the where clause. It must name columns of the chosen
  ''' table, since the select has no alias.
  ''' </summary>
  Public Async Function ContactConsentLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactConsentModel))
    Dim response = New ServerLKModelListReplyContext(Of LKContactConsentModel)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    If TableValidated.Success Then
      Dim SQL = ""
      ' A sort order from GetLookupListSortOrder wins. Only an empty result falls back to ordering
      ' by ContactID.
      Dim orderby = GetLookupListSortOrder()
      If orderby = "" Then
        orderby = "order by " & TableName & ".ContactID"
      End If
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & orderby
      Else
        ' Parentheses keep an OR inside the predicate from escaping the RecordDeleted filter. For
        ' example, "A or B" becomes "(A or B) and RecordDeleted = 0".
        SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderby
      End If
      Dim SQLCommand = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Using SQLCommand
        Try
          SQLCommand.CommandType = CommandType.Text
          Using rdr = Await SQLCommand.ExecuteReaderAsync
            While rdr.Read
              ' Rows are added as read. If ReadLookup throws midway, the rows read so far stay in
              ' ModelList next to the error.
              response.ModelList.Add(ReadLookup(rdr))
            End While
          End Using
        Catch ex As Exception
          response.Success = False
          response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
        End Try
      End Using
    Else
      response.Success = False
      ' A validation failure returns an empty list with the validation error.
      response.ErrorContext = TableValidated.ErrorContext
    End If
    Return response
  End Function

  ''' <summary>
  ''' Returns the single non-deleted row whose key matches ID. When none matches, Model is left
  ''' unset while Success stays as created.
  ''' </summary>
  Public Async Function ContactConsentLookupItemAsync(ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactConsentModel))
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      Return New ServerLKModelReplyContext(Of LKContactConsentModel) With {.Success = False, .ErrorContext = TableValidated.ErrorContext}
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Dim response = New ServerLKModelReplyContext(Of LKContactConsentModel)
    ' The Guid is formatted into the text with String.Format, in the same form ToString used when
    ' the row was written.
    Dim SQLCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactConsent = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
    Using SQLCommand
      Try
        SQLCommand.CommandType = CommandType.Text
        Using rdr = Await SQLCommand.ExecuteReaderAsync
          While rdr.Read
            ' The primary key allows at most one row, so this loop assigns Model once at most.
            response.Model = ReadLookup(rdr)
          End While
        End Using
      Catch ex As Exception
        response.Success = False
        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
        Return response
      End Try
    End Using
    Return response
  End Function

  ''' <summary>
  ''' Reads all non-deleted rows for one consent question, using the ConsentQuestion index built in
  ''' ValidateLocalTable.
  ''' </summary>
  Public Async Function ContactConsentLookupByConsentQuestionAsync(ConsentQuestion As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactConsentModel))
    Dim response = New ServerModelListReplyContext(Of LKContactConsentModel)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      response.Success = False : response.ErrorContext = TableValidated.ErrorContext
      Return response
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Dim SQL = ""
    Dim orderby = GetLookupListSortOrder()
    If orderby = "" Then
      ' This fallback order has no table prefix, unlike the general lookup, which is fine because
      ' the query reads a single table.
      orderby = "order by ContactID"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    SQL = SQL & " where ConsentQuestion = '{0}' and " & TableName & ".RecordDeleted=0 " & orderby
    ' String.Format puts the Guid's default text form into the {0} placeholder, matching the
    ' stored text.
    Dim SQLCommand = New SqliteCommand(String.Format(SQL, ConsentQuestion), LocalDatabase.LocalDatabaseConnection)
    Using SQLCommand
      Try
        SQLCommand.CommandType = CommandType.Text
        Using rdr = Await SQLCommand.ExecuteReaderAsync
          While rdr.Read
            response.ModelList.Add(ReadLookup(rdr))
          End While
        End Using
      Catch ex As Exception
        response.Success = False
        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
        Return response
      End Try
    End Using
    Return response
  End Function

  ''' <summary>
  ''' Same pattern as the ConsentQuestion lookup, filtering on ContactID and using that column's
  ''' index.
  ''' </summary>
  Public Async Function ContactConsentLookupByContactIDAsync(ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactConsentModel))
    Dim response = New ServerModelListReplyContext(Of LKContactConsentModel)
    Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
    If Not TableValidated.Success Then
      response.Success = False : response.ErrorContext = TableValidated.ErrorContext
      Return response
    End If
    Dim TableName = "tblContactConsent"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Dim SQL = ""
    Dim orderby = GetLookupListSortOrder()
    If orderby = "" Then
      orderby = "order by ContactID"
    End If
    SQL = LookupSQL(UseMasterDatabase)
    SQL = SQL & " where ContactID = '{0}' and " & TableName & ".RecordDeleted=0 " & orderby
    ' The {0} placeholder in SQL receives the ContactID Guid text, and the default order falls
    ' back to ContactID as above.
    Dim SQLCommand = New SqliteCommand(String.Format(SQL, ContactID), LocalDatabase.LocalDatabaseConnection)
    Using SQLCommand
      Try
        SQLCommand.CommandType = CommandType.Text
        Using rdr = Await SQLCommand.ExecuteReaderAsync
          While rdr.Read
            response.ModelList.Add(ReadLookup(rdr))
          End While
        End Using
      Catch ex As Exception
        response.Success = False
        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
        Return response
      End Try
    End Using
    Return response
  End Function

#End Region
End Class
