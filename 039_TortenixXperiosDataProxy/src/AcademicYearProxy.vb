' Gives one place to reach academic year records, both in a local SQLite table and on a remote
' API. The table is tblAcademicYear, or tblAcademicYearMaster when UseMasterDatabase is set.
' ValidateLocalTable builds or rebuilds that table, and the local methods then read and write it.
' The sync methods insert, update or delete rows inside a transaction. Every change is stamped
' through ModifiedDateTime and LastSyncDateTime, so a row is either in step with the server or
' holding a pending local edit. The remote methods build query-string parameters and pass them to
' the base class helpers, which return typed reply contexts.
Option Strict On
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums

''' <summary>
''' Each local method reads UseMasterDatabase at call time to choose the table suffix, so the
''' constructors decide which table an instance uses.
''' </summary>
Public Class AcademicYearProxy
  Inherits TortenixBaseProxy

#Region "Constructors"

  ''' <summary>
  ''' Sets nothing itself, so the master flag, API key and API service choice all keep the base
  ''' class defaults.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean overload, so
  ''' callers switching overloads change which API service is used.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' No API key is assigned here, so APIKey keeps whatever value the base class holds.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#End Region

#Region "Validation Functions"

  ''' <summary>
  ''' Makes sure the local table exists at the expected schema version. ReplyObject is True when the
  ''' table was already current, and False when it was just created or rebuilt. Success is False
  ''' when any step fails. For example, a stored version of 2 with the table present drops and
  ''' recreates it and returns False, while version 3 with the table present does nothing and
  ''' returns True.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

    Dim src As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' When the create SQL in GetCreateSQLite changes, this number must change with it, or existing
    ' local tables at the old shape are kept as they are.
    Dim ExpectedLocalObjectVersionNo As Integer = 3
    Dim TableName As String = "tblAcademicYear"

    ' The master variant is a separate table, so each check and any drop or create targets only
    ' the one chosen table.
    If Me.UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using dbConnection As New DatabaseConnection
      'Table exists
      'Check the version number and compare against the current version
      'If table needs updating, then drop the table
      'Now create table

      Dim ObjectVersionNoResponse As ServerObjectReplyContext(Of Integer) =
        LocalDatabase.GetLocalObjectVersionNo(TableName, dbConnection.Connection)

      ' A failed version lookup is passed on as a Boolean reply carrying that failure's error,
      ' with ReplyObject False.
      If Not ObjectVersionNoResponse.Success Then
        src = ObjectVersionNoResponse.AsServerObjectReplyContext(Of Boolean)(False)
        Return src
      End If

      Dim TableExistsResponse As ServerObjectReplyContext(Of Boolean) =
        LocalDatabase.TableExists(TableName, dbConnection.Connection)

      ' The existence reply is returned as it is, so the caller gets its Success and ErrorContext
      ' directly.
      If Not TableExistsResponse.Success Then
        Return TableExistsResponse
      End If

      'If table has previously been created but the object version no is incorrect then drop table
      If ObjectVersionNoResponse.ReplyObject <> ExpectedLocalObjectVersionNo OrElse TableExistsResponse.ReplyObject = False Then

        ' This branch runs when the version differs or the table is missing; a missing table skips
        ' the drop and goes straight to create.
        If TableExistsResponse.ReplyObject Then
          Dim DropTableResponse As ServerReplyContext =
            LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbConnection.Connection)

          If Not DropTableResponse.Success Then
            src.Success = DropTableResponse.Success
            src.ErrorContext = DropTableResponse.ErrorContext
            Return src
          End If

        End If

        ' The create statements run one at a time in list order, and the first failure returns at
        ' once, so later statements in the list are not run.
        Dim sqlList As List(Of String) = AcademicYearModel.GetCreateSQLite(UseMasterDatabase)
        For Each sql As String In sqlList
          Dim CreateResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbConnection.Connection)
          If Not CreateResponse.Success Then
            src.Success = CreateResponse.Success
            src.ErrorContext = CreateResponse.ErrorContext
            Return src
          End If
        Next
        ' False tells the caller the table was built fresh in this call rather than found current.
        src.ReplyObject = False

      End If

    End Using

    Return src

  End Function

  ''' <summary>
  ''' Maps one row of the lookup query to a model and is called for each row by
  ''' AcademicYearLookupAsync. The key is stored as text and parsed with Guid.Parse, which throws on
  ''' text that is not a Guid. The four invoicing dates go through ReadSQLiteNullable and are cast
  ''' to Date?. The other columns are cast directly, so those columns are expected to hold non-null
  ''' values.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAcademicYearModel
    Return New LKAcademicYearModel() With
      {
        .AcademicYear = Guid.Parse(CType((sdr("AcademicYear")), String)),
        .AcademicYearDsc = CType((sdr("AcademicYearDsc")), String),
        .AcademicYearNo = CType((sdr("AcademicYearNo")), Integer),
        .DefaultFirstSession = CType((sdr("DefaultFirstSession")), Date),
        .DefaultSessions = CType((sdr("DefaultSessions")), Byte),
        .OpenSchedule = CType((sdr("OpenSchedule")), Boolean),
        .OpenProgression = CType((sdr("OpenProgression")), Boolean),
        .OpenOrganisationInvoicing = CType(CoreFunctions.ReadSQLiteNullable(Of Date)(CType(sdr("OpenOrganisationInvoicing"), Object), "DateTime"), Date?),
        .OpenIndividualInvoicing = CType(CoreFunctions.ReadSQLiteNullable(Of Date)(CType(sdr("OpenIndividualInvoicing"), Object), "DateTime"), Date?),
        .OpenOrganisationApplicationInvoicing = CType(CoreFunctions.ReadSQLiteNullable(Of Date)(CType(sdr("OpenOrganisationApplicationInvoicing"), Object), "DateTime"), Date?),
        .OpenIndividualApplicationInvoicing = CType(CoreFunctions.ReadSQLiteNullable(Of Date)(CType(sdr("OpenIndividualApplicationInvoicing"), Object), "DateTime"), Date?),
        .Archive = CType((sdr("Archive")), Boolean)
      }
  End Function

  ''' <summary>
  ''' Returns only the bare select, such as "Select * from tblAcademicYearMaster".
  ''' AcademicYearLookupAsync appends the where and order by clauses, so this must stay free of any
  ''' trailing clause.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim TableName As String = "tblAcademicYear"
    If Me.UseMasterDatabase Then TableName &= "Master"
    Return "Select * from " & TableName & ""
  End Function

#End Region

#Region "Bespoke Functions"

  ''' <summary>
  ''' The financial year goes to the server as a query-string value, and ConfigureAwait(False)
  ''' resumes without returning to the caller's context.
  ''' </summary>
  Public Async Function SelectAcademicYearFromFinancialYearAsync(FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of AcademicYear_SelectAcademicYearFromFinancialYearModel))
    Dim Parameters = $"FinancialYear={FinancialYear}"
    Return Await Me.GetModelListAsync(Of AcademicYear_SelectAcademicYearFromFinancialYearModel)("AcademicYear/SelectAcademicYearFromFinancialYear", Parameters).ConfigureAwait(False)
  End Function


#End Region

#Region "SQLite Functions"

  ''' <summary>
  ''' Wraps the single model in a list, so one record gets exactly the same upsert and transaction
  ''' handling as a batch.
  ''' </summary>
  Public Async Function UpdateAcademicYearToSyncAsync(RecordInSync As Boolean, AcademicYearModel As AcademicYearModel) As Task(Of ServerReplyContext)
    Return Await UpdateAcademicYearListToSyncAsync(RecordInSync, New List(Of AcademicYearModel) From {AcademicYearModel})
  End Function

  ''' <summary>
  ''' Upserts each model in turn. A select on the key decides between update and insert. With
  ''' RecordInSync True, ModifiedDateTime becomes NULL and LastSyncDateTime becomes now, marking the
  ''' row as matching the server. With False, ModifiedDateTime becomes now and LastSyncDateTime
  ''' keeps the model's value, marking a pending local change. An empty list skips the loop and
  ''' commits nothing.
  ''' </summary>
  Public Async Function UpdateAcademicYearListToSyncAsync(RecordInSync As Boolean, AcademicYearModels As List(Of AcademicYearModel)) As Task(Of ServerReplyContext)

    Dim DBReply As New ServerReplyContext
    Dim TableName As String = "tblAcademicYear"
    If Me.UseMasterDatabase Then TableName &= "Master"

    Using dbConnection As New DatabaseConnection
      ' In Microsoft.Data.Sqlite the True argument asks for a deferred transaction, so locks are
      ' taken when the first statement needs them.
      Using DBTrans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)

        ' The three commands are built once per call and reused for every model, with their
        ' parameters cleared before each use.
        Dim sqlGetUpdateCmd As New SqliteCommand("Select [AcademicYear] from " & TableName & " where AcademicYear = @AcademicYear", dbConnection.Connection, DBTrans)
        sqlGetUpdateCmd.CommandType = CommandType.Text

        Dim sqlUpdateCmd As New SqliteCommand("Update " & TableName & " Set [AcademicYear] = @AcademicYear,[AcademicYearDsc] = @AcademicYearDsc,[AcademicYearNo] = @AcademicYearNo,[DefaultFirstSession] = @DefaultFirstSession,[DefaultSessions] = @DefaultSessions,[OpenSchedule] = @OpenSchedule,[OpenProgression] = @OpenProgression,[OpenOrganisationInvoicing] = @OpenOrganisationInvoicing,[OpenIndividualInvoicing] = @OpenIndividualInvoicing,[OpenOrganisationApplicationInvoicing] = @OpenOrganisationApplicationInvoicing,[OpenIndividualApplicationInvoicing] = @OpenIndividualApplicationInvoicing,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AcademicYear]= @AcademicYear", dbConnection.Connection, DBTrans)
        sqlUpdateCmd.CommandType = CommandType.Text

        ' RecordDeleted is fixed at 0 only on insert. The update never touches it, so a row
        ' already marked deleted stays marked after an update.
        Dim sqlInsertCmd As New SqliteCommand("Insert into " & TableName & "([AcademicYear],[AcademicYearDsc],[AcademicYearNo],[DefaultFirstSession],[DefaultSessions],[OpenSchedule],[OpenProgression],[OpenOrganisationInvoicing],[OpenIndividualInvoicing],[OpenOrganisationApplicationInvoicing],[OpenIndividualApplicationInvoicing],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AcademicYear,@AcademicYearDsc,@AcademicYearNo,@DefaultFirstSession,@DefaultSessions,@OpenSchedule,@OpenProgression,@OpenOrganisationInvoicing,@OpenIndividualInvoicing,@OpenOrganisationApplicationInvoicing,@OpenIndividualApplicationInvoicing,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConnection.Connection, DBTrans)
        sqlInsertCmd.CommandType = CommandType.Text

        Try
          For Each m As AcademicYearModel In AcademicYearModels

            Dim ItemFound As Boolean = False
            ' Clearing first stops the previous model's key being sent alongside this one's.
            sqlGetUpdateCmd.Parameters.Clear()
            sqlGetUpdateCmd.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)

            Try
              Using GetUpdateReader As SqliteDataReader = Await sqlGetUpdateCmd.ExecuteReaderAsync
                ' Only whether a row exists matters, so the loop stops at the first row found.
                While GetUpdateReader.Read
                  ItemFound = True
                  Exit While
                End While
              End Using
            Catch e As Exception
              DBReply.Success = False
              DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              ' DocumentSQLiteCommand records the command that failed, so the error shows which
              ' key was being looked up.
              DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlGetUpdateCmd)
              Return DBReply
            End Try

            If ItemFound Then
              'Update
              'Prepare for SQLite Update
              sqlUpdateCmd.Parameters.Clear()
              Try
                sqlUpdateCmd.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                sqlUpdateCmd.Parameters.AddWithValue("@AcademicYearDsc", m.AcademicYearDsc)
                sqlUpdateCmd.Parameters.AddWithValue("@AcademicYearNo", m.AcademicYearNo)
                ' ToLocalTime converts before formatting. A Utc value of 08:00 on a machine at
                ' UTC+1 is stored as "09:00:00.000" with its date in yyyy-MM-dd form. A value
                ' whose Kind is already Local is formatted unchanged.
                sqlUpdateCmd.Parameters.AddWithValue("@DefaultFirstSession", $"{m.DefaultFirstSession.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                sqlUpdateCmd.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                sqlUpdateCmd.Parameters.AddWithValue("@OpenSchedule", m.OpenSchedule)
                sqlUpdateCmd.Parameters.AddWithValue("@OpenProgression", m.OpenProgression)
                ' The nullable invoicing dates go through SetSQLiteNullable with the "DateTime"
                ' hint, the write-side partner of ReadSQLiteNullable in ReadLookup.
                sqlUpdateCmd.Parameters.AddWithValue("@OpenOrganisationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationInvoicing, "DateTime"))
                sqlUpdateCmd.Parameters.AddWithValue("@OpenIndividualInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualInvoicing, "DateTime"))
                sqlUpdateCmd.Parameters.AddWithValue("@OpenOrganisationApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationApplicationInvoicing, "DateTime"))
                sqlUpdateCmd.Parameters.AddWithValue("@OpenIndividualApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualApplicationInvoicing, "DateTime"))
                sqlUpdateCmd.Parameters.AddWithValue("@Archive", m.Archive)
                ' This flag is the only thing that separates a server-confirmed write from a local
                ' edit waiting to sync.
                If RecordInSync Then
                  sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  ' Keeping the model's own LastSyncDateTime means a local edit does not move the
                  ' time of the last real sync.
                  sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If

                'Execute SQLite update
                Await sqlUpdateCmd.ExecuteNonQueryAsync
              Catch e As Exception
                DBReply.Success = False
                DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdateCmd)
                Return DBReply
              End Try

            Else
              'Insert
              Try
                ' The insert binds the same values as the update, so any column added to one
                ' statement has to be added and bound in the other as well.
                sqlInsertCmd.Parameters.Clear()
                sqlInsertCmd.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                sqlInsertCmd.Parameters.AddWithValue("@AcademicYearDsc", m.AcademicYearDsc)
                sqlInsertCmd.Parameters.AddWithValue("@AcademicYearNo", m.AcademicYearNo)
                sqlInsertCmd.Parameters.AddWithValue("@DefaultFirstSession", $"{m.DefaultFirstSession.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                sqlInsertCmd.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                sqlInsertCmd.Parameters.AddWithValue("@OpenSchedule", m.OpenSchedule)
                sqlInsertCmd.Parameters.AddWithValue("@OpenProgression", m.OpenProgression)
                sqlInsertCmd.Parameters.AddWithValue("@OpenOrganisationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationInvoicing, "DateTime"))
                sqlInsertCmd.Parameters.AddWithValue("@OpenIndividualInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualInvoicing, "DateTime"))
                sqlInsertCmd.Parameters.AddWithValue("@OpenOrganisationApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationApplicationInvoicing, "DateTime"))
                sqlInsertCmd.Parameters.AddWithValue("@OpenIndividualApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualApplicationInvoicing, "DateTime"))
                sqlInsertCmd.Parameters.AddWithValue("@Archive", m.Archive)
                If RecordInSync Then
                  sqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  sqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                Else
                  sqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                  sqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                End If

                'Build up transaction
                Await sqlInsertCmd.ExecuteNonQueryAsync
              Catch e As Exception
                DBReply.Success = False
                DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsertCmd)
                Return DBReply
              End Try

            End If

          Next
        Catch e As Exception
          DBReply.Success = False
          DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          ' This outer handler catches failures outside the three command blocks, so it records
          ' the connection string rather than a command.
          DBReply.ErrorContext.AdditionalInformation = "Connection String : " & dbConnection.Connection.ConnectionString
          Return DBReply
        End Try

        ' If an update or insert fails, or the outer catch runs, the method returns before this line, so
        ' disposing the uncommitted transaction rolls back every row written earlier in this call.
        DBTrans.Commit()

      End Using
    End Using

    Return DBReply

  End Function

  ''' <summary>
  ''' Removes one record. With RecordInSync True the row is deleted outright. With False it is only
  ''' flagged RecordDeleted = 1, so the row stays for a later sync and the lookups, which filter on
  ''' RecordDeleted = 0, stop returning it.
  ''' </summary>
  Public Async Function DeleteAcademicYearToSyncAsync(RecordInSync As Boolean, AcademicYear As Guid) As Task(Of ServerReplyContext)

    Dim DBReply As New ServerReplyContext

    Dim TableName As String = "tblAcademicYear"
    If Me.UseMasterDatabase Then TableName &= "Master"

    Using dbConnection As New DatabaseConnection
      Using DBTrans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)

        If RecordInSync Then

          'Execute SQLite delete
          Using SqliteCommand As New SqliteCommand("Delete from " & TableName & " where [AcademicYear] = @AcademicYear", dbConnection.Connection, DBTrans)
            SqliteCommand.CommandType = CommandType.Text
            Try
              ' The key is bound as Guid text, the same form the upsert stores, so the where
              ' clause matches rows written by UpdateAcademicYearListToSyncAsync.
              SqliteCommand.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString)
              Await SqliteCommand.ExecuteNonQueryAsync
            Catch e As Exception
              DBReply.Success = False
              DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommand)
            End Try
          End Using

        Else

          'Execute SQLite update
          Using SqliteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AcademicYear] = @AcademicYear", dbConnection.Connection, DBTrans)
            SqliteCommand.CommandType = CommandType.Text
            Try
              SqliteCommand.Parameters.AddWithValue("@AcademicYear", AcademicYear.ToString)
              Await SqliteCommand.ExecuteNonQueryAsync
            Catch e As Exception
              DBReply.Success = False
              DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommand)
            End Try
          End Using

        End If

        DBTrans.Commit()

      End Using
    End Using

    Return DBReply

  End Function

  ''' <summary>
  ''' Does the same as DeleteAcademicYearToSyncAsync for many keys in one statement. The keys are
  ''' built into a quoted In list rather than bound as parameters.
  ''' </summary>
  Public Async Function DeleteAcademicYearListToSyncAsync(RecordInSync As Boolean, syncAcademicYearGuids As List(Of Guid)) As Task(Of ServerReplyContext)

    Dim DBReply As New ServerReplyContext

    Dim TableName As String = "tblAcademicYear"
    If Me.UseMasterDatabase Then TableName &= "Master"

    Dim deleteList As String = ""
    ' Each Guid is written in the same text form the upsert stores and quoted. Two keys a and b
    ' give "'a','b'", with a comma only between items.
    For Each gd As Guid In syncAcademicYearGuids
      If deleteList <> "" Then deleteList &= ","
      deleteList &= "'" & gd.ToString & "'"
    Next

    Using dbConnection As New DatabaseConnection
      Using DBTrans As SqliteTransaction = dbConnection.Connection.BeginTransaction(True)

        ' The hard delete and the soft-delete flag follow the same rule as the single-record
        ' method.
        If RecordInSync Then

          'Execute SQLite delete
          Using SqliteCommand As New SqliteCommand("Delete from " & TableName & " where [AcademicYear] In (" & deleteList & ")", dbConnection.Connection, DBTrans)
            SqliteCommand.CommandType = CommandType.Text
            Try
              Await SqliteCommand.ExecuteNonQueryAsync
            Catch e As Exception
              DBReply.Success = False
              DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommand)
            End Try
          End Using

        Else

          'Execute SQLite update
          Using SqliteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AcademicYear] In (" & deleteList & ")", dbConnection.Connection, DBTrans)
            SqliteCommand.CommandType = CommandType.Text
            Try
              Await SqliteCommand.ExecuteNonQueryAsync
            Catch e As Exception
              DBReply.Success = False
              DBReply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              DBReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommand)
            End Try
          End Using

        End If

        DBTrans.Commit()

      End Using
    End Using

    Return DBReply

  End Function

#End Region

#Region "Bespoke Lookups"

  ''' <summary>
  ''' Builds the lookup SQL as LookupSQL, then a where clause, then an order by. It runs the SQL and
  ''' maps each row through ReadLookup. The predicate is wrapped in brackets, so "A or B" becomes
  ''' "where (A or B) and tblAcademicYear.RecordDeleted = 0" and an or in it cannot get past the
  ''' deleted-row filter. Predicates should name columns with the table prefix, as the lookup
  ''' helpers below do.
  ''' </summary>
  Public Async Function AcademicYearLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearModel))

    Dim Reply As New ServerLKModelListReplyContext(Of LKAcademicYearModel)
    Dim LKAcademicYear As New List(Of LKAcademicYearModel)
    Dim TableName As String = "tblAcademicYear"
    If Me.UseMasterDatabase Then TableName &= "Master"
    Dim sql As String = ""
    ' A sort order from the base class takes priority; when it is empty the list is ordered by
    ' description.
    Dim OrderBy As String = Me.GetLookupListSortOrder()
    If OrderBy = "" Then OrderBy = "order by " & TableName & ".AcademicYearDsc"

    sql = Me.LookupSQL
    If Predicate = "" Then
      sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
    Else
      sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
    End If

    Using dbConnection As New DatabaseConnection

      Using sqlCmd As New SqliteCommand(sql, dbConnection.Connection)
        Try
          sqlCmd.CommandType = CommandType.Text

          ' The reader is disposed before ModelList is set, so the list is complete when the reply
          ' is returned.
          Using sqlReader As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync

            While sqlReader.Read

              LKAcademicYear.Add(ReadLookup(sqlReader))

            End While

          End Using

          Reply.ModelList = LKAcademicYear
          Return Reply

        Catch e As Exception
          Reply.Success = False
          Reply.ErrorContext = ProxyHelper.GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          ' The failing SQL, including any predicate, is recorded so the built query can be seen.
          Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
          Return Reply
        End Try

      End Using

    End Using

  End Function

  ''' <summary>
  ''' Looks up one key by sending a predicate to AcademicYearLookupAsync. The Guid is written in
  ''' quotes in the same text form that is stored. Model is Nothing when no live row matches,
  ''' including when the row is only flagged deleted.
  ''' </summary>
  Public Async Function AcademicYearLookupItemAsync(AcademicYear As Guid) As Task(Of ServerLKModelReplyContext(Of LKAcademicYearModel))

    Dim Reply As New ServerLKModelReplyContext(Of LKAcademicYearModel)

    Dim TableName As String = If(Me.UseMasterDatabase, "tblAcademicYearMaster", "tblAcademicYear")
    Dim ListReply = Await Me.AcademicYearLookupAsync($"{TableName}.AcademicYear = '{AcademicYear}'")

    If ListReply.Success Then
      Reply.Model = ListReply.ModelList.FirstOrDefault()
    Else
      ' Only the error is copied across; Model is left unset on failure.
      Reply.SetError(ListReply.ErrorContext, "")
    End If

    Return Reply

  End Function

  ''' <summary>
  ''' Returns a list rather than one item, since nothing here limits a number to a single row. Rows
  ''' flagged deleted are excluded by the lookup.
  ''' </summary>
  Public Async Function AcademicYearLookupByAcademicYearNoAsync(AcademicYearNo As Integer) As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearModel))
    Dim TableName As String = If(Me.UseMasterDatabase, "tblAcademicYearMaster", "tblAcademicYear")
    Return Await Me.AcademicYearLookupAsync($"{TableName}.AcademicYearNo = '{AcademicYearNo}'")
  End Function

#End Region

#Region "Activate"

  ''' <summary>
  ''' Posts only the key to the server and makes no change to the local table.
  ''' </summary>
  Public Async Function ProgressAndDiariseAsync(AcademicYear As Guid) As Task(Of ServerReplyContext)
    Dim Parameters = $"AcademicYear={AcademicYear}"
    Return Await Me.PostAsync("AcademicYear/ProgressAndDiarise", Parameters).ConfigureAwait(False)
  End Function

#End Region

#Region "BE Partial Proxy"


  ''' <summary>
  ''' Offset and Take page the server list, starting at 0 and taking up to 10000 by default.
  ''' Booleans go into the query string as "True" or "False".
  ''' </summary>
  Public Async Function GetAcademicYearModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AcademicYearModel))
    Dim Parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await Me.GetModelListAsync(Of AcademicYearModel)("AcademicYear/GetAcademicYearModelList", Parameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The dependants mask is passed through unchanged as an integer.
  ''' </summary>
  Public Async Function GetAcademicYearModelAsync(AcademicYear As Guid, AcademicYearDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of AcademicYearModel))
    Dim Parameters = $"AcademicYear={AcademicYear}&AcademicYearDependantsMask={AcademicYearDependantsMask}"
    Return Await Me.GetModelAsync(Of AcademicYearModel)("AcademicYear", Parameters).ConfigureAwait(False)
  End Function

  Public Async Function GetAcademicYearModelListByAcademicYearNoAsync(AcademicYearNo As Integer, AcademicYearDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AcademicYearModel))
    Dim Parameters = $"AcademicYearNo={AcademicYearNo}&AcademicYearDependantsMask={AcademicYearDependantsMask}"
    Return Await Me.GetModelListAsync(Of AcademicYearModel)("AcademicYear/GetAcademicYearModelListByAcademicYearNo", Parameters).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only after a successful save, so a failed save keeps the model's change
  ''' tracking for a retry.
  ''' </summary>
  Public Async Function UpdateAcademicYearModelAsync(AcademicYearModel As AcademicYearModel) As Task(Of ServerReplyContext)
    Dim Reply = Await Me.UpdateModelAsync("AcademicYear", AcademicYearModel).ConfigureAwait(False)
    If Reply.Success Then AcademicYearModel.AcceptAllChanges()
    Return Reply
  End Function

  ''' <summary>
  ''' Only models that are added, modified or deleted are sent, and only those have their changes
  ''' accepted on success. An empty input returns a new reply without calling the server.
  ''' </summary>
  Public Async Function UpdateAcademicYearModelListAsync(AcademicYearModels As List(Of AcademicYearModel)) As Task(Of ServerReplyContext)
    If AcademicYearModels.Count > 0 Then
      Dim items = AcademicYearModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
      Dim Reply = Await Me.UpdateModelListAsync("AcademicYear", items).ConfigureAwait(False)
      If Reply.Success Then
        For Each item In items
          item.AcceptAllChanges()
        Next
      End If
      Return Reply
    Else
      Return New ServerReplyContext()
    End If
  End Function

  ''' <summary>
  ''' Passes every sync argument straight through to the base GetToSyncAsync, typed to
  ''' AcademicYearModel, so paging and the split mode are handled there.
  ''' </summary>
  Public Async Function GetAcademicYearToSyncAsync(
    LastSyncDateTime As DateTime,
    Offset As Integer,
    Take As Integer,
    CustomerID As Guid,
    Owner As Guid,
    SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AcademicYearModel))
    Return Await Me.GetToSyncAsync(Of AcademicYearModel)("AcademicYear", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

#End Region

End Class
