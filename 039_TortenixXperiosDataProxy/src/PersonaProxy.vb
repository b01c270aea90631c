' Keeps a local SQLite copy of persona records and passes persona reads, writes and sync queries
' to the server through the base proxy. Every local method picks tblPersona or tblPersonaMaster
' from UseMasterDatabase, so that flag, set by the constructors, fixes which table all calls
' touch. ValidateLocalTable is the only code here that creates the table, rebuilding it when its
' version or existence check fails. The write methods set the sync columns ModifiedDateTime,
' LastSyncDateTime and RecordDeleted according to RecordInSync. The lookup methods read back only
' rows whose RecordDeleted is 0, mapping each one through ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreModule
Imports Tortenix.Xperios.Models

Public Class PersonaProxy
  Inherits TortenixBaseProxy

#Region "Constructors"
  ''' <summary>
  ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever values the base
  ''' class gives them.
  ''' </summary>
  Public Sub New()
    '**************************************
    ' Constructor
    '**************************************

  End Sub
  ''' <summary>
  ''' Unlike the Boolean-only overload below, this one defaults UseUnauthorisedAPIService to True.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    '**************************************
    ' Constructor
    '**************************************
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    ' Set here because every local method reads it to choose between the plain and the Master
    ' table.
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Takes no key, and defaults UseUnauthorisedAPIService to False.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    '**************************************
    ' Constructor
    '**************************************
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#End Region

#Region "Local Database"
  ''' <summary>
  ''' ReplyObject True means the table was already present at the expected version and no SQL ran.
  ''' False means any existing table was dropped and the table was recreated, so the rows it held
  ''' are gone. A failed step returns Success False with that step's error.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    '**************************************
    ' Does the local table exist and the correct version
    '**************************************
    Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName = "tblPersona"

    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If

    Using DB As New DatabaseConnection
      ' This is the schema version the code expects. Example: a stored version of 1 with the table
      ' present skips the rebuild and returns True; any other stored number triggers the drop and
      ' create.
      Dim ServerDatabaseVersionNo As Integer = 1
      Dim LocalVersionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DB.Connection)
      If LocalVersionReply.Success = False Then
        Return LocalVersionReply.AsServerObjectReplyContext(False)
      End If
      Dim TableExistsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DB.Connection)
      If TableExistsReply.Success = False Then
        Return TableExistsReply
      End If

      ' Either check failing triggers a rebuild, so a missing table is created even when the
      ' stored version already matches.
      If LocalVersionReply.ReplyObject <> ServerDatabaseVersionNo OrElse TableExistsReply.ReplyObject = False Then

        ''Does the table exist at all
        If TableExistsReply.ReplyObject = True Then
          ' A table at the wrong version is dropped first so the create script builds it fresh
          ' with the current columns.
          Dim ExecReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DB.Connection)
          If ExecReply.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = ExecReply.ErrorContext
            Return Reply
          End If
        End If
        ''Create the database
        Dim SQLCreate = PersonaModel.GetCreateSQLite(UseMasterDatabase)
        ' The create script is a sequence of statements run in order, and the first failure stops
        ' the loop and returns its error.
        For Each C In SQLCreate
          Dim CreateReply = LocalDatabase.ExecuteLocalSQL(C, DB.Connection)
          If CreateReply.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = CreateReply.ErrorContext
            Return Reply
          End If
        Next

        Reply.ReplyObject = False ''' Invalid table version

      End If
    End Using

    Return Reply
  End Function
  ''' <summary>
  ''' Shared so it can map rows from any reader that has Persona, PersonaDsc, PersonaFullDsc and
  ''' Archive columns. Persona is held as GUID text, which is how the update methods write it via
  ''' Guid.ToString, so Guid.Parse can read it back.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPersonaModel
    '**************************************
    ' Read the details model
    '**************************************
    Dim Model As New LKPersonaModel
    Model.Persona = Guid.Parse(sdr("Persona"))
    Model.PersonaDsc = sdr("PersonaDsc")
    Model.PersonaFullDsc = sdr("PersonaFullDsc")
    Model.Archive = sdr("Archive")
    Return Model
  End Function
  Public Function LookupSQL() As String
    '**************************************
    ' Return the SQL
    '**************************************
    Dim TableName = "tblPersona"
    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If
    ' Selects every column with no filter; PersonaLookupAsync appends its where and order clauses
    ' to this text.
    Return "Select * from " & TableName & ""

  End Function
  ''' <summary>
  ''' Upserts each model inside one transaction: a select by Persona decides between update and
  ''' insert. Any failure returns before Commit, so disposing the uncommitted transaction rolls back
  ''' every row in the list. An empty list commits nothing and returns Reply unchanged.
  ''' </summary>
  Public Async Function UpdatePersonaListToSyncAsync(RecordInSync As Boolean, PersonaModels As List(Of PersonaModel)) As Task(Of ServerReplyContext)
    '**************************************
    ' Update a list into the to sync table
    '**************************************
    Dim Reply As New ServerReplyContext
    Dim TableName = "tblPersona"
    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If

    Using db As New DatabaseConnection
      Using Transaction = db.Connection.BeginTransaction(True)
        ' The three commands are built once and reused for each model, and their parameters are
        ' cleared each time so the previous model's values never carry over.
        Dim SQLSelect = New SqliteCommand("Select [Persona] from " & TableName & " where Persona = @Persona", db.Connection, Transaction)
        SQLSelect.CommandType = System.Data.CommandType.Text

        ' Persona is in both the set list and the where clause with the same value, so the key
        ' itself never changes.
        Dim SQLUpdate = New SqliteCommand("Update " & TableName & " Set [Persona] = @Persona,[PersonaDsc] = @PersonaDsc,[PersonaFullDsc] = @PersonaFullDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Persona]= @Persona", db.Connection, Transaction)
        SQLUpdate.CommandType = System.Data.CommandType.Text

        ' New rows always start with RecordDeleted 0, which makes them visible to the lookups.
        Dim SQLInsert = New SqliteCommand("Insert into " & TableName & "([Persona],[PersonaDsc],[PersonaFullDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Persona,@PersonaDsc,@PersonaFullDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, Transaction)
        SQLInsert.CommandType = System.Data.CommandType.Text

        Try
          For Each Model In PersonaModels
            Dim RecordExists As Boolean = False
            SQLSelect.Parameters.Clear()
            SQLSelect.Parameters.AddWithValue("@Persona", Model.Persona.ToString)
            Try
              Dim sdr As SqliteDataReader = Await SQLSelect.ExecuteReaderAsync
              Using (sdr)
                ' Only whether a row exists matters; the loop just drains the reader so it is
                ' closed before the update or insert runs on the same connection.
                While sdr.Read
                  RecordExists = True
                End While
              End Using
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLSelect)
              Return Reply
            End Try

            If RecordExists = True Then
              SQLUpdate.Parameters.Clear()

              Try
                SQLUpdate.Parameters.AddWithValue("@Persona", Model.Persona.ToString)
                SQLUpdate.Parameters.AddWithValue("@PersonaDsc", Model.PersonaDsc)
                SQLUpdate.Parameters.AddWithValue("@PersonaFullDsc", Model.PersonaFullDsc)
                SQLUpdate.Parameters.AddWithValue("@Archive", Model.Archive)
                ' When RecordInSync is True, ModifiedDateTime becomes NULL and LastSyncDateTime
                ' becomes now. When it is False, ModifiedDateTime is now and LastSyncDateTime
                ' keeps the model's value, which marks a local change not yet matched on the
                ' server.
                If RecordInSync = True Then ''do not change modified datetime because record is already in sync with server
                  SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  ' Timestamps are stored as yyyy-MM-dd HH:mm:ss.fff text, a fixed-width form
                  ' whose text order follows time order.
                  SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                End If
                Await SQLUpdate.ExecuteNonQueryAsync
              Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdate)
                Return Reply
              End Try

            Else
              Try
                SQLInsert.Parameters.Clear()

                SQLInsert.Parameters.AddWithValue("@Persona", Model.Persona.ToString)
                SQLInsert.Parameters.AddWithValue("@PersonaDsc", Model.PersonaDsc)
                SQLInsert.Parameters.AddWithValue("@PersonaFullDsc", Model.PersonaFullDsc)
                SQLInsert.Parameters.AddWithValue("@Archive", Model.Archive)
                If RecordInSync = True Then ''do not change modified datetime because record is already in sync with server
                  SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                End If
                Await SQLInsert.ExecuteNonQueryAsync
              Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLInsert)
                Return Reply
              End Try
            End If
          Next
        Catch ex As Exception
          Reply.Success = False
          Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ' This outer handler covers failures outside the per-command handlers, so it reports the
          ' connection string rather than a command.
          Reply.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
          Return Reply
        End Try
        Transaction.Commit()
      End Using
    End Using

    Return Reply
  End Function
  ''' <summary>
  ''' Wraps the single model in a one-item list so it gets the same upsert logic and transaction.
  ''' </summary>
  Public Async Function UpdatePersonaToSyncAsync(RecordInSync As Boolean, PersonaModel As PersonaModel) As Task(Of ServerReplyContext)
    '**************************************
    ' Update a single record into the to sync table
    '**************************************
    Return Await UpdatePersonaListToSyncAsync(RecordInSync, New List(Of PersonaModel) From {PersonaModel})
  End Function
  ''' <summary>
  ''' RecordInSync True hard-deletes the row. False keeps the row but sets RecordDeleted to 1, which
  ''' hides it from the lookups while it stays in the table. A Persona with no matching row changes
  ''' nothing.
  ''' </summary>
  Public Async Function DeletePersonaToSyncAsync(RecordInSync As Boolean, Persona As Guid) As Task(Of ServerReplyContext)
    '**************************************
    ' Delete record
    '**************************************
    Dim Reply As New ServerReplyContext
    Dim TableName = "tblPersona"
    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If

    Using db As New DatabaseConnection
      Using Transaction = db.Connection.BeginTransaction(True)
        If RecordInSync Then ''The record is no longer synchronised with server
          Dim SQLDelete = New SqliteCommand("Delete from " & TableName & " where [Persona] = @Persona", db.Connection, Transaction)
          Using (SQLDelete)
            SQLDelete.CommandType = System.Data.CommandType.Text
            Try
              SQLDelete.Parameters.AddWithValue("@Persona", Persona.ToString)
              Await SQLDelete.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLDelete)
            End Try
          End Using
        Else ''The record is still syncrhonised with the server
          Dim SQLUpdate = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Persona] = @Persona", db.Connection, Transaction)
          Using (SQLUpdate)
            SQLUpdate.CommandType = System.Data.CommandType.Text
            Try
              SQLUpdate.Parameters.AddWithValue("@Persona", Persona.ToString)
              Await SQLUpdate.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdate)
            End Try
          End Using
        End If
        Transaction.Commit()
      End Using ''DB Transaction
    End Using ''DB Connection
    Return Reply
  End Function
  ''' <summary>
  ''' Makes the same hard or soft delete choice as DeletePersonaToSyncAsync, but applies it to all
  ''' listed GUIDs in one statement.
  ''' </summary>
  Public Async Function DeletePersonaListToSyncAsync(RecordInSync As Boolean, syncPersonaGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    '**************************************
    ' Delete records
    '**************************************
    Dim Reply As New ServerReplyContext
    Dim TableName = "tblPersona"
    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If

    ' Builds a quoted, comma-separated list for the In clause, e.g. two GUIDs give
    ' '<first>','<second>', in the same text form Guid.ToString writes in the update methods. An
    ' empty list leaves the clause as In (), which SQLite accepts and which matches no rows.
    Dim ListStr As String = ""
    For Each s In syncPersonaGuids
      If ListStr <> "" Then ListStr &= ","
      ListStr &= "'" & s.ToString & "'"
    Next
    Using db As New DatabaseConnection
      Using Transaction = db.Connection.BeginTransaction(True)
        If RecordInSync Then ''The record is no longer synchronised with server
          Dim SQLDelete = New SqliteCommand("Delete from " & TableName & " where [Persona] In (" & ListStr & ")", db.Connection, Transaction)
          Using (SQLDelete)
            SQLDelete.CommandType = System.Data.CommandType.Text
            Try
              Await SQLDelete.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLDelete)
            End Try
          End Using
        Else ''The record is still syncrhonised with the server
          Dim SQLUpdate = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Persona] In (" & ListStr & ")", db.Connection, Transaction)
          Using (SQLUpdate)
            SQLUpdate.CommandType = System.Data.CommandType.Text
            Try
              Await SQLUpdate.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdate)
            End Try
          End Using
        End If
        Transaction.Commit()
      End Using ''DB Transaction
    End Using ''DB Connection
    Return Reply
  End Function
  ''' <summary>
  ''' Predicate is raw SQL, wrapped in parentheses and combined with RecordDeleted = 0, so
  ''' soft-deleted rows are never returned. Its column names should carry the table prefix, as
  ''' PersonaLookupItemAsync does. Example with no predicate and UseMasterDatabase False: Select *
  ''' from tblPersona where tblPersona.RecordDeleted = 0 order by tblPersona.PersonaDsc.
  ''' </summary>
  Public Async Function PersonaLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPersonaModel))
    '**************************************
    ' Return As List
    '**************************************
    Dim Reply As New ServerLKModelListReplyContext(Of LKPersonaModel)
    Dim Models As New List(Of LKPersonaModel)

    Dim ItemTable As String = "tblPersona"
    If UseMasterDatabase Then
      ItemTable &= "Master"
    End If
    Dim PredicateText As String = ""
    ' A sort order from GetLookupListSortOrder takes priority; an empty one falls back to ordering
    ' by PersonaDsc.
    Dim SortOrderText As String = GetLookupListSortOrder()
    If SortOrderText = "" Then
      SortOrderText = "order by " & ItemTable & ".PersonaDsc"
    End If

    PredicateText = LookupSQL()
    If Predicate = "" Then
      PredicateText &= " where " & ItemTable & ".RecordDeleted = 0 " & SortOrderText
    Else
      PredicateText &= " where (" & Predicate & ") and " & ItemTable & ".RecordDeleted = 0 " & SortOrderText ''end user defined filter
    End If
    Using Db As New DatabaseConnection
      Using Cmd As SqliteCommand = New SqliteCommand(PredicateText, Db.Connection)
        Try
          Cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
            While sdr.Read()
              Models.Add(PersonaProxy.ReadLookup(sdr))
            End While
          End Using
          ' When no row matches, ModelList is an empty list, not Nothing.
          Reply.ModelList = Models
          Return Reply
        Catch ex As Exception
          Reply.Success = False
          Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Cmd)
          Return Reply
        End Try
      End Using
    End Using
  End Function
  Public Async Function PersonaLookupItemAsync(Persona As Guid) As Task(Of ServerLKModelReplyContext(Of LKPersonaModel))
    '**************************************
    ' Return As List
    '**************************************
    Dim Reply As New ServerLKModelReplyContext(Of LKPersonaModel)
    ' Must match the table name PersonaLookupAsync uses, because the predicate refers to it by
    ' name.
    Dim TableName = If(UseMasterDatabase, "tblPersonaMaster", "tblPersona")
    ' The GUID is formatted the same way Persona.ToString stores it, so the text comparison can
    ' match the saved key.
    Dim ALR = Await PersonaLookupAsync(String.Format(TableName & ".Persona = '{0}'", Persona))
    If ALR.Success Then
      ' Nothing when the row is missing or soft-deleted.
      Reply.Model = ALR.ModelList.FirstOrDefault
    Else
      Reply.SetError(CType(ALR, ServerReplyContext).ErrorContext, "")
    End If
    Return Reply
  End Function

#End Region

#Region "Server Database"
  ''' <summary>
  ''' Paging and the archive flag are sent as query text. With the defaults this is
  ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, since the Boolean formats as False or True.
  ''' </summary>
  Public Async Function GetPersonaModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PersonaModel))
    '**************************************
    ' Return model list
    '**************************************
    Dim AdditionalURL = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronisation context.
    Return Await GetModelListAsync(Of PersonaModel)("Persona/GetPersonaModelList", AdditionalURL).ConfigureAwait(False)
  End Function
  Public Async Function GetPersonaModelAsync(Persona As Guid) As Task(Of ServerModelReplyContext(Of PersonaModel))
    '**************************************
    ' Return model item
    '**************************************
    Dim AdditionalURL = String.Format("Persona={0}", Persona)
    Return Await GetModelAsync(Of PersonaModel)("Persona", AdditionalURL).ConfigureAwait(False)
  End Function
  Public Async Function UpdatePersonaModelAsync(PersonaModel As PersonaModel) As Task(Of ServerReplyContext)
    '**************************************
    ' Update model
    '**************************************
    Dim Reply = Await UpdateModelAsync(Of PersonaModel)("Persona", PersonaModel).ConfigureAwait(False)
    If Reply.Success Then
      ' Change tracking on the model is accepted only after the server reports success; on failure
      ' this method leaves it as it was.
      PersonaModel.AcceptAllChanges()
    End If
    Return Reply
  End Function
  Public Async Function UpdatePersonaModelListAsync(PersonaModels As List(Of PersonaModel)) As Task(Of ServerReplyContext)
    '**************************************
    ' Update model
    '**************************************
    If PersonaModels.Count > 0 Then ''Must have at lease 1 items to update
      ' Only added, modified or deleted models are sent and later accepted. The count check tests
      ' the unfiltered list, so a list with no changed models still reaches UpdateModelListAsync
      ' as an empty list.
      Dim UpdatePersonaModels = PersonaModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
      Dim Reply = Await UpdateModelListAsync(Of PersonaModel)("Persona", UpdatePersonaModels).ConfigureAwait(False)
      If Reply.Success Then
        For Each m In UpdatePersonaModels
          m.AcceptAllChanges()
        Next
      End If
      Return Reply
    Else
      ' An empty input makes no server call and returns a new reply.
      Return New ServerReplyContext
    End If
  End Function
  ''' <summary>
  ''' All arguments pass straight to GetToSyncAsync under the Persona name, with nothing added here.
  ''' </summary>
  Public Async Function GetPersonaToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PersonaModel))
    '**************************************
    ' Return model list
    '**************************************
    Return Await GetToSyncAsync(Of PersonaModel)("Persona", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function
#End Region

End Class
