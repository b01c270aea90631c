' Keeps known-issue records in two places: a local SQLite table on the client and a remote service
' reached through the base proxy. ValidateLocalTable creates or rebuilds the local table, the
' ToSync methods write server data into it inside one transaction per call, and the lookup methods
' read rows not marked deleted back as lookup models. Every local method picks its table from
' UseMasterDatabase, so one instance always works on either tblIssueKnown or tblIssueKnownMaster.
' The Sync region sends reads and writes to service endpoints under IssueKnown and clears change
' tracking on models only after the server accepts them.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Collections.Generic
Imports System.Threading.Tasks

Public Class IssueKnownProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves every setting at the base class defaults, so UseMasterDatabase keeps its base value and
  ''' the local table is whatever that value selects.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Sets up a proxy that authenticates with an API key. UseUnauthorisedAPIService defaults to True
  ''' here, unlike the other overload.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Same as the key overload but leaves APIKey unset and defaults UseUnauthorisedAPIService to
  ''' False, so the two overloads differ in more than the key.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub

#Region "Local Database"

  ''' <summary>
  ''' Returns True in ReplyObject when the table already existed at the current version and was left
  ''' alone, and False when it was just created or rebuilt. A caller can use False to know that
  ''' local rows are gone. A failed step returns Success False and stops at once.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim oResult As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The table name must match what IssueKnownModel.GetCreateSQLite builds for the same
    ' UseMasterDatabase value, or the version and existence checks look at the wrong table.
    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If
    Using oConnection As New DatabaseConnection()

      'Version No
      Dim oCurrentVersionNo As Integer = 1

      Dim oVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(oTableName, oConnection.Connection)
      If Not oVersionNo.Success Then
        ' Turns the failed integer reply into a Boolean reply with ReplyObject False, so the
        ' caller sees the error and does not assume the table is usable.
        oResult = oVersionNo.AsServerObjectReplyContext(False)
        Return oResult
      End If

      Dim oTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(oTableName, oConnection.Connection)

      If Not oTableExists.Success Then
        Return oTableExists
      End If

      'If the version no is not current or the table doesn't exist already, drop the table and recreate.
      If oVersionNo.ReplyObject <> oCurrentVersionNo OrElse Not oTableExists.ReplyObject Then

        'Drop table
        If oTableExists.ReplyObject Then
          Dim oSQLReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & oTableName & "", oConnection.Connection)
          If Not oSQLReply.Success Then
            oResult.Success = False
            oResult.ErrorContext = oSQLReply.ErrorContext
            Return oResult
          End If
        End If

        ' GetCreateSQLite can return several statements. They run in order and stop at the first
        ' failure, so a half-built table is reported, not hidden.
        Dim oSQLs As List(Of String) = IssueKnownModel.GetCreateSQLite(UseMasterDatabase)

        For Each oSQL As String In oSQLs
          Dim oCreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(oSQL, oConnection.Connection)
          If Not oCreateReply.Success Then
            oResult.Success = False
            oResult.ErrorContext = oCreateReply.ErrorContext
            Return oResult
          End If
        Next

        oResult.ReplyObject = False
      End If

    End Using

    Return oResult
  End Function

  ''' <summary>
  ''' Maps one reader row to a lookup model by column name, so any query passed here must return the
  ''' IssueKnown, IssueDsc, IssueFullDsc, Status, DateCreated, DateExpected, DateResolved, DateRead
  ''' and Archive columns. IssueKnown is stored as text and parsed back to a Guid, which throws if
  ''' the text is not a valid Guid.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKIssueKnownModel
    Dim oModel As New LKIssueKnownModel
    oModel.IssueKnown = Guid.Parse(CStr(sdr("IssueKnown")))
    oModel.IssueDsc = sdr("IssueDsc")
    oModel.IssueFullDsc = sdr("IssueFullDsc")
    oModel.Status = sdr("Status")
    oModel.DateCreated = sdr("DateCreated")
    ' The three optional dates use ReadSQLiteNullable so a database null becomes an empty Date?
    ' and is not cast directly.
    oModel.DateExpected = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateExpected"), "DateTime")
    oModel.DateResolved = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateResolved"), "DateTime")
    oModel.DateRead = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateRead"), "DateTime")
    oModel.Archive = sdr("Archive")
    Return oModel
  End Function

  ''' <summary>
  ''' Returns the select with no where or order clause, so callers such as IssueKnownLookupAsync can
  ''' append their own filter and sort.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If
    Return "Select * from " & oTableName & ""
  End Function

#End Region

  Protected Overrides Function IsSharedTable() As Boolean
    Return True
  End Function

#Region "Updates the local database from the calling client. Not the server."
  ''' <summary>
  ''' Upserts each model into the local table inside one transaction. A row whose key already exists
  ''' is updated, any other is inserted. The first failing model returns at once without Commit, and
  ''' disposing the uncommitted transaction rolls back the models already written, so the list is
  ''' stored whole or not at all.
  ''' </summary>
  Public Async Function UpdateIssueKnownListToSyncAsync(RecordInSync As Boolean, IssueKnownModels As List(Of IssueKnownModel)) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext

    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If

    Using oConnection As New DatabaseConnection()
      ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so SQLite
      ' takes the write lock at the first write rather than at once.
      Using oTransaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
        ' The three commands are built once and reused for every model, which is why each pass
        ' clears their parameters before adding new ones.
        Dim oCheckCommand As New SqliteCommand("Select [IssueKnown] from " & oTableName & " where IssueKnown = @IssueKnown", oConnection.Connection, oTransaction)
        oCheckCommand.CommandType = Data.CommandType.Text
        Dim oUpdateCommand As New SqliteCommand($"Update {oTableName} Set [IssueKnown] = @IssueKnown,[IssueDsc] = @IssueDsc,[IssueFullDsc] = @IssueFullDsc,[Status] = @Status,[DateCreated] = @DateCreated,[DateExpected] = @DateExpected,[DateResolved] = @DateResolved,[DateRead] = @DateRead,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [IssueKnown]= @IssueKnown", oConnection.Connection, oTransaction)
        oUpdateCommand.CommandType = Data.CommandType.Text
        Dim oInsertCommand As New SqliteCommand($"Insert into {oTableName}([IssueKnown],[IssueDsc],[IssueFullDsc],[Status],[DateCreated],[DateExpected],[DateResolved],[DateRead],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@IssueKnown,@IssueDsc,@IssueFullDsc,@Status,@DateCreated,@DateExpected,@DateResolved,@DateRead,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", oConnection.Connection, oTransaction)
        oInsertCommand.CommandType = Data.CommandType.Text
        Try
          For Each oModel As IssueKnownModel In IssueKnownModels
            Dim oIsUpdate As Boolean = False
            ' Guids are written and compared as their default hyphenated text, so the check,
            ' update, insert and delete methods must all use ToString the same way to match rows.
            oCheckCommand.Parameters.Clear()
            oCheckCommand.Parameters.AddWithValue("@IssueKnown", oModel.IssueKnown.ToString)
            Try
              Using oSDR As SqliteDataReader = Await oCheckCommand.ExecuteReaderAsync
                ' Any returned row marks the key as present. Reading to the end also lets the
                ' reader close cleanly before the next command runs on the connection.
                Do While oSDR.Read
                  oIsUpdate = True
                Loop
              End Using
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
              oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCheckCommand)
              Return oResult
            End Try

            If oIsUpdate Then
              'update
              oUpdateCommand.Parameters.Clear()
              Try
                oUpdateCommand.Parameters.AddWithValue("@IssueKnown", oModel.IssueKnown.ToString)
                oUpdateCommand.Parameters.AddWithValue("@IssueDsc", oModel.IssueDsc)
                oUpdateCommand.Parameters.AddWithValue("@IssueFullDsc", oModel.IssueFullDsc)
                oUpdateCommand.Parameters.AddWithValue("@Status", oModel.Status)
                ' DateCreated is converted to local time and written as text with millisecond
                ' precision. The fixed yyyy-MM-dd HH:mm:ss.fff layout keeps text order the same as
                ' time order.
                oUpdateCommand.Parameters.AddWithValue("@DateCreated", $"{oModel.DateCreated.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                oUpdateCommand.Parameters.AddWithValue("@DateExpected", CoreFunctions.SetSQLiteNullable(oModel.DateExpected, "DateTime"))
                oUpdateCommand.Parameters.AddWithValue("@DateResolved", CoreFunctions.SetSQLiteNullable(oModel.DateResolved, "DateTime"))
                oUpdateCommand.Parameters.AddWithValue("@DateRead", CoreFunctions.SetSQLiteNullable(oModel.DateRead, "DateTime"))
                oUpdateCommand.Parameters.AddWithValue("@Archive", oModel.Archive)
                ' RecordInSync True means the data came from the server: ModifiedDateTime is
                ' cleared and LastSyncDateTime is stamped now. False records a local edit:
                ' ModifiedDateTime is stamped now and the model's own LastSyncDateTime is kept.
                If RecordInSync Then
                  oUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  oUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  oUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  oUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{oModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If

                Await oUpdateCommand.ExecuteNonQueryAsync
              Catch ex As Exception
                oResult.Success = False
                oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oUpdateCommand)
                Return oResult
              End Try
            Else
              Try
                oInsertCommand.Parameters.Clear()
                oInsertCommand.Parameters.AddWithValue("@IssueKnown", oModel.IssueKnown.ToString)
                oInsertCommand.Parameters.AddWithValue("@IssueDsc", oModel.IssueDsc)
                oInsertCommand.Parameters.AddWithValue("@IssueFullDsc", oModel.IssueFullDsc)
                oInsertCommand.Parameters.AddWithValue("@Status", oModel.Status)
                oInsertCommand.Parameters.AddWithValue("@DateCreated", $"{oModel.DateCreated.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                oInsertCommand.Parameters.AddWithValue("@DateExpected", CoreFunctions.SetSQLiteNullable(oModel.DateExpected, "DateTime"))
                oInsertCommand.Parameters.AddWithValue("@DateResolved", CoreFunctions.SetSQLiteNullable(oModel.DateResolved, "DateTime"))
                oInsertCommand.Parameters.AddWithValue("@DateRead", CoreFunctions.SetSQLiteNullable(oModel.DateRead, "DateTime"))
                oInsertCommand.Parameters.AddWithValue("@Archive", oModel.Archive)
                If RecordInSync Then
                  oInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  oInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  oInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  oInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{oModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If

                ' Inserted rows always get RecordDeleted 0 from the SQL text itself, so a fresh
                ' insert is never hidden from the lookups.
                Await oInsertCommand.ExecuteNonQueryAsync
              Catch ex As Exception
                oResult.Success = False
                oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
                oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oInsertCommand)
                Return oResult
              End Try
            End If
          Next
        Catch ex As Exception
          oResult.Success = False
          oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
          oResult.ErrorContext.AdditionalInformation = "Connection String : " & oConnection.Connection.ConnectionString
          Return oResult
        End Try
        oTransaction.Commit()
      End Using

    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' With RecordInSync True the row is removed physically. Otherwise it is only flagged
  ''' RecordDeleted = 1, so the lookups hide it while the row stays in the table.
  ''' </summary>
  Public Async Function DeleteIssueKnownToSyncAsync(RecordInSync As Boolean, IssueKnown As Guid) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext

    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If

    Using oConnection As New DatabaseConnection
      Using oTransaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
        If RecordInSync Then
          Dim oSqlliteCommand As New SqliteCommand("Delete from " & oTableName & " where [IssueKnown] = @IssueKnown", oConnection.Connection, oTransaction)
          Using oSQLLiteCommand
            oSqlliteCommand.CommandType = Data.CommandType.Text
            Try
              oSqlliteCommand.Parameters.AddWithValue("@IssueKnown", IssueKnown.ToString)
              Await oSqlliteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
              oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSqlliteCommand)
            End Try

          End Using
        Else
          Dim oSqlliteCommand As New SqliteCommand("Update " & oTableName & " Set RecordDeleted = 1 where [IssueKnown] = @IssueKnown", oConnection.Connection, oTransaction)
          Using oSQLLiteCommand
            oSqlliteCommand.CommandType = Data.CommandType.Text
            Try
              oSqlliteCommand.Parameters.AddWithValue("@IssueKnown", IssueKnown.ToString)
              Await oSqlliteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
              oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSqlliteCommand)
            End Try
          End Using
        End If

        ' Commit runs after either branch whether or not the command failed. A caught failure
        ' reaches the caller only through Success and ErrorContext on the result.
        oTransaction.Commit()
      End Using
    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' Applies the same delete-or-flag rule as DeleteIssueKnownToSyncAsync to many keys with one
  ''' statement. The keys are joined into a quoted, comma-separated In list. Two Guids give 'a','b',
  ''' and an empty list gives In (), which SQLite accepts as matching no row.
  ''' </summary>
  Public Async Function DeleteIssueKnownListToSyncAsync(RecordInSync As Boolean, syncIssueKnownGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim oResult As New ServerReplyContext

    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If

    Dim oinStatement As String = ""
    For Each oGuid As Guid In syncIssueKnownGuids
      If oinStatement <> "" Then
        oinStatement = oinStatement & ","
      End If
      ' The Guid text inside quotes must match the stored ToString form of IssueKnown, or no row
      ' matches.
      oinStatement = oinStatement & "'" & oGuid.ToString & "'"
    Next

    Using oConnection As New DatabaseConnection
      Using oTransaction As SqliteTransaction = oConnection.Connection.BeginTransaction(True)
        If RecordInSync Then
          Dim oSqlliteCommand As New SqliteCommand("Delete from " & oTableName & " where [IssueKnown] In (" & oinStatement & ")", oConnection.Connection, oTransaction)
          Using oSQLLiteCommand
            oSqlliteCommand.CommandType = Data.CommandType.Text
            Try
              Await oSqlliteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
              oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSqlliteCommand)
            End Try

          End Using
        Else
          Dim oSqlliteCommand As New SqliteCommand("Update " & oTableName & " Set RecordDeleted = 1 where [IssueKnown] In (" & oinStatement & ")", oConnection.Connection, oTransaction)
          Using oSQLLiteCommand
            oSqlliteCommand.CommandType = Data.CommandType.Text
            Try
              Await oSqlliteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
              oResult.Success = False
              oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
              oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oSqlliteCommand)
            End Try
          End Using
        End If

        oTransaction.Commit()
      End Using
    End Using
    Return oResult
  End Function
#End Region


#Region "Lookup"
  ''' <summary>
  ''' Returns lookup models for rows with RecordDeleted = 0. An optional Predicate is wrapped in
  ''' parentheses and ANDed with that filter, so any OR inside it cannot bypass the deleted check.
  ''' If the query fails, ModelList is left unset and Success is False.
  ''' </summary>
  Public Async Function IssueKnownLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKIssueKnownModel))
    Dim oResult As New ServerLKModelListReplyContext(Of LKIssueKnownModel)
    Dim oLookupList As New List(Of LKIssueKnownModel)

    Dim oSQL As String
    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If
    oSQL = ""
    Dim oSort As String = GetLookupListSortOrder()
    ' The base sort order wins when it is not empty. Otherwise rows sort by IssueDsc. With no
    ' predicate the query becomes Select * from tblIssueKnown where tblIssueKnown.RecordDeleted =
    ' 0 order by tblIssueKnown.IssueDsc.
    If oSort = "" Then oSort = "order by " & oTableName & ".IssueDsc"
    oSQL = LookupSQL()
    If Predicate = "" Then
      oSQL = oSQL & " where " & oTableName & ".RecordDeleted = 0 " & oSort & ""
    Else
      oSQL = oSQL & " where (" & Predicate & ") and " & oTableName & ".RecordDeleted = 0 " & oSort & ""
    End If


    Using oConnection As New DatabaseConnection
      Using oCommand As New SqliteCommand(oSQL, oConnection.Connection)
        Try
          oCommand.CommandType = Data.CommandType.Text
          Using oSDR As SqliteDataReader = Await oCommand.ExecuteReaderAsync
            Do While oSDR.Read
              oLookupList.Add(ReadLookup(oSDR))
            Loop
          End Using

          oResult.ModelList = oLookupList
        Catch ex As Exception
          oResult.Success = False
          oResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString())
          oResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCommand)
        End Try
      End Using
    End Using
    Return oResult
  End Function

  ''' <summary>
  ''' Reuses IssueKnownLookupAsync with a key predicate, so a soft-deleted or missing record gives a
  ''' successful reply whose Model is Nothing.
  ''' </summary>
  Public Async Function IssueKnownLookupItemAsync(IssueKnown As Guid) As Task(Of ServerLKModelReplyContext(Of LKIssueKnownModel))
    Dim oResult As New ServerLKModelReplyContext(Of LKIssueKnownModel)
    Dim oTableName As String = "tblIssueKnown"
    If UseMasterDatabase Then
      oTableName = oTableName & "Master"
    End If
    ' The column is qualified with the same table name LookupSQL selects from, and the Guid is
    ' formatted as its default text, which is how the ToSync methods store it.
    Dim oLookupReply As ServerLKModelListReplyContext(Of LKIssueKnownModel) = Await IssueKnownLookupAsync(String.Format(oTableName & ".IssueKnown = '{0}'", IssueKnown))
    If oLookupReply.Success Then
      oResult.Model = oLookupReply.ModelList.FirstOrDefault
    Else
      oResult.SetError(oLookupReply.ErrorContext, "")
    End If
    Return oResult
  End Function
#End Region


#Region "Sync"
  ''' <summary>
  ''' Pages through the server list by Offset and Take, 10000 rows by default. Archived records are
  ''' left out unless IncludeArchive is True.
  ''' </summary>
  Public Async Function GetIssueKnownModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of IssueKnownModel))
    Dim oParameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of IssueKnownModel)("IssueKnown/GetIssueKnownModelList", oParameters).ConfigureAwait(False)
  End Function

  Public Async Function GetIssueKnownModelAsync(IssueKnown As Guid) As Task(Of ServerModelReplyContext(Of IssueKnownModel))
    Dim oParameters As String = $"IssueKnown={IssueKnown}"
    Return Await GetModelAsync(Of IssueKnownModel)("IssueKnown", oParameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only after the server reports success, so a failed send leaves the model
  ''' marked as changed for a later retry.
  ''' </summary>
  Public Async Function UpdateIssueKnownModelAsync(IssueKnownModel As IssueKnownModel) As Task(Of ServerReplyContext)
    Dim oResult As ServerReplyContext = Await UpdateModelAsync(Of IssueKnownModel)("IssueKnown", IssueKnownModel).ConfigureAwait(False)
    If oResult.Success Then
      IssueKnownModel.AcceptAllChanges()
    End If
    Return oResult
  End Function

  Public Async Function UpdateIssueKnownModelListAsync(IssueKnownModels As List(Of IssueKnownModel)) As Task(Of ServerReplyContext)
    ' An empty input returns a default reply without calling the server. A non-empty input is
    ' filtered to added, modified or deleted models. For example, three models with one modified
    ' send one, and a list with no changes still calls UpdateModelListAsync with an empty list.
    If IssueKnownModels.Count > 0 Then
      Dim oModels As List(Of IssueKnownModel) = IssueKnownModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim oResult As ServerReplyContext = Await UpdateModelListAsync(Of IssueKnownModel)("IssueKnown", oModels).ConfigureAwait(False)
      If oResult.Success Then
        For Each oModel As IssueKnownModel In oModels
          oModel.AcceptAllChanges()
        Next
      End If
      Return oResult
    Else
      Return New ServerReplyContext
    End If
  End Function

  ''' <summary>
  ''' Passes every paging and filter argument straight to the base GetToSyncAsync under the
  ''' IssueKnown route, so the paging and splitting rules live there.
  ''' </summary>
  Public Async Function GetIssueKnownToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of IssueKnownModel))
    Return Await GetToSyncAsync(Of IssueKnownModel)("IssueKnown", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Wraps the single model in a list so one record follows the same transaction, upsert and
  ''' timestamp rules as a batch.
  ''' </summary>
  Public Async Function UpdateIssueKnownToSyncAsync(RecordInSync As Boolean, IssueKnownModel As IssueKnownModel) As Task(Of ServerReplyContext)
    Return Await UpdateIssueKnownListToSyncAsync(RecordInSync, New List(Of IssueKnownModel) From {IssueKnownModel})
  End Function
#End Region


End Class
