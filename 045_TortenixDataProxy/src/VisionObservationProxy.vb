' Keeps a local SQLite copy of vision observation records in step with a remote service, and
' offers lookups over that local copy. Every local-database entry point first calls
' ValidateLocalTable, which creates or rebuilds the plain or "Master" table when its recorded
' version is missing or stale. The sync methods then write server rows into that table or mark
' local rows as deleted. The lookup methods read back only rows whose RecordDeleted flag is 0. The
' server methods hand query strings or models to the base proxy's generic Get, List and Update
' calls.
Imports System.Data.Common
Imports System.Reflection
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' All SQL runs on LocalDatabase.LocalDatabaseConnection, and the table name is either
''' tblVisionObservation or tblVisionObservationMaster, chosen per call by the
''' UseMaster/UseMasterDatabase flag.
''' </summary>
Public Class VisionObservationProxy
    Inherits TortenixBaseProxy
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey member for the base proxy's server calls.
    ''' </summary>
    Public Sub New(APIKey As String)
      Me.APIKey = APIKey
    End Sub
#Region "Local database methods"


    ''' <summary>
    ''' Returns True when the table was already valid and False when it was just created or rebuilt;
    ''' the sync fetch passes this flag on to the base class. A table name is checked against
    ''' tblSyncTables at most once, because success adds it to ValidatedObjectList and later calls
    ''' skip straight to returning True.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
      Dim screc As New ServerObjectReplyContext(Of Boolean)
      screc.ReplyObject = True
      Dim cDatabaseTable As String = "tblVisionObservation"
      If UseMasterDatabase Then
        cDatabaseTable &= "Master"
      End If
      If Not LocalDatabase.ValidatedObjectList.Contains(cDatabaseTable) Then
        ' Schema version the table must match; raising it makes every existing local copy be
        ' dropped and recreated on its next validation.
        Dim cTableVersionNumber As Integer = 1
        Dim sorc As ServerObjectReplyContext(Of Integer)
        sorc = LocalDatabase.GetLocalObjectVersionNo(cDatabaseTable)
        If Not sorc.Success Then
          screc = sorc.AsServerObjectReplyContext(False)
          Return screc
        End If
        Dim tableExists As ServerObjectReplyContext(Of Boolean)
        tableExists = LocalDatabase.TableExists(cDatabaseTable)
        ' Both replies share the same generic type, so a failed existence check is returned as-is
        ' with its error.
        If Not tableExists.Success Then
          Return tableExists
        End If
        ' Example: stored version 0 with the table present leads to a drop, a create and an update
        ' of the tblSyncTables row to 1; version 1 with the table missing leads to a create only.
        If (sorc.ReplyObject <> cTableVersionNumber) OrElse (Not tableExists.ReplyObject) Then
          ' Dropping discards any local rows, including unsynced changes, before the table is
          ' recreated with the current columns.
          If tableExists.ReplyObject Then
            Dim src As ServerReplyContext
            src = LocalDatabase.ExecuteLocalSQL("Drop table " & cDatabaseTable & "")
            ' Every early return in this block leaves the name out of ValidatedObjectList, so the
            ' next call repeats the whole check.
            If Not src.Success Then
              screc.Success = False
              screc.ErrorContext = src.ErrorContext
              Return screc
            End If
          End If
          Dim sb As New StringBuilder
          sb.AppendLine("CREATE TABLE " & cDatabaseTable & "(")
          sb.AppendLine("  [VisionObservation] [text]  Not NULL Primary Key, ")
          sb.AppendLine("  [VisionObservationDsc] [nvarchar]  Not NULL, ")
          sb.AppendLine("  [Archive] [bit]  Not NULL, ")
          sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
          sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
          sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
          Dim csrc = LocalDatabase.ExecuteLocalSQL(sb.ToString)
          If Not csrc.Success Then
            screc.Success = False
            screc.ErrorContext = csrc.ErrorContext
            Return screc
          End If
          ' A version of -1 is taken to mean tblSyncTables has no row for this table yet, so one
          ' is inserted; any other stale version is overwritten in place.
          If sorc.ReplyObject = -1 Then
            csrc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & cDatabaseTable & "'," & cTableVersionNumber & ")")
            If Not csrc.Success Then
              screc.Success = False
              screc.ErrorContext = csrc.ErrorContext
              Return screc
            End If
          Else
            csrc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & cTableVersionNumber & " where TableName = '" & cDatabaseTable & "'")
            If Not csrc.Success Then
              screc.Success = False
              screc.ErrorContext = csrc.ErrorContext
              Return screc
            End If
          End If
          ' Signals to callers that the table is new and empty.
          screc.ReplyObject = False
        End If
        LocalDatabase.ValidatedObjectList.Add(cDatabaseTable & "")
      End If
      Return screc
    End Function
    ''' <summary>
    ''' Maps the reader's current row to a lookup model; the key column is stored as text, so
    ''' Guid.Parse throws if a stored value is not a valid GUID. The sync timestamp and
    ''' RecordDeleted columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationModel
      Dim m As New LKVisionObservationModel With {
        .VisionObservation = Guid.Parse(sdr("VisionObservation")),
        .VisionObservationDsc = sdr("VisionObservationDsc"),
        .Archive = sdr("Archive")
      }
      Return m
    End Function
    ''' <summary>
    ''' Returns a bare select with no where clause; both lookup methods append their own filter and
    ''' ordering to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
      Dim sys As String = "tblVisionObservation"
      If UseMasterDatabase Then
        sys &= "Master"
      End If
      Return "Select * from " & sys & ""
    End Function
#End Region
#Region "Server methods"
    ''' <summary>
    ''' The booleans and integers go into the query string through String.Format, so IncludeArchive
    ''' is sent as True or False, and Offset and Take page through the server list.
    ''' </summary>
    Public Async Function GetVisionObservationListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationModel))
      Dim ParameterList As String
      ParameterList = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
      Return Await MyBase.GetListAsync(Of VisionObservationModel)("VisionObservation/GetVisionObservationListAsync", ParameterList, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form as the only query parameter.
    ''' </summary>
    Public Async Function GetVisionObservationAsync(VisionObservation As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationModel))
      Dim ParameterList As String
      ParameterList = String.Format("VisionObservation={0}", VisionObservation)
      Return Await MyBase.GetAsync(Of VisionObservationModel)("VisionObservation", ParameterList, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Changes are accepted on the model only after the server reports success, so a failed update
    ''' leaves the model's pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateVisionObservationAsync(VisionObservationModel As VisionObservationModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
      Dim screc As ServerReplyContext
      screc = Await MyBase.UpdateAsync(Of VisionObservationModel)("VisionObservation", VisionObservationModel, UseMaster).ConfigureAwait(False)
      If screc.Success Then
        VisionObservationModel.AcceptAllChanges()
      End If
      Return screc
    End Function
#End Region
#Region "Local database synchronisation methods"

    ''' <summary>
    ''' The table is validated first so the base class receives the freshly-created flag; a
    ''' validation failure becomes an error reply carrying the same error context.
    ''' </summary>
    Public Async Function GetVisionObservationToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationModel))
      Dim slorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If slorc.Success Then
        Return Await MyBase.GetToSyncAsync(Of syncVisionObservationModel)("VisionObservation", slorc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
      Else
        Dim lrorc As New ServerLKModelListReplyContext(Of syncVisionObservationModel)
        lrorc.SetError(slorc.ErrorContext, "")
        Return lrorc
      End If
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch updates share one code path.
    ''' </summary>
    Public Async Function UpdateVisionObservationToSyncAsync(RecordInSync As Boolean, syncVisionObservationModel As syncVisionObservationModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Return Await UpdateVisionObservationListToSyncAsync(RecordInSync, New List(Of syncVisionObservationModel) From {syncVisionObservationModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model by key, reusing three commands built once and clearing their parameters
    ''' per row. Rows are written one at a time without a transaction, so rows written before a
    ''' failure stay written.
    ''' </summary>
    Public Async Function UpdateVisionObservationListToSyncAsync(RecordInSync As Boolean, syncVisionObservationModels As List(Of syncVisionObservationModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim src As New ServerReplyContext
      Dim slorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If Not slorc.Success Then
        Return slorc.ToServerReplyContext
      Else
        Dim cTable As String = "tblVisionObservation"
        If UseMasterDatabase Then
          cTable &= "Master"
        End If
        ' Key lookup used to choose between the update and insert commands for each model.
        Using VisionObservationExistsSQL As New SqliteCommand("Select [VisionObservation] from " & cTable & " where VisionObservation = @VisionObservation", LocalDatabase.LocalDatabaseConnection)
          VisionObservationExistsSQL.CommandType = CommandType.Text
          ' The update leaves RecordDeleted untouched, so a row already flagged as deleted stays
          ' flagged after being refreshed.
          Using VisionObservationUpdateSQL As New SqliteCommand("Update " & cTable & " Set [VisionObservation] = @VisionObservation,[VisionObservationDsc] = @VisionObservationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservation]= @VisionObservation", LocalDatabase.LocalDatabaseConnection)
            VisionObservationUpdateSQL.CommandType = CommandType.Text
            ' New rows always start with RecordDeleted set to 0.
            Using VisionObservationInsertSQL As New SqliteCommand("Insert into " & cTable & "([VisionObservation],[VisionObservationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservation,@VisionObservationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
              VisionObservationInsertSQL.CommandType = CommandType.Text
              src = New ServerReplyContext
              Try
                For Each syncVisionObservationModel In syncVisionObservationModels
                  Dim RecordExists As Boolean = False
                  ' On a database flagged as new no row can exist yet, so the lookup is skipped
                  ' and every model is inserted.
                  If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                  Else
                    VisionObservationExistsSQL.Parameters.Clear()
                    VisionObservationExistsSQL.Parameters.AddWithValue("@VisionObservation", syncVisionObservationModel.VisionObservation.ToString)
                    Try
                      Using sdr As SqliteDataReader = Await VisionObservationExistsSQL.ExecuteReaderAsync
                        ' Any returned row marks the key as present.
                        While sdr.Read
                          RecordExists = True
                        End While
                      End Using
                    Catch ex As Exception
                      src.Success = False
                      src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationExistsSQL)
                      ' A failed existence check stops the batch at once, attaching the command
                      ' text to the error.
                      Return src
                    End Try
                  End If
                  If RecordExists Then
                    VisionObservationUpdateSQL.Parameters.Clear()
                    Try
                      VisionObservationUpdateSQL.Parameters.AddWithValue("@VisionObservation", syncVisionObservationModel.VisionObservation.ToString)
                      VisionObservationUpdateSQL.Parameters.AddWithValue("@VisionObservationDsc", syncVisionObservationModel.VisionObservationDsc)
                      VisionObservationUpdateSQL.Parameters.AddWithValue("@Archive", syncVisionObservationModel.Archive)
                      ' In-sync rows get a null ModifiedDateTime and the current time as
                      ' LastSyncDateTime. Otherwise the row is stamped as locally modified now and
                      ' keeps the model's own LastSyncDateTime. Times are stored as yyyy-MM-dd
                      ' HH:mm text, so seconds are dropped.
                      If RecordInSync Then
                        VisionObservationUpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        VisionObservationUpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                      Else
                        VisionObservationUpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        VisionObservationUpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationModel.LastSyncDateTime))
                      End If
                      Await VisionObservationUpdateSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                      src.Success = False
                      src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationUpdateSQL)
                      Return src
                    End Try
                  Else
                    Try
                      VisionObservationInsertSQL.Parameters.Clear()
                      VisionObservationInsertSQL.Parameters.AddWithValue("@VisionObservation", syncVisionObservationModel.VisionObservation.ToString)
                      VisionObservationInsertSQL.Parameters.AddWithValue("@VisionObservationDsc", syncVisionObservationModel.VisionObservationDsc)
                      VisionObservationInsertSQL.Parameters.AddWithValue("@Archive", syncVisionObservationModel.Archive)
                      ' Same timestamp rules as the update branch above.
                      If RecordInSync Then
                        VisionObservationInsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        VisionObservationInsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                      Else
                        VisionObservationInsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        VisionObservationInsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVisionObservationModel.LastSyncDateTime))
                      End If
                      Await VisionObservationInsertSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                      src.Success = False
                      src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationInsertSQL)
                      ' An insert failure leaves the loop rather than returning, but the result is
                      ' the same: the error reply is returned after the commands are disposed.
                      Exit For
                    End Try
                  End If
                Next
              Catch ex As Exception
                ' Errors outside the per-command handlers, such as from enumerating the list, are
                ' reported with the connection string instead of a command dump.
                src.Success = False
                src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
              End Try
            End Using
          End Using
        End Using
      End If
      Return src
    End Function
    ''' <summary>
    ''' When the record is in sync with the server the row is physically removed. Otherwise it is
    ''' only flagged with RecordDeleted = 1, which hides it from both lookup methods while keeping
    ''' the row in the table.
    ''' </summary>
    Public Async Function DeleteVisionObservationToSyncAsync(RecordInSync As Boolean, VisionObservation As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim slorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If Not slorc.Success Then
        Return slorc.ToServerReplyContext
      Else
        Dim cTable As String = "tblVisionObservation"
        If UseMasterDatabase Then
          cTable &= "Master"
        End If
        ' Stays as a new reply unless the delete or flag command throws.
        Dim src As New ServerReplyContext
        If RecordInSync Then
          Using VisionObservationDeleteSQL As New SqliteCommand("Delete from " & cTable & " where [VisionObservation] = @VisionObservation", LocalDatabase.LocalDatabaseConnection)
            VisionObservationDeleteSQL.CommandType = CommandType.Text
            Try
              VisionObservationDeleteSQL.Parameters.AddWithValue("@VisionObservation", VisionObservation.ToString)
              Await VisionObservationDeleteSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              src.Success = False
              src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationDeleteSQL)
            End Try
          End Using
        Else
          Using VisionObservationUpdateSQL As New SqliteCommand("Update " & cTable & " Set RecordDeleted = 1 where [VisionObservation] = @VisionObservation", LocalDatabase.LocalDatabaseConnection)
            VisionObservationUpdateSQL.CommandType = CommandType.Text
            Try
              VisionObservationUpdateSQL.Parameters.AddWithValue("@VisionObservation", VisionObservation.ToString)
              Await VisionObservationUpdateSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              src.Success = False
              src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationUpdateSQL)
            End Try
          End Using
        End If
        Return src
      End If
    End Function
    ''' <summary>
    ''' Batch form of the single delete, applying the same hard-delete or soft-delete choice to
    ''' every key in one statement.
    ''' </summary>
    Public Async Function DeleteVisionObservationListToSyncAsync(RecordInSync As Boolean, syncVisionObservationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
      Dim slorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
      If Not slorc.Success Then
        Return slorc.ToServerReplyContext
      Else
        Dim cTable As String = "tblVisionObservation"
        If UseMasterDatabase Then
          cTable &= "Master"
        End If
        ' Builds a quoted, comma-separated In list. For two keys the result is
        ' '<guid1>','<guid2>'; Guid.ToString yields only hex digits and hyphens, so the values
        ' need no escaping.
        Dim cVisionObservations As String = ""
        For Each VisionObservation In syncVisionObservationGuids
          If cVisionObservations <> "" Then
            cVisionObservations &= ","
          End If
          cVisionObservations &= "'" & VisionObservation.ToString & "'"
        Next
        Dim src As New ServerReplyContext
        If RecordInSync Then
          ' Keys missing from the table are simply not matched.
          Using VisionObservationDeleteSQL As New SqliteCommand("Delete from " & cTable & " where [VisionObservation] In (" & cVisionObservations & ")", LocalDatabase.LocalDatabaseConnection)
            VisionObservationDeleteSQL.CommandType = CommandType.Text
            Try
              Await VisionObservationDeleteSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              src.Success = False
              src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationDeleteSQL)
            End Try
          End Using
        Else
          Using VisionObservationUpdateSQL As New SqliteCommand("Update " & cTable & " Set RecordDeleted = 1 where [VisionObservation] In (" & cVisionObservations & ")", LocalDatabase.LocalDatabaseConnection)
            VisionObservationUpdateSQL.CommandType = CommandType.Text
            Try
              Await VisionObservationUpdateSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              src.Success = False
              src.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              src.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(VisionObservationUpdateSQL)
            End Try
          End Using
        End If
        Return src
      End If
    End Function
#End Region
    ''' <summary>
    ''' Returns every non-deleted row, optionally narrowed by Predicate, which is inserted verbatim
    ''' as a SQL condition and must therefore be a valid expression over the table's columns. Rows
    ''' are ordered by GetLookupListSortOrder or, when that returns an empty string, by description.
    ''' </summary>
    Public Async Function VisionObservationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationModel))
      Dim rc As New ServerLKModelListReplyContext(Of LKVisionObservationModel)
      Dim sorc As ServerObjectReplyContext(Of Boolean)
      ' Validation may rebuild the table, in which case the query runs against an empty table and
      ' returns an empty list.
      sorc = ValidateLocalTable(UseMasterDatabase)
      Dim cTable As String = "tblVisionObservation"
      If UseMasterDatabase Then
        cTable &= "Master"
      End If
      If sorc.Success Then
        Dim cSQL As String = ""
        Dim cOrderBy As String = GetLookupListSortOrder()
        If cOrderBy = "" Then
          cOrderBy = "order by " & cTable & ".VisionObservationDsc"
        End If
        cSQL = LookupSQL(UseMasterDatabase)
        ' The caller's predicate is parenthesised so any Or inside it cannot bypass the
        ' RecordDeleted filter.
        If Predicate = "" Then
          cSQL &= " where " & cTable & ".RecordDeleted = 0 " & cOrderBy
        Else
          cSQL &= " where (" & Predicate & ") and " & cTable & ".RecordDeleted = 0 " & cOrderBy
        End If
        Using cmd As New SqliteCommand(cSQL, LocalDatabase.LocalDatabaseConnection)
          Try
            cmd.CommandType = CommandType.Text
            Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
              While sdr.Read
                rc.ModelList.Add(ReadLookup(sdr))
              End While
              ' Returning inside the Using blocks still disposes the reader and command.
              Return rc
            End Using
          Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            Return rc
          End Try
        End Using
      Else
        rc.Success = False
        rc.ErrorContext = sorc.ErrorContext
        Return rc
      End If
    End Function

    ''' <summary>
    ''' Looks up one non-deleted row by key; when no row matches, Model is left as the reply object
    ''' set it, and the reply is still returned without an error.
    ''' </summary>
    Public Async Function VisionObservationLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationModel))
      Dim sorc As ServerObjectReplyContext(Of Boolean)
      sorc = ValidateLocalTable(UseMasterDatabase)
      Dim cTable As String = "tblVisionObservation"
      If UseMasterDatabase Then
        cTable &= "Master"
      End If
      Dim rc As New ServerLKModelReplyContext(Of LKVisionObservationModel)
      If sorc.Success Then
        ' The key is placed in the SQL text as a quoted literal; its Guid form contains only hex
        ' digits and hyphens.
        Dim cSQL As String = String.Format(LookupSQL(UseMasterDatabase) & " where VisionObservation = '{0}' and " & cTable & ".RecordDeleted=0 ", ID.ToString)
        Using cmd As New SqliteCommand(cSQL, LocalDatabase.LocalDatabaseConnection)
          Try
            cmd.CommandType = CommandType.Text
            Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
              ' The key is the primary key, so at most one row is read.
              While sdr.Read
                rc.Model = ReadLookup(sdr)
              End While
            End Using
          Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
          End Try
        End Using
        Return rc
      Else
        rc.Success = False
        rc.ErrorContext = sorc.ErrorContext
        Return rc
      End If
    End Function
  End Class
