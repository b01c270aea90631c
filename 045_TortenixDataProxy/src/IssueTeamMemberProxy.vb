' Connects issue team member records to two stores: the server, through the base proxy's list,
' get, update and sync helpers, and a local SQLite table named tblIssueTeamMember, or
' tblIssueTeamMemberMaster when the master flag is set. Every local method first calls
' ValidateLocalTable, which creates or rebuilds the table when its version in tblSyncTables is not
' 1. It then caches the name in LocalDatabase.ValidatedObjectList so later calls skip the checks.
' Sync writes insert or update rows by key and stamp ModifiedDateTime or LastSyncDateTime
' according to the RecordInSync flag, and deletes are hard or soft by the same flag. Lookup reads
' skip soft-deleted rows and map each row through ReadLookup.
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports System.Web
Imports Tortenix.Core
Imports System.Text
Imports Microsoft.Data.Sqlite
''' <summary>
''' Relies on the inherited LocalDatabase, GetListAsync, GetAsync, UpdateAsync, UpdateListAsync,
''' GetToSyncAsync and GetLookupListSortOrder members. Each method rebuilds the table name from the
''' same literal and master suffix, so a rename must touch all of them.
''' </summary>
Public Class IssueTeamMemberProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Stores the key on the inherited APIKey property after base construction; the parameterless
  ''' constructor leaves that property as the base sets it.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    MyBase.New
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Returns ReplyObject True when the table was already valid, either cached or present at version
  ''' 1, and False after it had to be created or rebuilt. If any SQL step fails, it returns Success
  ''' False with that step's ErrorContext. Master and non-master tables are validated and cached
  ''' under separate names.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim returnObject = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    
    Dim lower As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      lower = (lower & "Master")
    End If
    ' A table validated earlier against this LocalDatabase skips all SQL and reports True.
    If LocalDatabase.ValidatedObjectList.Contains(lower) Then Return returnObject
    ' This is the schema version the code creates, and any other stored version forces a rebuild.
    ' For example, a stored 0 with the table present drops the table, recreates it and sets
    ' VersionNo to 1.
    Dim cv1 As Integer = 1

    Dim tableVersionNoContext = LocalDatabase.GetLocalObjectVersionNo(lower)
    If Not tableVersionNoContext.Success Then
      returnObject = tableVersionNoContext.asServerObjectReplyContext(Of Boolean)(False)
      Return returnObject
    End If
    Dim tableExistsContext = LocalDatabase.TableExists(lower)
    ' On failure the existence context itself is returned, so its error reaches the caller
    ' unchanged.
    If Not tableExistsContext.Success Then Return tableExistsContext


    ' Rebuilds when the version differs or the table is missing; a present table at version 1
    ' falls through to caching with ReplyObject still True.
    If tableVersionNoContext.ReplyObject <> cv1 OrElse Not tableExistsContext.ReplyObject Then

      ' Dropping discards every local row, so a rebuild empties the table rather than migrating
      ' its data.
      If tableExistsContext.ReplyObject Then
        Dim dropContext = LocalDatabase.ExecuteLocalSQL("Drop table " & lower & "")
        If Not dropContext.Success Then
          returnObject.Success = false
          returnObject.ErrorContext = dropContext.ErrorContext
          Return returnObject
        End If
      End If

      Dim sb As New System.Text.StringBuilder
      sb.AppendLine("CREATE TABLE " & lower & "(")
      ' Guids are stored as text, so every read and write compares the Guid's string form;
      ' RecordDeleted is the soft-delete flag that the lookups filter on.
      sb.AppendLine("  [IssueTeamMember] [text]  Not NULL Primary Key, ")
      sb.AppendLine("  [IssueTeam] [text]  Not NULL, ")
      sb.AppendLine("  [UserID] [text]  Not NULL, ")
      sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
      sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
      sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

      Dim createContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
      If Not createContext.Success Then
        returnObject.Success = false
        returnObject.ErrorContext = createContext.ErrorContext
        Return returnObject
      End If
      sb = New System.Text.StringBuilder
      ' These indexes serve the by-IssueTeam and by-UserID local lookups below.
      sb.AppendLine("CREATE INDEX " & lower & "_IssueTeam On " & lower & " (IssueTeam)")
      createContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
      If Not createContext.Success Then
        returnObject.Success = false
        returnObject.ErrorContext = createContext.ErrorContext
        Return returnObject
      End If
      sb = New System.Text.StringBuilder
      sb.AppendLine("CREATE INDEX " & lower & "_UserID On " & lower & " (UserID)")
      createContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
      If Not createContext.Success Then
        returnObject.Success = false
        returnObject.ErrorContext = createContext.ErrorContext
        Return returnObject
      End If

      ' A version of -1 is treated as having no row in tblSyncTables yet, so one is inserted; any
      ' other mismatch updates the existing row to 1.
      If tableVersionNoContext.ReplyObject = -1 Then
        createContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & lower & "',1)")
        If Not createContext.Success Then
          returnObject.Success = false
          returnObject.ErrorContext = createContext.ErrorContext
          Return returnObject
        End If
      Else
        createContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & lower & "'")
        If Not createContext.Success Then
          returnObject.Success = false
          returnObject.ErrorContext = createContext.ErrorContext
          Return returnObject
        End If
      End If
      ' Marks a fresh or rebuilt table, and GetIssueTeamMemberToSyncAsync passes this value on to
      ' GetToSyncAsync.
      returnObject.ReplyObject = False
    End If
    ' Only reached when every step succeeded, so a failed build is attempted again on the next
    ' call.
    LocalDatabase.ValidatedObjectList.Add(CType(lower, String) & "")
    Return returnObject
  End Function
  ''' <summary>
  ''' Maps one row to the lookup model by parsing the three text key columns. A value that is not a
  ''' valid Guid makes Guid.Parse throw, and the calling lookup methods catch that into their error
  ''' context.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueTeamMemberModel
    Dim lookupModel As New LKIssueTeamMemberModel With {.IssueTeamMember = Guid.Parse(sdr("IssueTeamMember")), .IssueTeam = Guid.Parse(sdr("IssueTeam")), .UserID = Guid.Parse(sdr("UserID"))}
    Return lookupModel
  End Function
  ''' <summary>
  ''' Base select that every lookup query extends with a where clause; it returns all columns, but
  ''' ReadLookup reads only the three keys.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim lower As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      lower = (lower & "Master")
    End If
    Return CType("Select * from " & lower & "", String)
  End Function
'-------------------------------------------------------------------------
'Get List IssueTeamMember - Get List of IssueTeamMember from server.  This assumes that the data is directly derived from the IssueTeamMember table.  Joined (related) data is not included in the list.
'-------------------------------------------------------------------------
  Public Async Function GetIssueTeamMemberListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer,Optional ByVal UseMaster As Boolean=false) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
    ' Booleans format as True or False, so IncludeArchive True, Offset 0 and Take 50 give
    ' IncludeArchive=True&Offset=0&Take=50.
    Dim sParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberListAsync", sParams, UseMaster).ConfigureAwait(False)
  End Function

'-------------------------------------------------------------------------
'Get record by Primary Key
'-------------------------------------------------------------------------
  Public Async Function GetIssueTeamMemberAsync(ByVal IssueTeamMember As Guid,Optional ByVal UseMaster As Boolean=false) As Task(Of ServerModelReplyContext(Of IssueTeamMemberModel))
    ' The Guid is written in its default hyphenated string form.
    Dim sParams As String = String.Format("IssueTeamMember={0}", IssueTeamMember)
    Return Await GetAsync(Of IssueTeamMemberModel)("IssueTeamMember", sParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Reads from the server rather than the local table, so no ValidateLocalTable call is needed
  ''' here or in the other server reads.
  ''' </summary>
  Public Async Function GetIssueTeamMemberByIssueTeamAsync(ByVal IssueTeam As Guid, Optional ByVal UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
    Dim sParams As String = String.Format("IssueTeam={0}", IssueTeam)
    Return Await GetListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberByIssueTeamAsync", sParams, UseMaster).ConfigureAwait(False)
  End Function


  Public Async Function GetIssueTeamMemberByUserIDAsync(ByVal UserID As Guid, Optional ByVal UseMaster As Boolean = false) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))
    Dim sParams As String = String.Format("UserID={0}", UserID)
    Return Await GetListAsync(Of IssueTeamMemberModel)("IssueTeamMember/GetIssueTeamMemberByUserIDAsync", sParams, UseMaster).ConfigureAwait(False)
  End Function
'-------------------------------------------------------------------------
'Update single instance of IssueTeamMember
'-------------------------------------------------------------------------
  Public Async Function UpdateIssueTeamMemberAsync(ByVal IssueTeamMemberModel As IssueTeamMemberModel,Optional ByVal UseMaster As Boolean=false) As Task(Of ServerReplyContext)
    Dim cmd as ServerReplyContext
    cmd = await UpdateAsync(Of IssueTeamMemberModel)("IssueTeamMember", IssueTeamMemberModel, UseMaster).Configureawait(false)
    ' Change flags are cleared only after the server accepts the save, so a failed call leaves the
    ' model still marked as changed.
    If cmd.Success Then IssueTeamMemberModel.AcceptAllChanges
    Return cmd
  End Function
'-------------------------------------------------------------------------
'Update list of models
'-------------------------------------------------------------------------
  Public Async Function UpdateIssueTeamMemberListAsync(ByVal IssueTeamMemberModels As List(Of IssueTeamMemberModel),Optional ByVal UseMaster As Boolean=false) As Task(Of ServerReplyContext)
    ' An empty list returns a new ServerReplyContext without any server call. A non-empty list
    ' with no changed items still calls UpdateListAsync, passing an empty SaveModels.
    If IssueTeamMemberModels.Count > 0
      ' Unchanged models are left out; deleted models are sent along with added and modified ones.
      Dim SaveModels As List(Of IssueTeamMemberModel) = IssueTeamMemberModels.Where(Function(m as IssueTeamMemberModel) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim cmd as ServerReplyContext = await UpdateListAsync(Of IssueTeamMemberModel)("IssueTeamMember", SaveModels, UseMaster).Configureawait(false)
      If cmd.Success Then
        ' Only the models that were actually sent have their changes accepted.
        for Each itm in SaveModels
          itm.AcceptAllChanges
        Next
      End If
      Return cmd
    End If
    Return new ServerReplyContext
  End Function


''-------------------------------------------------------------------------
''Get List IssueTeamMember to sync - Get List of IssueTeamMember to local db.  This assumes that the data is directly derived from the IssueTeamMember table.  Joined (related) data is not included in the list.
''-------------------------------------------------------------------------
  Public Async Function GetIssueTeamMemberToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerLKModelListReplyContext(Of syncIssueTeamMemberModel))
    ' The local table must be valid before the server fetch. Its ReplyObject, which is False after
    ' a rebuild, is passed on to GetToSyncAsync.
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If validateCn.Success Then 
      Return Await GetToSyncAsync(Of syncIssueTeamMemberModel)("IssueTeamMember", validateCn.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).Configureawait(false)
    End If
    Dim returnObject = New ServerLKModelListReplyContext(Of syncIssueTeamMemberModel)
    ' When validation fails, no server call is made and the validation error is returned in an
    ' empty list context.
    returnObject.SetError(validateCn.ErrorContext, "")
    Return returnObject
  End Function


''-------------------------------------------------------------------------
''Update single instance of IssueTeamMemberto Sync
''-------------------------------------------------------------------------
  Public Async Function UpdateIssueTeamMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueTeamMemberModel As syncIssueTeamMemberModel,Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so single and batch writes share the same
    ' insert-or-update path.
    Return await UpdateIssueTeamMemberListToSyncAsync(RecordInSync, new List(Of syncIssueTeamMemberModel) From {syncIssueTeamMemberModel}, UseMasterDatabase)
  End Function
'-------------------------------------------------------------------------
'Update list of syncIssueTeamMemberModels to local db
'-------------------------------------------------------------------------
  Public Async Function UpdateIssueTeamMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueTeamMemberModels As List(Of syncIssueTeamMemberModel),Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerReplyContext)
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateCn.Success Then Return validateCn.ToServerReplyContext
    Dim tableIntoUse As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableIntoUse = tableIntoUse & "Master"
    End If
    Dim checkCmd As SqliteCommand
    Dim insCmd As SqliteCommand
    Dim updCmd As SqliteCommand
    ' The three commands are built once and reused for every item, with parameters cleared before
    ' each use. The Finally block disposes them on every exit path, including the early Returns
    ' inside the loop.
    checkCmd = New SqliteCommand("Select [IssueTeamMember] from " & tableIntoUse & " where IssueTeamMember = @IssueTeamMember", LocalDatabase.LocalDatabaseConnection)
    checkCmd.CommandType = CommandType.Text
    ' The update leaves RecordDeleted untouched, so a soft-deleted row stays deleted after a sync
    ' update, while an insert always starts a row with RecordDeleted 0.
    updCmd = New SqliteCommand("Update " & tableIntoUse & " Set [IssueTeamMember] = @IssueTeamMember,[IssueTeam] = @IssueTeam,[UserID] = @UserID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueTeamMember]= @IssueTeamMember", LocalDatabase.LocalDatabaseConnection)
    updCmd.CommandType = CommandType.Text
    insCmd = New SqliteCommand("Insert into " & tableIntoUse & "([IssueTeamMember],[IssueTeam],[UserID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueTeamMember,@IssueTeam,@UserID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    insCmd.CommandType = CommandType.Text
    Dim returnContext As New ServerReplyContext
    Try
      For Each itm In syncIssueTeamMemberModels
        Dim recordExists As Boolean = False
        ' A new database is assumed to be empty, so the existence query is skipped and every item
        ' is inserted.
        If LocalDatabase.IsNewDatabase Then
          recordExists = False
        Else
          checkCmd.Parameters.Clear
          checkCmd.Parameters.AddWithValue("@IssueTeamMember", itm.IssueTeamMember.ToString)
          Try
            Using sdr As SqliteDataReader = await checkCmd.ExecuteReaderAsync
              ' Any returned row means the key exists; IssueTeamMember is the primary key, so
              ' there is at most one.
              Do While sdr.Read
                recordExists = True
              Loop
            End Using
          Catch ex As Exception
            ' A failed check returns at once, and rows written for earlier items are not undone
            ' here.
            returnContext.Success = False
            returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCmd)
            Return returnContext
          End Try
        End If
        If recordExists Then
          updCmd.Parameters.Clear
          try
            updCmd.Parameters.AddWithValue("@IssueTeamMember", itm.IssueTeamMember.ToString)
            updCmd.Parameters.AddWithValue("@IssueTeam", itm.IssueTeam.ToString)
            updCmd.Parameters.AddWithValue("@UserID", itm.UserID.ToString)
            ' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime gets the
            ' current local time. With False, ModifiedDateTime gets the current time and the
            ' item's own LastSyncDateTime is kept. Both values are written at minute precision, so
            ' seconds are dropped.
            If RecordInSync Then
              updCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              updCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              updCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", itm.LastSyncDateTime))
            End If
            await updCmd.ExecuteNonQueryAsync
          Catch ex As Exception
            returnContext.Success = False
            returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
            Return returnContext
          End Try
        Else
          Try
            insCmd.Parameters.Clear
            insCmd.Parameters.AddWithValue("@IssueTeamMember", itm.IssueTeamMember.ToString)
            insCmd.Parameters.AddWithValue("@IssueTeam", itm.IssueTeam.ToString)
            insCmd.Parameters.AddWithValue("@UserID", itm.UserID.ToString)
            ' Uses the same timestamp rule as the update branch, so a row written with
            ' RecordInSync True always has a null ModifiedDateTime.
            If RecordInSync Then
              insCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              insCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              insCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", itm.LastSyncDateTime))
            End If
            await insCmd.ExecuteNonQueryAsync
          Catch ex As Exception
            returnContext.Success = False
            returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCmd)
            ' An insert failure leaves the loop with Exit For rather than returning, so it reaches
            ' the final Return after the Finally disposal. The remaining items are not written.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches errors outside the per-step handlers and records the connection string rather than
      ' a command dump.
      returnContext.Success = False
      returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      returnContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      checkCmd.Dispose()
      insCmd.Dispose()
      updCmd.Dispose()
    End Try
    ' When every item is written, this is the context as first created, unchanged by the loop.
    Return returnContext
  End Function


'-------------------------------------------------------------------------
' Delete an IssueTeamMember
'-------------------------------------------------------------------------
  Public Async Function DeleteIssueTeamMemberToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueTeamMember As Guid,Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerReplyContext)
    ' A validation failure returns before any delete runs.
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateCn.Success Then Return validateCn.ToServerReplyContext
    dim returnContext As New ServerReplyContext()
    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If
    ' With RecordInSync True the row is removed outright. Otherwise it is kept and flagged
    ' RecordDeleted = 1, which hides it from every local lookup below.
    If RecordInSync Then
      Using cmd As New SqliteCommand("Delete from " & tableName & " where [IssueTeamMember] = @IssueTeamMember", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@IssueTeamMember", IssueTeamMember.ToString)
          ' The affected-row count is ignored, so a key that matches no row still returns the
          ' context without an error.
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          returnContext.Success = False
          returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [IssueTeamMember] = @IssueTeamMember", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@IssueTeamMember", IssueTeamMember.ToString)
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          returnContext.Success = False
          returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return returnContext
  End Function

'-------------------------------------------------------------------------
' Delete a list of IssueTeamMembers
'-------------------------------------------------------------------------
  Public Async Function DeleteIssueTeamMemberListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueTeamMemberGuids As List(Of Guid),Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerReplyContext)
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    ' A validation failure returns before the key list is built or any statement runs.
    If Not validateCn.Success Then Return validateCn.ToServerReplyContext
    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If
    ' Joins the Guids' string forms into a quoted, comma-separated list for the In clause; for
    ' example, two Guids g1 and g2 give 'g1','g2'.
    Dim strGuids As String = ""
    For Each guid In syncIssueTeamMemberGuids
      If strGuids <> "" Then strGuids &= ","
      strGuids &= "'" & guid.ToString & "'"
    Next
    dim returnContext As New ServerReplyContext()
    ' Applies the same hard-or-soft rule as the single delete to every listed key in one
    ' statement.
    If RecordInSync Then
      Using cmd As New SqliteCommand("Delete from " & tableName & " where [IssueTeamMember] In (" & strGuids & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          returnContext.Success = False
          returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [IssueTeamMember] In (" & strGuids & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          returnContext.Success = False
          returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return returnContext
  End Function

'-------------------------------------------------------------------------
'Get a lookup list from the local duplicate server 
'-------------------------------------------------------------------------
  Public Async Function IssueTeamMemberLookupAsync(Optional ByVal Predicate As String = "",Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerLKModelListReplyContext(Of LKIssueTeamMemberModel))
    ' Lists the non-deleted rows, optionally narrowed by a SQL Predicate fragment supplied by the
    ' caller.
    Dim returnContext As New ServerLKModelListReplyContext(Of LKIssueTeamMemberModel)
    ' Unlike the other lookups, a validation failure is handled in the Else branch at the end
    ' rather than by an early return.
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If
    If validateCn.Success Then
      Dim whereClause As String = ""

      ' If the base returns an empty sort order, the list is ordered by IssueTeam, qualified with
      ' the table name.
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by " & tableName & ".IssueTeam"
      End If
      whereClause = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        whereClause &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder
      Else
        ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
        ' RecordDeleted filter. For example, UserID = 'a' or UserID = 'b' becomes where (UserID =
        ' 'a' or UserID = 'b') and tblIssueTeamMember.RecordDeleted = 0 followed by the sort
        ' order.
        whereClause &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
      End If
      Using cmd As New SqliteCommand(whereClause, LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = CommandType.Text
          Using reader As SqliteDataReader = await cmd.ExecuteReaderAsync
            Do While reader.Read
              returnContext.ModelList.Add(ReadLookup(reader))
            Loop
          End Using
        Catch ex As Exception
          returnContext.Success = False
          returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      returnContext.Success = False
      returnContext.ErrorContext = validateCn.ErrorContext
    End If
    Return returnContext
  End Function

  ''' <summary>
  ''' Returns the non-deleted row for ID. If no row matches, Model is never assigned and Success is
  ''' left as it was, so callers need to check Model as well.
  ''' </summary>
  Public Async Function IssueTeamMemberLookupItemAsync(ByVal ID As Guid,Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerLKModelReplyContext(Of LKIssueTeamMemberModel))
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateCn.Success Then Return New ServerLKModelReplyContext(Of LKIssueTeamMemberModel) With {.Success = False, .ErrorContext = validateCn.ErrorContext}

    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If

    Dim returnItem As New ServerLKModelReplyContext(Of LKIssueTeamMemberModel)
    ' ID is embedded in its default Guid string form, which matches the ToString form used when
    ' rows are written.
    Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where IssueTeamMember = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = await cmd.ExecuteReaderAsync
          Do While reader.Read
            ' The primary key allows at most one matching row, so Model is assigned at most once.
            returnItem.Model = ReadLookup(reader)
          Loop
        End Using
      Catch ex As Exception
        returnItem.Success = False
        returnItem.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        returnItem.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return returnItem
  End Function
  ''' <summary>
  ''' Local counterpart of GetIssueTeamMemberByIssueTeamAsync; it lists the non-deleted members of
  ''' one team from the local table.
  ''' </summary>
  Public Async Function IssueTeamMemberLookupByIssueTeamAsync(ByVal IssueTeam As Guid,Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerModelListReplyContext(Of LKIssueTeamMemberModel))
    Dim returnContext As New ServerModelListReplyContext(Of LKIssueTeamMemberModel)
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateCn.Success Then
      returnContext.Success = false
      returnContext.ErrorContext = validateCn.ErrorContext
      Return returnContext
    End If
    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If
    Dim whereClause As String = ""

    Dim sortOrder As String = GetLookupListSortOrder()
    If sortOrder = "" Then
      sortOrder = "order by IssueTeam"
    End If
    whereClause = LookupSQL(UseMasterDatabase)
    ' The {0} placeholder is filled by String.Format below, after the sort order has been
    ' appended.
    whereClause &= " where IssueTeam = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

    ' Formats the Guid into the same hyphenated text that the sync writes store.
    Using cmd As New SqliteCommand(String.Format(whereClause, IssueTeam), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = await cmd.ExecuteReaderAsync
          Do While reader.Read
            returnContext.ModelList.Add(ReadLookup(reader))
          Loop
        End Using
      Catch ex As Exception
        returnContext.Success = False
        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return returnContext
  End Function

  ''' <summary>
  ''' Works like the IssueTeam lookup but filters on UserID, which the UserID index serves. It still
  ''' orders by IssueTeam when the base supplies no sort order.
  ''' </summary>
  Public Async Function IssueTeamMemberLookupByUserIDAsync(ByVal UserID As Guid, Optional ByVal UseMasterDatabase As Boolean = false) As Task(Of ServerModelListReplyContext(Of LKIssueTeamMemberModel))
    Dim returnContext As New ServerModelListReplyContext(Of LKIssueTeamMemberModel)
    Dim validateCn As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateCn.Success Then
      returnContext.Success = false
      returnContext.ErrorContext = validateCn.ErrorContext
      Return returnContext
    End If
    Dim tableName As String = "tblIssueTeamMember"
    If UseMasterDatabase Then
      tableName = tableName & "Master"
    End If
    Dim whereClause As String = ""

    Dim sortOrder As String = GetLookupListSortOrder()
    If sortOrder = "" Then
      sortOrder = "order by IssueTeam"
    End If
    whereClause = LookupSQL(UseMasterDatabase)
    whereClause &= " where UserID = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

    Using cmd As New SqliteCommand(String.Format(whereClause, UserID), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using reader As SqliteDataReader = await cmd.ExecuteReaderAsync
          Do While reader.Read
            returnContext.ModelList.Add(ReadLookup(reader))
          Loop
        End Using
      Catch ex As Exception
        returnContext.Success = False
        returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using
    Return returnContext
  End Function

End Class
