' Keeps pupil exam records in a local SQLite table and passes remote reads and writes for the same
' records to the inherited proxy calls. Each local sync and lookup method first calls
' ValidateLocalTable. That method builds or rebuilds tblPupilExam (or tblPupilExamMaster when the
' master flag is set) when its recorded version differs, and caches the name in
' LocalDatabase.ValidatedObjectList so later calls skip the check. Sync methods write server
' records in by primary key, choosing insert or update per row, and delete them either outright or
' by setting RecordDeleted. Lookup methods read rows back through LookupSQL and ReadLookup, and
' each one filters out rows whose RecordDeleted is 1.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json.Linq
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' The table name is rebuilt in every method from the same literal plus "Master", so renaming it
''' means changing every copy, including the index names and the tblSyncTables row.
''' </summary>
Public Class PupilExamProxy
  Inherits TortenixBaseProxy
  Public Sub New()
  End Sub
  ''' <summary>
  ''' Stores the key in the inherited APIKey property; the parameterless constructor above does not
  ''' touch it.
  ''' </summary>
  Public Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Returns Success with ReplyObject True when the table was already valid, and ReplyObject False
  ''' only when this call created or recreated it; GetPupilExamToSyncAsync forwards that flag. On
  ''' any failing SQL step it returns Success False with that step's error and leaves the name out
  ''' of the validated list, so the next call tries again.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim Rtn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The Master flag selects a second copy with the same schema and its own version row, for
    ' example tblPupilExamMaster.
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    ' The validated list lives on LocalDatabase, so once any instance has validated this table
    ' name it is not checked again while the list holds the name.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      ' Schema version of the table built below; raise it whenever the column script changes, so
      ' local tables recorded with the old number are dropped and rebuilt.
      Dim ValidatedVersionNo As Integer = 1
      Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
      ' Converts the failure into a Boolean reply with ReplyObject False.
      If Not LocalVersionNo.Success Then Return LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
      Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
      If Not TableExists.Success Then Return TableExists
      ' Rebuilds when the version recorded in tblSyncTables differs or the table is missing; for
      ' example a recorded 0 with the table present drops and recreates it, while a recorded 1
      ' with the table absent only creates it.
      If LocalVersionNo.ReplyObject <> ValidatedVersionNo OrElse TableExists.ReplyObject = False Then
        If TableExists.ReplyObject Then
          ' Dropping discards every local row in the table before the new schema is created.
          Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
          If Not DropTable.Success Then
            Rtn.Success = False
            Rtn.ErrorContext = DropTable.ErrorContext
            Return Rtn
          End If
        End If
        ' Declared types such as money, nvarchar and bit are accepted by SQLite's type affinity.
        ' Guid columns are text, matching the ToString values written by the sync methods and the
        ' Guid.Parse calls in ReadLookup.
        Dim NewTableScript As New System.Text.StringBuilder
        NewTableScript.AppendLine("CREATE TABLE " & TableName & "(")
        NewTableScript.AppendLine("  [PupilExam] [text]  Not NULL Primary Key, ")
        NewTableScript.AppendLine("  [ExamCode] [nvarchar]  Not NULL, ")
        NewTableScript.AppendLine("  [RetakeNo] [smallint]  Not NULL, ")
        NewTableScript.AppendLine("  [ExamFee] [money]  Not NULL, ")
        NewTableScript.AppendLine("  [AccompanistFee] [money]  Not NULL, ")
        NewTableScript.AppendLine("  [VenueFee] [money]  Not NULL, ")
        NewTableScript.AppendLine("  [DateOfExam] [datetime]  NULL, ")
        NewTableScript.AppendLine("  [TimeOfExam] [datetime]  NULL, ")
        NewTableScript.AppendLine("  [Length] [smallint]  Not NULL, ")
        NewTableScript.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        NewTableScript.AppendLine("  [Accepted] [bit]  Not NULL, ")
        NewTableScript.AppendLine("  [LevelAchieved] [nvarchar]  Not NULL, ")
        NewTableScript.AppendLine("  [LastLetter] [int]  Not NULL, ")
        NewTableScript.AppendLine("  [PupilID] [text]  Not NULL, ")
        NewTableScript.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        NewTableScript.AppendLine("  [TeacherID] [text]  NULL, ")
        NewTableScript.AppendLine("  [Grade] [nvarchar]  Not NULL, ")

        ' RecordDeleted is NOT NULL, so the sync insert always supplies 0 for it; the two datetime
        ' columns hold the sync timestamps set by UpdatePupilExamListToSyncAsync.
        NewTableScript.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        NewTableScript.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        NewTableScript.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(NewTableScript.ToString)
        If Not CreateTable.Success Then
          Rtn.Success = False
          Rtn.ErrorContext = CreateTable.ErrorContext
          Return Rtn
        End If
        NewTableScript = New System.Text.StringBuilder
        ' Index names carry the table name, so the plain and Master tables each get their own,
        ' such as tblPupilExamMaster_PupilID. The three indexes cover the columns used by the
        ' PupilID, ExamBoard and TeacherID lookups.
        NewTableScript.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(NewTableScript.ToString)
        If Not CreateTable.Success Then
          Rtn.Success = False
          Rtn.ErrorContext = CreateTable.ErrorContext
          Return Rtn
        End If
        NewTableScript = New System.Text.StringBuilder
        NewTableScript.AppendLine("CREATE INDEX " & TableName & "_ExamBoard On " & TableName & " (ExamBoard)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(NewTableScript.ToString)
        If Not CreateTable.Success Then
          Rtn.Success = False
          Rtn.ErrorContext = CreateTable.ErrorContext
          Return Rtn
        End If
        NewTableScript = New System.Text.StringBuilder
        NewTableScript.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(NewTableScript.ToString)
        If Not CreateTable.Success Then
          Rtn.Success = False
          Rtn.ErrorContext = CreateTable.ErrorContext
          Return Rtn
        End If
        ' A version of -1 is treated as no row in tblSyncTables for this table, so one is
        ' inserted; any other value means a row exists and its version is updated.
        If LocalVersionNo.ReplyObject = -1 Then
          CreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & ValidatedVersionNo & ")")
          If Not CreateTable.Success Then
            Rtn.Success = False
            Rtn.ErrorContext = CreateTable.ErrorContext
            Return Rtn
          End If
        Else
          CreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & ValidatedVersionNo & " where TableName = '" & TableName & "'")
          If Not CreateTable.Success Then
            Rtn.Success = False
            Rtn.ErrorContext = CreateTable.ErrorContext
            Return Rtn
          End If
        End If
        ' Signals that the table was freshly built; Success stays True.
        Rtn.ReplyObject = False
      End If
      ' Reached only after every step succeeded, including the path where nothing needed
      ' rebuilding.
      LocalDatabase.ValidatedObjectList.Add(TableName & "")
    End If
    Return Rtn
  End Function
  ''' <summary>
  ''' Maps one row to a lookup model. The reader must carry every named column, as the Select * from
  ''' LookupSQL does; RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read. A null or
  ''' malformed PupilExam, PupilID or ExamBoard makes Guid.Parse throw, which the lookup methods
  ''' catch as a read failure.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPupilExamModel
    Dim Rtn As New LKPupilExamModel
    Rtn.PupilExam = Guid.Parse(sdr.Item("PupilExam"))
    Rtn.ExamCode = sdr.Item("ExamCode")
    Rtn.RetakeNo = sdr.Item("RetakeNo")
    Rtn.ExamFee = sdr.Item("ExamFee")
    Rtn.AccompanistFee = sdr.Item("AccompanistFee")
    Rtn.VenueFee = sdr.Item("VenueFee")
    ' DateOfExam, TimeOfExam and TeacherID are the nullable columns in the schema, so they go
    ' through ProxyHelper.ReadSQLiteNullable with a target type name instead of being assigned
    ' directly.
    Rtn.DateOfExam = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr.Item("DateOfExam"), "DateTime")
    Rtn.TimeOfExam = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr.Item("TimeOfExam"), "DateTime")
    Rtn.Length = sdr.Item("Length")
    Rtn.Notes = sdr.Item("Notes")
    Rtn.Accepted = sdr.Item("Accepted")
    Rtn.LevelAchieved = sdr.Item("LevelAchieved")
    Rtn.LastLetter = sdr.Item("LastLetter")
    Rtn.PupilID = Guid.Parse(sdr.Item("PupilID"))
    Rtn.ExamBoard = Guid.Parse(sdr.Item("ExamBoard"))
    Rtn.TeacherID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("TeacherID"), "Guid")
    Rtn.Grade = sdr.Item("Grade")
    Return Rtn
  End Function
  
  ''' <summary>
  ''' Returns the bare select with no where clause, for example "Select * from tblPupilExamMaster"
  ''' when the flag is set; every caller appends its own condition and RecordDeleted filter.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Return "Select * from " & TableName & ""
  End Function
  
  ''' <summary>
  ''' Requests one page of records from the server. IncludeArchive False, Offset 100 and Take 50
  ''' produce the filter IncludeArchive=False&amp;Offset=100&amp;Take=50.
  ''' </summary>
  Public Async Function GetPupilExamListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
    Dim FilterString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",IncludeArchive,Offset,Take)
    Return Await GetListAsync(Of PupilExamModel)("PupilExam/GetPupilExamListAsync",FilterString,UseMaster).ConfigureAwait(False)
  End Function
  
  ''' <summary>
  ''' Fetches one record by key; the Guid is written in its default hyphenated form after
  ''' PupilExam=.
  ''' </summary>
  Public Async Function GetPupilExamAsync(PupilExam As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PupilExamModel))
    Dim FilterString As String = String.Format("PupilExam={0}",PupilExam)
    Return Await GetAsync(Of PupilExamModel)("PupilExam",FilterString,UseMaster).ConfigureAwait(False)
  End Function
  
  ''' <summary>
  ''' This method and the next two differ only in the filter name and server path; each returns a
  ''' list, since PupilID, ExamBoard and TeacherID are not unique columns.
  ''' </summary>
  Public Async Function GetPupilExamByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
    Dim FilterString As String = String.Format("PupilID={0}",PupilID)
    Return Await GetListAsync(Of PupilExamModel)("PupilExam/GetPupilExamByPupilIDAsync",FilterString,UseMaster).ConfigureAwait(False)
  End Function
  
  Public Async Function GetPupilExamByExamBoardAsync(ExamBoard As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
    Dim FilterString As String = String.Format("ExamBoard={0}",ExamBoard)
    Return Await GetListAsync(Of PupilExamModel)("PupilExam/GetPupilExamByExamBoardAsync",FilterString,UseMaster).ConfigureAwait(False)
  End Function
  
  Public Async Function GetPupilExamByTeacherIDAsync(TeacherID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilExamModel))
    Dim FilterString As String = String.Format("TeacherID={0}",TeacherID)
    Return Await GetListAsync(Of PupilExamModel)("PupilExam/GetPupilExamByTeacherIDAsync",FilterString,UseMaster).ConfigureAwait(False)
  End Function
  
  ''' <summary>
  ''' Clears the model's change tracking only after the server reports success, so a failed call
  ''' leaves the model marked as changed and it can be sent again.
  ''' </summary>
  Public Async Function UpdatePupilExamAsync(PupilExamModel As PupilExamModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Rtn As ServerReplyContext = Await UpdateAsync("PupilExam", PupilExamModel,UseMaster).ConfigureAwait(False)
    If Rtn.Success Then PupilExamModel.AcceptAllChanges
    Return Rtn
  End Function
  ''' <summary>
  ''' An empty input list returns a new default reply without calling the server.
  ''' </summary>
  Public Async Function UpdatePupilExamListAsync(PupilExamModels As List(Of PupilExamModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    If PupilExamModels.Count > 0 Then
      
      ' Only added, modified or deleted models are sent, and unchanged ones are left untouched. If
      ' none qualify, the empty filtered list is still sent.
      Dim FilteredList As List(Of PupilExamModel) = PupilExamModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim Rtn As ServerReplyContext = Await UpdateListAsync("PupilExam", FilteredList,UseMaster).ConfigureAwait(False)
      If Rtn.Success Then
        ' Acceptance runs only over the models that were sent.
        For Each Item As PupilExamModel In FilteredList
          Item.AcceptAllChanges
        Next
      End If
      Return Rtn
    Else
      Return New ServerReplyContext
    End If
  End Function
  
  ''' <summary>
  ''' Validates the local table first and passes its ReplyObject, which is False when the table was
  ''' just rebuilt, to GetToSyncAsync. If validation fails, it returns an error reply without
  ''' calling GetToSyncAsync.
  ''' </summary>
  Public Async Function GetPupilExamToSyncAsync(LastSyncDateTime As DateTime,Offset As Integer, Take As Integer,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPupilExamModel))
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success Then
      Return Await GetToSyncAsync(Of syncPupilExamModel)("PupilExam",ValidateReply.ReplyObject,LastSyncDateTime,Offset,Take,UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim Rtn As New ServerLKModelListReplyContext(Of syncPupilExamModel)
      Rtn.SetError(ValidateReply.ErrorContext,"")
      Return Rtn
    End If
  End Function
  ''' <summary>
  ''' Wraps the single record in a one-item list so single and batch writes share one code path.
  ''' </summary>
  Public Async Function UpdatePupilExamToSyncAsync(RecordInSync As Boolean,syncPupilExamModel As syncPupilExamModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Return Await UpdatePupilExamListToSyncAsync(RecordInSync,new List(Of syncPupilExamModel) From {syncPupilExamModel},UseMasterDatabase)
  End Function
  ''' <summary>
  ''' Upserts each server record into the local table by primary key. The three commands are
  ''' prepared once and reused with their parameters cleared per record, and the Finally disposes
  ''' all three whatever the outcome. Records are written one at a time with no transaction here, so
  ''' a failure part way leaves the earlier records written and the rest unwritten.
  ''' </summary>
  Public Async Function UpdatePupilExamListToSyncAsync(RecordInSync As Boolean,syncPupilExamModels As List(Of syncPupilExamModel),Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim Rtn As New ServerReplyContext
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    ' The existence check decides, per record, between the update and insert commands below.
    Dim SyncSelectCommand As New SqliteCommand("Select [PupilExam] from " & TableName & " where PupilExam = @PupilExam", LocalDatabase.LocalDatabaseConnection)
    SyncSelectCommand.CommandType = CommandType.Text
    ' The update sets every data column from the record but not RecordDeleted, so a row already
    ' marked deleted stays marked after an update.
    Dim SyncUpdateCommand As New SqliteCommand("Update " & TableName & " Set [PupilExam] = @PupilExam,[ExamCode] = @ExamCode,[RetakeNo] = @RetakeNo,[ExamFee] = @ExamFee,[AccompanistFee] = @AccompanistFee,[VenueFee] = @VenueFee,[DateOfExam] = @DateOfExam,[TimeOfExam] = @TimeOfExam,[Length] = @Length,[Notes] = @Notes,[Accepted] = @Accepted,[LevelAchieved] = @LevelAchieved,[LastLetter] = @LastLetter,[PupilID] = @PupilID,[ExamBoard] = @ExamBoard,[TeacherID] = @TeacherID,[Grade] = @Grade,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PupilExam]= @PupilExam", LocalDatabase.LocalDatabaseConnection)
    SyncUpdateCommand.CommandType = CommandType.Text
    ' The insert fixes RecordDeleted to 0, so every newly inserted row is visible to the lookups.
    Dim SyncInsertCommand As New SqliteCommand("Insert into " & TableName & "([PupilExam],[ExamCode],[RetakeNo],[ExamFee],[AccompanistFee],[VenueFee],[DateOfExam],[TimeOfExam],[Length],[Notes],[Accepted],[LevelAchieved],[LastLetter],[PupilID],[ExamBoard],[TeacherID],[Grade],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PupilExam,@ExamCode,@RetakeNo,@ExamFee,@AccompanistFee,@VenueFee,@DateOfExam,@TimeOfExam,@Length,@Notes,@Accepted,@LevelAchieved,@LastLetter,@PupilID,@ExamBoard,@TeacherID,@Grade,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    SyncInsertCommand.CommandType = CommandType.Text
    Rtn = New ServerReplyContext
    Dim ex1 As Exception
    Dim ex2 As Exception
    Dim ex3 As Exception
    Dim ex4 As Exception
    Dim RecordExists As Boolean
    Try
      ' Each record is decided on its own. If a key appears twice in the list, the first copy is
      ' inserted and the second is updated, because the select sees the earlier insert. On a new
      ' database, however, both copies are inserted and the second fails the primary key.
      For Each SyncRecord As syncPupilExamModel In syncPupilExamModels 
        RecordExists = False
        ' On a database that LocalDatabase reports as new, the existence query is skipped and
        ' every record goes to the insert.
        If LocalDatabase.IsNewDatabase Then
          RecordExists = False
        Else
          SyncSelectCommand.Parameters.Clear
          SyncSelectCommand.Parameters.AddWithValue("@PupilExam",SyncRecord.PupilExam.ToString)
          Try
            ' Any returned row sets RecordExists; PupilExam is the primary key, so there is at
            ' most one.
            Using sdr As SqliteDataReader = Await SyncSelectCommand.ExecuteReaderAsync
              While sdr.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            ex1 = ex
            Rtn.Success = False
            Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex1,System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncSelectCommand)
            ' A failed existence check ends the whole batch at once; the Finally still disposes
            ' the commands.
            Return Rtn
          End Try
        End If
       
        
        If RecordExists Then
          SyncUpdateCommand.Parameters.Clear
          Try
            ' Guids are written as text to match the schema's text columns and the Guid.Parse
            ' calls in ReadLookup.
            SyncUpdateCommand.Parameters.AddWithValue("@PupilExam",SyncRecord.PupilExam.ToString)
            SyncUpdateCommand.Parameters.AddWithValue("@ExamCode",SyncRecord.ExamCode)
            SyncUpdateCommand.Parameters.AddWithValue("@RetakeNo",SyncRecord.RetakeNo)
            SyncUpdateCommand.Parameters.AddWithValue("@ExamFee",SyncRecord.ExamFee)
            SyncUpdateCommand.Parameters.AddWithValue("@AccompanistFee",SyncRecord.AccompanistFee)
            SyncUpdateCommand.Parameters.AddWithValue("@VenueFee",SyncRecord.VenueFee)
            ' Nullable values go through ProxyHelper.SetSQLiteNullable, with the type name
            ' selecting the conversion.
            SyncUpdateCommand.Parameters.AddWithValue("@DateOfExam",ProxyHelper.SetSQLiteNullable(SyncRecord.DateOfExam,"DateTime"))
            SyncUpdateCommand.Parameters.AddWithValue("@TimeOfExam",ProxyHelper.SetSQLiteNullable(SyncRecord.TimeOfExam,"DateTime"))
            SyncUpdateCommand.Parameters.AddWithValue("@Length",SyncRecord.Length)
            SyncUpdateCommand.Parameters.AddWithValue("@Notes",SyncRecord.Notes)
            SyncUpdateCommand.Parameters.AddWithValue("@Accepted",SyncRecord.Accepted)
            SyncUpdateCommand.Parameters.AddWithValue("@LevelAchieved",SyncRecord.LevelAchieved)
            SyncUpdateCommand.Parameters.AddWithValue("@LastLetter",SyncRecord.LastLetter)
            SyncUpdateCommand.Parameters.AddWithValue("@PupilID",SyncRecord.PupilID.ToString)
            SyncUpdateCommand.Parameters.AddWithValue("@ExamBoard",SyncRecord.ExamBoard.ToString)
            SyncUpdateCommand.Parameters.AddWithValue("@TeacherID",ProxyHelper.SetSQLiteNullable(SyncRecord.TeacherID,"Guid"))
            SyncUpdateCommand.Parameters.AddWithValue("@Grade",SyncRecord.Grade)
            ' RecordInSync True means the row now matches the server, so ModifiedDateTime is
            ' cleared and LastSyncDateTime is set to now. False marks the row as locally modified
            ' now and keeps the record's own LastSyncDateTime. Times are stored to the minute, so
            ' 14:05:59 is written as 14:05.
            If RecordInSync Then
              SyncUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime",DBNull.Value)
              SyncUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",Date.Now))
            Else
              SyncUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",Date.Now))
              SyncUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime",String.Format("{0:yyyy-MM-dd HH:mm}", SyncRecord.LastSyncDateTime))
            End If
            ' A failed update returns at once, leaving later records unwritten.
            Await SyncUpdateCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            ex2 = ex
            Rtn.Success = False
            Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex2,System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncUpdateCommand)
            Return Rtn
          End Try
        Else
          Try
            ' This parameter list mirrors the update's; both must stay matched to the columns
            ' created in ValidateLocalTable.
            SyncInsertCommand.Parameters.Clear
            SyncInsertCommand.Parameters.AddWithValue("@PupilExam",SyncRecord.PupilExam.ToString)
            SyncInsertCommand.Parameters.AddWithValue("@ExamCode",SyncRecord.ExamCode)
            SyncInsertCommand.Parameters.AddWithValue("@RetakeNo",SyncRecord.RetakeNo)
            SyncInsertCommand.Parameters.AddWithValue("@ExamFee",SyncRecord.ExamFee)
            SyncInsertCommand.Parameters.AddWithValue("@AccompanistFee",SyncRecord.AccompanistFee)
            SyncInsertCommand.Parameters.AddWithValue("@VenueFee",SyncRecord.VenueFee)
            SyncInsertCommand.Parameters.AddWithValue("@DateOfExam",ProxyHelper.SetSQLiteNullable(SyncRecord.DateOfExam,"DateTime"))
            SyncInsertCommand.Parameters.AddWithValue("@TimeOfExam",ProxyHelper.SetSQLiteNullable(SyncRecord.TimeOfExam,"DateTime"))
            SyncInsertCommand.Parameters.AddWithValue("@Length",SyncRecord.Length)
            SyncInsertCommand.Parameters.AddWithValue("@Notes",SyncRecord.Notes)
            SyncInsertCommand.Parameters.AddWithValue("@Accepted",SyncRecord.Accepted)
            SyncInsertCommand.Parameters.AddWithValue("@LevelAchieved",SyncRecord.LevelAchieved)
            SyncInsertCommand.Parameters.AddWithValue("@LastLetter",SyncRecord.LastLetter)
            SyncInsertCommand.Parameters.AddWithValue("@PupilID",SyncRecord.PupilID.ToString)
            SyncInsertCommand.Parameters.AddWithValue("@ExamBoard",SyncRecord.ExamBoard.ToString)
            SyncInsertCommand.Parameters.AddWithValue("@TeacherID",ProxyHelper.SetSQLiteNullable(SyncRecord.TeacherID,"Guid"))
            SyncInsertCommand.Parameters.AddWithValue("@Grade",SyncRecord.Grade)
            ' Same timestamp rule as in the update branch.
            If RecordInSync Then
              SyncInsertCommand.Parameters.AddWithValue("@ModifiedDateTime",DBNull.Value)
              SyncInsertCommand.Parameters.AddWithValue("@LastSyncDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",Date.Now))
            Else
              SyncInsertCommand.Parameters.AddWithValue("@ModifiedDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",Date.Now))
              SyncInsertCommand.Parameters.AddWithValue("@LastSyncDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",SyncRecord.LastSyncDateTime))
            End If
            Await SyncInsertCommand.ExecuteNonQueryAsync
          Catch ex As Exception
            ex3 = ex
            Rtn.Success = False
            Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex3,System.Reflection.MethodBase.GetCurrentMethod.ToString)
            Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncInsertCommand)
            ' A failed insert leaves the loop instead of returning; the reply already holds the
            ' error and is returned after the Finally disposes the commands.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches failures outside the per-command blocks and adds the connection string as extra
      ' detail.
      ex4 = ex
      Rtn.Success = False
      Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex4,System.Reflection.MethodBase.GetCurrentMethod.ToString)
      Rtn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      SyncSelectCommand.Dispose()
      SyncUpdateCommand.Dispose()
      SyncInsertCommand.Dispose()
    End Try
    Return Rtn
  End Function
  
  ''' <summary>
  ''' RecordInSync True removes the row outright; False sets RecordDeleted to 1, so the row stays
  ''' local but every lookup in this class hides it. A key with no matching row changes nothing and
  ''' still reports success.
  ''' </summary>
  Public Async Function DeletePupilExamToSyncAsync(RecordInSync As Boolean,PupilExam As Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Dim Rtn As New ServerReplyContext
    Dim ex1 As Exception
    Dim ex2 As Exception
    If RecordInSync=True Then
      Using SyncDeleteCommand As New SqliteCommand("Delete from " & TableName & " where [PupilExam] = @PupilExam", LocalDatabase.LocalDatabaseConnection)
        SyncDeleteCommand.CommandType = CommandType.Text
        Try
          ' The key is bound in its text form, matching how the sync methods store it.
          SyncDeleteCommand.Parameters.AddWithValue("@PupilExam",PupilExam.ToString)
          Await SyncDeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          ex1 = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex1,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncDeleteCommand)
        End Try
      End Using
    Else
      Using SyncDeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PupilExam] = @PupilExam", LocalDatabase.LocalDatabaseConnection)
        SyncDeleteCommand.CommandType = CommandType.Text
        Try
          SyncDeleteCommand.Parameters.AddWithValue("@PupilExam",PupilExam.ToString)
          Await SyncDeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          ex2 = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex2,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncDeleteCommand)
        End Try
      End Using
    End If
    Return Rtn
  End Function
  
  ''' <summary>
  ''' Applies the same rule as DeletePupilExamToSyncAsync to many keys in a single statement.
  ''' </summary>
  Public Async Function DeletePupilExamListToSyncAsync(RecordInSync As Boolean,syncPupilExamGuids As List(Of Guid),Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Dim GuidList As String = ""
    ' Builds a quoted, comma-separated list for the In clause; two keys become
    ' 'first-key','second-key'.
    For Each Guid In syncPupilExamGuids
      If GuidList <> "" Then GuidList += ","
      GuidList += "'" & Guid.ToString & "'"
    Next
    Dim Rtn As New ServerReplyContext
    Dim ex1 As Exception
    Dim ex2 As Exception
    If RecordInSync=True Then
      Using SyncDeleteCommand As New SqliteCommand("Delete from " & TableName & " where [PupilExam] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        SyncDeleteCommand.CommandType = CommandType.Text
        Try
          Await SyncDeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          ex1 = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex1,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncDeleteCommand)
        End Try
      End Using
    Else
      Using SyncDeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PupilExam] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        SyncDeleteCommand.CommandType = CommandType.Text
        Try
          Await SyncDeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          ex2 = ex
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex2,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SyncDeleteCommand)
        End Try
      End Using
    End If
    Return Rtn
  End Function
  
  
  ''' <summary>
  ''' Returns every non-deleted row. The optional Predicate is placed verbatim into the where
  ''' clause, so it must be a valid SQLite condition over this table.
  ''' </summary>
  Public Async Function PupilExamLookupAsync(Optional Predicate As String = "",Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPupilExamModel))
    Dim Rtn As New ServerLKModelListReplyContext(Of LKPupilExamModel)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    If ValidateReply.Success Then
      Dim Filter As String = ""
      ' The base class can supply a sort clause; when it returns an empty string, rows are ordered
      ' by ExamCode.
      Dim SortOrder As String = GetLookupListSortOrder
      If SortOrder = "" Then SortOrder = "order by " & TableName & ".ExamCode"
      
      Filter = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        Filter += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
      Else
        ' The predicate is wrapped in parentheses so an OR inside it stays under the deleted
        ' filter: "A or B" becomes "where (A or B) and tblPupilExam.RecordDeleted = 0".
        Filter += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
      End If
      Using cmd As New SqliteCommand(Filter, LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            While sdr.Read
              Rtn.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return Rtn
        Catch ex As Exception
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return Rtn
        End Try
      End Using
    End If
    ' Reached only when validation failed, since both paths above return.
    Rtn.Success = False
    Rtn.ErrorContext = ValidateReply.ErrorContext
    Return Rtn
  End Function
  
  
  ''' <summary>
  ''' Reads one non-deleted row by key. If no row matches, this code never assigns Model and the
  ''' reply keeps the state it was created with.
  ''' </summary>
  Public Async Function PupilExamLookupItemAsync(ID As Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPupilExamModel))
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If ValidateReply.Success Then
      Dim TableName As String = "tblPupilExam"
      If UseMasterDatabase Then TableName += "Master"
      Dim Rtn As New ServerLKModelReplyContext(Of LKPupilExamModel)
      ' The Guid's default text form matches the text the sync methods store, so the string
      ' comparison finds the row.
      Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where PupilExam = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            ' Runs at most once, since PupilExam is the primary key.
            While sdr.Read
              Rtn.Model = ReadLookup(sdr)
            End While
          End Using
          Return Rtn
        Catch ex As Exception
          Rtn.Success = False
          Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return Rtn
        End Try
      End Using
    Else
      Return New ServerLKModelReplyContext(Of LKPupilExamModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
    End If
  End Function
  
  ''' <summary>
  ''' Reads the non-deleted rows for one pupil in lookup form; a validation failure returns its
  ''' error before any query runs.
  ''' </summary>
  Public Async Function PupilExamLookupByPupilIDAsync(PupilID As Guid,Optional UseMasterDatabase As Boolean = False) As Task (Of ServerModelListReplyContext(Of LKPupilExamModel))
    Dim Rtn As New ServerModelListReplyContext(Of LKPupilExamModel)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then
      Rtn.Success = False
      Rtn.ErrorContext = ValidateReply.ErrorContext
      Return Rtn
    End If
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Dim Filter As String = ""
    Dim SortOrder As String = GetLookupListSortOrder
    ' The default sort here is the unqualified column name, unlike the table-qualified default in
    ' PupilExamLookupAsync; with a single table both order the same way.
    If SortOrder = "" Then SortOrder = "order by ExamCode"
    
    Filter = LookupSQL(UseMasterDatabase)
    ' String.Format fills {0} with the Guid's hyphenated text, matching the stored PupilID.
    Filter += " where PupilID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using cmd As New SqliteCommand(String.Format(Filter,PupilID), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While sdr.Read
            Rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
        Return Rtn
      Catch ex As Exception
        Rtn.Success = False
        Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod.ToString)
        Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return Rtn
      End Try
    End Using
  End Function
  
  ''' <summary>
  ''' Same pattern as the PupilID lookup, filtered on ExamBoard.
  ''' </summary>
  Public Async Function PupilExamLookupByExamBoardAsync(ExamBoard As Guid,Optional UseMasterDatabase As Boolean = False) As Task (Of ServerModelListReplyContext(Of LKPupilExamModel))
    Dim Rtn As New ServerModelListReplyContext(Of LKPupilExamModel)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then
      Rtn.Success = False
      Rtn.ErrorContext = ValidateReply.ErrorContext
      Return Rtn
    End If
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Dim Filter As String = ""
    Dim SortOrder As String = GetLookupListSortOrder
    If SortOrder = "" Then SortOrder = "order by ExamCode"
    
    Filter = LookupSQL(UseMasterDatabase)
    Filter += " where ExamBoard = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using cmd As New SqliteCommand(String.Format(Filter,ExamBoard), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While sdr.Read
            Rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
        Return Rtn
      Catch ex As Exception
        Rtn.Success = False
        Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod.ToString)
        Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return Rtn
      End Try
    End Using
  End Function
  
  ''' <summary>
  ''' Same pattern again for TeacherID. Rows whose TeacherID is null never match, because a null
  ''' column compared with a quoted Guid is not true.
  ''' </summary>
  Public Async Function PupilExamLookupByTeacherIDAsync(TeacherID As Guid,Optional UseMasterDatabase As Boolean = False) As Task (Of ServerModelListReplyContext(Of LKPupilExamModel))
    Dim Rtn As New ServerModelListReplyContext(Of LKPupilExamModel)
    Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not ValidateReply.Success Then
      Rtn.Success = False
      Rtn.ErrorContext = ValidateReply.ErrorContext
      Return Rtn
    End If
    Dim TableName As String = "tblPupilExam"
    If UseMasterDatabase Then TableName += "Master"
    Dim Filter As String = ""
    Dim SortOrder As String = GetLookupListSortOrder
    If SortOrder = "" Then SortOrder = "order by ExamCode"
    
    Filter = LookupSQL(UseMasterDatabase)
    Filter += " where TeacherID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    Using cmd As New SqliteCommand(String.Format(Filter,TeacherID), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While sdr.Read
            Rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
        Return Rtn
      Catch ex As Exception
        Rtn.Success = False
        Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod.ToString)
        Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return Rtn
      End Try
    End Using
  End Function
  
End Class
