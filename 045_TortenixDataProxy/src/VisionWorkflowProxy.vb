' Serves VisionWorkflow records two ways: remote calls go through the inherited GetListAsync,
' GetAsync, UpdateAsync and GetToSyncAsync helpers, and a local SQLite table mirrors the records
' for sync and lookups. Every method that touches the local table first calls ValidateLocalTable.
' That call creates or rebuilds the table when its stored version differs from 2, then adds the
' table name to LocalDatabase.ValidatedObjectList so later calls skip the check. The UseMaster
' flag switches every query between tblVisionWorkflow and tblVisionWorkflowMaster. Sync writes
' upsert rows and either delete them or set RecordDeleted, and lookups read only rows where
' RecordDeleted = 0, mapping each row through ReadLookup.
Imports Tortenix.Models
Imports System.Text
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Public Class VisionWorkflowProxy
  Inherits TortenixBaseProxy

Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Sets the inherited APIKey member; Visual Basic still runs the parameterless base constructor
  ''' implicitly before this line.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    Me.APIKey = APIKey
  End Sub

#Region " Local Database "
  ''' <summary>
  ''' ReplyObject comes back True when the table was already valid, and False when it was just
  ''' created or rebuilt. Success is False, with the failing step's ErrorContext, if any database
  ''' step fails; in that case the name is not cached, so the next call tries again.
  ''' </summary>
  Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim sc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

    Dim VisionWorkflowTableName As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then VisionWorkflowTableName = VisionWorkflowTableName & "Master"
    ' A name already in ValidatedObjectList skips every check, so a schema change made elsewhere
    ' after the first call goes unnoticed until the list is cleared.
    If LocalDatabase.ValidatedObjectList.Contains(VisionWorkflowTableName) = False Then

      Const VisionWorkflowTableVersion As Integer = 2
      ' A result of -1 means no row exists for this name in tblSyncTables yet; the branch further
      ' down relies on that to choose insert over update.
      Dim rc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(VisionWorkflowTableName)
      If rc.Success = False Then
        sc = rc.AsServerObjectReplyContext(Of Boolean)(Nothing)
        Return sc
      End If
      Dim trc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(VisionWorkflowTableName)
      If trc.Success = False Then Return trc
      ' The table is rebuilt when it is missing or its version is stale. For example, a stored
      ' version of 1 with an existing table leads to drop, create, update the version row to 2,
      ' and ReplyObject False.
      If rc.ReplyObject <> VisionWorkflowTableVersion OrElse trc.ReplyObject = False Then
        If trc.ReplyObject = True Then
          ' The drop is needed because CREATE TABLE fails on an existing name. Every local row is
          ' lost, so the data must be pulled again through sync.
          Dim drc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & VisionWorkflowTableName & "")
          If drc.Success = False Then
            sc.Success = False
            sc.ErrorContext = drc.ErrorContext
            Return sc
          End If
        End If


        ' The VisionWorkflow key is stored as the Guid's text, which ReadLookup turns back with
        ' Guid.Parse. The sync methods write both datetime columns as "yyyy-MM-dd HH:mm" strings.
        Dim VisionWorkflowSQL As New Text.StringBuilder
        VisionWorkflowSQL.AppendLine("CREATE TABLE " & VisionWorkflowTableName & "(")
        VisionWorkflowSQL.AppendLine("  [VisionWorkflow] [text]  Not NULL Primary Key, ")
        VisionWorkflowSQL.AppendLine("  [VisionWorkflowDsc] [nvarchar]  Not NULL, ")
        VisionWorkflowSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        VisionWorkflowSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        VisionWorkflowSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        VisionWorkflowSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim crc = LocalDatabase.ExecuteLocalSQL(VisionWorkflowSQL.ToString)
        If crc.Success = False Then
          sc.Success = False
          sc.ErrorContext = crc.ErrorContext
          Return sc
        End If
        ' The version row is inserted the first time and updated afterwards, so tblSyncTables
        ' keeps one row per table name.
        If rc.ReplyObject = -1 Then
          crc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & VisionWorkflowTableName & "'," & VisionWorkflowTableVersion & ")")
          If crc.Success = False Then
            sc.Success = False
            sc.ErrorContext = crc.ErrorContext
            Return sc
          End If
        Else
          crc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & VisionWorkflowTableVersion & " where TableName = '" & VisionWorkflowTableName & "'")
          If crc.Success = False Then
            sc.Success = False
            sc.ErrorContext = crc.ErrorContext
            Return sc
          End If
        End If
        ' False tells callers such as GetVisionWorkflowToSyncAsync that the table was just built
        ' and holds no rows.
        sc.ReplyObject = False
      End If
      ' The name is cached even after a rebuild, so this work runs once per table name while the
      ' list persists.
      LocalDatabase.ValidatedObjectList.Add(VisionWorkflowTableName & "")
    End If

    Return sc
  End Function

  ''' <summary>
  ''' Reads the current row of an open reader. The row must have VisionWorkflow, VisionWorkflowDsc
  ''' and Archive columns, and VisionWorkflow must hold Guid text; otherwise Guid.Parse or CType
  ''' throws, and the lookup methods' catch blocks turn that into an error reply.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionWorkflowModel
    Dim m As New LKVisionWorkflowModel With {
        .VisionWorkflow = Guid.Parse(CType(sdr("VisionWorkflow"), String)),
        .VisionWorkflowDsc = CType(sdr("VisionWorkflowDsc"), String),
        .Archive = CType(sdr("Archive"), System.Boolean)
      }
    Return m
  End Function
  ''' <summary>
  ''' Returns the bare select with no where or order clause, so callers can append their own
  ''' filters; the lookup methods do this.
  ''' </summary>
  Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
    Dim tn As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then tn &= "Master"
    Return "Select * from " & tn & ""
  End Function
#End Region

#Region " Get "
  Public Async Function GetVisionWorkflowListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowModel))
    ' Boolean interpolation gives text such as "IncludeArchive=True&Offset=0&Take=50"; Offset and
    ' Take page the remote list.
    Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of VisionWorkflowModel)("VisionWorkflow/GetVisionWorkflowListAsync", Parameters, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetVisionWorkflowAsync(ByVal VisionWorkflow As Guid, ByVal VisionWorkflowDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionWorkflowModel))
    ' The Guid is written in its default hyphenated form, and the dependants mask is passed
    ' through unchanged to the remote call.
    Dim Parameters As String = $"VisionWorkflow={VisionWorkflow}&VisionWorkflowDependantsMask={VisionWorkflowDependantsMask}"
    Return Await GetAsync(Of VisionWorkflowModel)("VisionWorkflow", Parameters, UseMaster).ConfigureAwait(False)
  End Function
#End Region

#Region " Update "
  Public Async Function UpdateVisionWorkflowAsync(ByVal VisionWorkflowModel As VisionWorkflowModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    Dim rc As ServerReplyContext = Await UpdateAsync(Of VisionWorkflowModel)("VisionWorkflow", VisionWorkflowModel, UseMaster).ConfigureAwait(False)
    ' Changes are accepted only after a successful update, so a failed call leaves the model's
    ' change tracking intact for a retry.
    If rc.Success = True Then VisionWorkflowModel.AcceptAllChanges()
    Return rc

  End Function

#End Region

#Region " Sync Methods "
  Public Async Function GetVisionWorkflowToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionWorkflowModel))
    ' Runs validation first so GetToSyncAsync can receive ReplyObject, which is False when the
    ' local table was just rebuilt and is empty.
    Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rc.Success = False Then
      Dim sc As New ServerLKModelListReplyContext(Of syncVisionWorkflowModel)
      sc.SetError(rc.ErrorContext, "")
      Return sc
    End If
    Return Await GetToSyncAsync(Of syncVisionWorkflowModel)("VisionWorkflow", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
  End Function
  Public Async Function UpdateVisionWorkflowToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionWorkflowModel As syncVisionWorkflowModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so single and bulk upserts share the same code
    ' path.
    Return Await UpdateVisionWorkflowListToSyncAsync(RecordInSync, New List(Of syncVisionWorkflowModel) From {syncVisionWorkflowModel}, UseMasterDatabase)
  End Function
  ''' <summary>
  ''' Upserts each model into the local table. The three commands are built once, re-parameterised
  ''' per model, and disposed in Finally on every exit, including the early Returns. No transaction
  ''' wraps the loop, so rows written before a failure remain.
  ''' </summary>
  Public Async Function UpdateVisionWorkflowListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionWorkflowModels As List(Of syncVisionWorkflowModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim vrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If vrc.Success = False Then Return vrc.ToServerReplyContext
    Dim str As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then str &= "Master"

    Dim scmdselect As New SqliteCommand("Select [VisionWorkflow] from " & str & " where VisionWorkflow = @VisionWorkflow", LocalDatabase.LocalDatabaseConnection)
    scmdselect.CommandType = CommandType.Text
    Dim scmdupdate As New SqliteCommand("Update " & str & " Set [VisionWorkflow] = @VisionWorkflow,[VisionWorkflowDsc] = @VisionWorkflowDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionWorkflow]= @VisionWorkflow", LocalDatabase.LocalDatabaseConnection)
    scmdupdate.CommandType = CommandType.Text
    Dim scmdinsert As New SqliteCommand("Insert into " & str & "([VisionWorkflow],[VisionWorkflowDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionWorkflow,@VisionWorkflowDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    scmdinsert.CommandType = CommandType.Text

    Dim sc As New ServerReplyContext
    Try
      For Each m As syncVisionWorkflowModel In syncVisionWorkflowModels
        Dim Exists As Boolean = False
        ' On a new database no row can exist yet, so the select is skipped and every model goes to
        ' the insert branch.
        If LocalDatabase.IsNewDatabase = True Then
          Exists = False
        Else
          scmdselect.Parameters.Clear()
          scmdselect.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString())
          Try
            Using sdr As SqliteDataReader = Await scmdselect.ExecuteReaderAsync()
              ' Exists becomes True if the select returns any row for the key; the row's contents
              ' are never read.
              Do While sdr.Read()
                Exists = True
              Loop
            End Using
          Catch ex As Exception
            sc.Success = False
            sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdselect)
            Return sc
          End Try
        End If

        If Exists = True Then
          scmdupdate.Parameters.Clear()
          Try
            scmdupdate.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString())
            scmdupdate.Parameters.AddWithValue("@VisionWorkflowDsc", m.VisionWorkflowDsc)
            scmdupdate.Parameters.AddWithValue("@Archive", m.Archive)
            ' RecordInSync True marks the row as clean: ModifiedDateTime is null and
            ' LastSyncDateTime is now. Otherwise ModifiedDateTime is set to now and the model's
            ' own LastSyncDateTime is kept, which leaves the row marked as locally changed. For
            ' example, a model synced at 2 pm and edited at 4 pm stores 16:00 as modified and
            ' 14:00 as last sync.
            If RecordInSync = True Then
              scmdupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              scmdupdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              scmdupdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              scmdupdate.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            ' The update sets the key column to its own value, so the matched row keeps its key.
            Await scmdupdate.ExecuteNonQueryAsync()
          Catch ex As Exception
            sc.Success = False
            sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdupdate)
            Return sc
          End Try
        Else
          ' New rows always start with RecordDeleted = 0 from the command text, so lookups show
          ' them at once.
          Try
            scmdinsert.Parameters.Clear()
            scmdinsert.Parameters.AddWithValue("@VisionWorkflow", m.VisionWorkflow.ToString())
            scmdinsert.Parameters.AddWithValue("@VisionWorkflowDsc", m.VisionWorkflowDsc)
            scmdinsert.Parameters.AddWithValue("@Archive", m.Archive)
            If RecordInSync = True Then
              scmdinsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              scmdinsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
            Else
              scmdinsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
              scmdinsert.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
            End If
            Await scmdinsert.ExecuteNonQueryAsync()
          Catch ex As Exception
            sc.Success = False
            sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdinsert)
            ' An insert failure leaves the loop through Exit For instead of Return; Finally still
            ' disposes the commands, and the error reply is returned below.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches errors raised outside the inner Try blocks, such as a failing enumeration. The
      ' connection string is attached because no single command is at fault.
      sc.Success = False
      sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      sc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      scmdselect.Dispose()
      scmdupdate.Dispose()
      scmdinsert.Dispose()
    End Try

    Return sc
  End Function
  ''' <summary>
  ''' RecordInSync True removes the row outright. Otherwise RecordDeleted is set to 1, which hides
  ''' the row from the lookups but keeps it locally. A key that matches no row is not an error, and
  ''' the reply stays successful.
  ''' </summary>
  Public Async Function DeleteVisionWorkflowToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionWorkflow As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rc.Success = False Then Return rc.ToServerReplyContext

    Dim str As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then str &= "Master"


    Dim sc As New ServerReplyContext
    If RecordInSync = True Then
      Using cmd As New SqliteCommand("Delete from " & str & " where [VisionWorkflow] = @VisionWorkflow", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@VisionWorkflow", VisionWorkflow.ToString())
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          sc.Success = False
          sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & str & " Set RecordDeleted = 1 where [VisionWorkflow] = @VisionWorkflow", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@VisionWorkflow", VisionWorkflow.ToString())
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          sc.Success = False
          sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return sc
  End Function
  Public Async Function DeleteVisionWorkflowListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionWorkflowGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rc.Success = False Then Return rc.ToServerReplyContext

    Dim str As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then str &= "Master"

    ' Builds a quoted, comma-separated list for the IN clause; two Guids give 'guid1','guid2'.
    ' Guid.ToString yields only hex digits and hyphens, so the quoting cannot be broken by the
    ' values.
    Dim InString As String = ""
    For Each v As Guid In syncVisionWorkflowGuids
      If InString <> "" Then InString &= ","
      InString &= "'" & v.ToString & "'"
    Next
    Dim sc As New ServerReplyContext
    ' Follows the same hard-delete versus RecordDeleted rule as the single-key method, but applies
    ' it to every key in one statement.
    If RecordInSync = True Then
      Using cmd As New SqliteCommand("Delete from " & str & " where [VisionWorkflow] In (" & InString & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          sc.Success = False
          sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & str & " Set RecordDeleted = 1 where [VisionWorkflow] In (" & InString & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          sc.Success = False
          sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If
    Return sc
  End Function
#End Region

#Region "Lookup Methods"
  ''' <summary>
  ''' Predicate is placed raw inside parentheses, so it must be a valid SQLite expression over this
  ''' table's columns. Rows with RecordDeleted set are always excluded. For example, Predicate
  ''' "Archive = 0" gives "... where (Archive = 0) and tblVisionWorkflow.RecordDeleted = 0 order by
  ''' tblVisionWorkflow.VisionWorkflowDsc".
  ''' </summary>
  Public Async Function VisionWorkflowLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowModel))
    Dim sc As New ServerLKModelListReplyContext(Of LKVisionWorkflowModel)
    Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tn As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then tn &= "Master"
    If rc.Success = True Then
      Dim LVisionWorkflowSQL As String = ""
      Dim Sortorder As String = GetLookupListSortOrder()
      ' An empty sort order from GetLookupListSortOrder falls back to ordering by description; any
      ' other value is appended as it is.
      If Sortorder = "" Then Sortorder = "order by " & tn & ".VisionWorkflowDsc"
      LVisionWorkflowSQL = LookupSQL(UseMasterDatabase)

      If Predicate = "" Then
        LVisionWorkflowSQL = LVisionWorkflowSQL & " where " & tn & ".RecordDeleted = 0 " & Sortorder
      Else
        LVisionWorkflowSQL = LVisionWorkflowSQL & " where (" & Predicate & ") and " & tn & ".RecordDeleted = 0 " & Sortorder
      End If

      Using scmd As New SqliteCommand(LVisionWorkflowSQL, LocalDatabase.LocalDatabaseConnection)
        Try
          scmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync()
            Do While sdr.Read()
              sc.ModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          ' Success on return relies on the reply's default state, since only the failure paths
          ' set it.
          Return sc
        Catch ex As Exception
          sc.Success = False
          sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmd)
          Return sc
        End Try
      End Using
    End If
    ' Reached only when validation failed; the validation error is passed on to the caller.
    sc.Success = False
    sc.ErrorContext = rc.ErrorContext
    Return sc
  End Function
  ''' <summary>
  ''' The key is the primary key, so at most one row matches. If none matches, or the row has
  ''' RecordDeleted set, Model is never assigned and the reply still returns without an error.
  ''' </summary>
  Public Async Function VisionWorkflowLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionWorkflowModel))
    Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    ' Validation failures return at once with the validation error, before any query runs.
    If rc.Success = False Then Return New ServerLKModelReplyContext(Of LKVisionWorkflowModel) With {.Success = False, .ErrorContext = rc.ErrorContext}
    Dim tn As String = "tblVisionWorkflow"
    If UseMasterDatabase = True Then tn &= "Master"

    Dim sc As New ServerLKModelReplyContext(Of LKVisionWorkflowModel)
    Using scmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionWorkflow = '{0}' and " & tn & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        scmd.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await scmd.ExecuteReaderAsync()
          Do While sdr.Read()
            sc.Model = ReadLookup(sdr)
          Loop
        End Using
        Return sc
      Catch ex As Exception
        sc.Success = False
        sc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        sc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmd)
        Return sc
      End Try
    End Using
  End Function
#End Region


End Class
