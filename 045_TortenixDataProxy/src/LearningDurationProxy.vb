Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class LearningDurationProxy
  Inherits TortenixBaseProxy
  Sub New()
    MyBase.New()
  End Sub
  Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub
#Region "Local Table Structure"
  Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    'Make sure the local databae has been validated. If it has there is not need to valiate the database again
    Dim LocalTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LocalTable = LocalTable & "Master"
    If Not LocalDatabase.ValidatedObjectList.Contains(LocalTable) Then
      Dim CurrentVersionNo As Integer = 2
      Dim src = LocalDatabase.GetLocalObjectVersionNo(LocalTable)
      If Not src.Success Then
        rc = src.asServerObjectReplyContext(False)
        Return rc
      End If
      Dim teSrc = LocalDatabase.TableExists(LocalTable)
      If Not teSrc.Success Then Return teSrc
      'If they do not match drop the table and recreate it
      If src.ReplyObject <> CurrentVersionNo OrElse Not teSrc.ReplyObject Then
        If teSrc.ReplyObject Then
          Dim xSrc = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTable & "")
          If Not xSrc.Success Then
            rc.Success = False
            rc.ErrorContext = xSrc.ErrorContext
            Return rc
          End If
        End If
        'Create the new table
        Dim SQL As New System.Text.StringBuilder
        SQL.AppendLine("CREATE TABLE " & LocalTable & "(")
        SQL.AppendLine("  [LearningDuration] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [LearningDurationDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Position] [int]  Not NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim cSrc = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not cSrc.Success Then
          rc.Success = False
          rc.ErrorContext = cSrc.ErrorContext
          Return rc
        End If
        'Update or add the version number to the SyncTable
        If src.ReplyObject = -1 Then
          cSrc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTable & "',2)")
          If Not cSrc.Success Then
            rc.Success = False
            rc.ErrorContext = cSrc.ErrorContext
            Return rc
          End If
        Else
          cSrc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & LocalTable & "'")
          If Not cSrc.Success Then
            rc.Success = False
            rc.ErrorContext = cSrc.ErrorContext
            Return rc
          End If
        End If
        rc.ReplyObject = False
      End If
      LocalDatabase.ValidatedObjectList.Add(LocalTable & "")
    End If
    Return rc
  End Function
#End Region
#Region "Lookup Code"
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As Models.LKLearningDurationModel
    Dim model As Models.LKLearningDurationModel = New Models.LKLearningDurationModel() _
          With {.LearningDuration = Guid.Parse(CType(sdr.Item("LearningDuration"),
              String)),
                .LearningDurationDsc = CType(sdr.Item("LearningDurationDsc"), String),
                .Position = CType(sdr.Item("Position"), Integer),
                .Archive = CType(sdr.Item("Archive"), Boolean)}
    Return model
  End Function
  Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim LookupTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LookupTable = LookupTable & "Master"
    Return "Select * from " & LookupTable & ""
  End Function
#End Region
#Region "Model Resources"
  Public Async Function GetLearningDurationListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of LearningDurationModel))
    'Set the Parameter List
    Dim ParameterList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetListAsync(Of LearningDurationModel)("LearningDuration/" & NameOf(GetLearningDurationListAsync), ParameterList, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetLearningDurationAsync(LearningDuration As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of LearningDurationModel))
    'Set the Parameter List
    Dim ParameterList As String = $"LearningDuration={LearningDuration}"
    Return Await GetAsync(Of LearningDurationModel)(NameOf(LearningDurationModel).Replace("Model", ""), ParameterList, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function UpdateLearningDurationAsync(LearningDurationModel As LearningDurationModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim rc = Await UpdateAsync(NameOf(LearningDurationModel).Replace("Model", ""), LearningDurationModel, UseMaster).ConfigureAwait(False)
    If rc.Success Then LearningDurationModel.AcceptAllChanges()
    Return rc
  End Function
#End Region
#Region "Sync Code"
  ''' <summary>
  ''' Returns a list of models that need to be updated on the client. This method is called from the client and executed on the server
  ''' </summary>
  ''' <param name="LastSyncDateTime">Last time the client was syncronized</param>
  ''' <param name="Offset">Number or rows to skip before returning models.</param>
  ''' <param name="Take">Number of rows to return</param>
  ''' <param name="UseMasterDatabase">A boolean indicating whether to return the specified model from the master or primary database.</param>
  ''' <returns>ServerLKModelListReplyContext(of Models.syncLearningDurationModel object) which includes an error and/or list of syncLearningDurationModel objects for the client to update its local data.</returns>
  ''' <remarks>This object used the GetToSyncAsync() function provided in the base proxy. </remarks>
  Public Async Function GetLearningDurationToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncLearningDurationModel))
    'First validate the local table exists
    Dim rc = ValidateLocalTable(UseMasterDatabase)
    If rc.Success Then Return Await GetToSyncAsync(Of syncLearningDurationModel)(NameOf(syncLearningDurationModel).Replace("Model", ""), rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Dim rvc As New ServerLKModelListReplyContext(Of syncLearningDurationModel)
    rvc.SetError(rc.ErrorContext, "")
    Return rvc
  End Function
  ''' <summary>
  ''' Updates or adds a single record to the client database. This command is executed on the client after records 
  ''' have been updated/added/deleted on the server.
  ''' </summary>
  ''' <param name="RecordInSync">Boolean which indicates whether the record being synchonized is already syncronized or not. A TRUE
  ''' value means the record was updated locally but synchronized with the server. A value of FALSE indicates the record was updated
  ''' on the server during the synchronization process.</param>
  ''' <param name="syncLearningDurationModel">syncLearningDurationModel object to update or add to the client database.</param>
  ''' <param name="UseMasterDatabase">Boolean indiciating whether the record should be added to the master database. </param>
  ''' <returns>ServerReplyContext indicating whether the record was updated or not.</returns>
  Public Async Function UpdateLearningDurationToSyncAsync(RecordInSync As Boolean, syncLearningDurationModel As syncLearningDurationModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim ModelList As List(Of syncLearningDurationModel) = New List(Of syncLearningDurationModel)
    ModelList.Add(syncLearningDurationModel)
    Return Await UpdateLearningDurationListToSyncAsync(RecordInSync, ModelList, UseMasterDatabase)
  End Function
  ''' <summary>
  ''' Updates or adds a list of records to the client when called via a SyncRequest
  ''' </summary>
  ''' <param name="RecordInSync">Boolean indiciating that records being synchoronized are already synchronized on the server.
  ''' This would be true if the records had previously been updated on the server since the last synchronizatio</param>
  ''' <param name="syncLearningDurationModels">List (of syncLearningDurationModel) objects. </param>
  ''' <param name="UseMasterDatabase">Boolean indicating whether the master database is being used or not.</param>
  ''' <returns>ServerReplyContext indicating success or failure of the reply </returns>
  ''' <remarks>This function is called from the client. </remarks>
  Public Async Function UpdateLearningDurationListToSyncAsync(RecordInSync As Boolean, syncLearningDurationModels As List(Of syncLearningDurationModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    'Make sure the local exists
    Dim rc = ValidateLocalTable(UseMasterDatabase)
    If Not rc.Success Then Return rc.ToServerReplyContext
    'Setup the local table name
    Dim LocalTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LocalTable = LocalTable & "Master"
    'Setup the commands
    Dim cmdCheckExists As New SqliteCommand("Select [LearningDuration] from " & LocalTable & " where LearningDuration = @LearningDuration", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    Dim cmdUpDate As New SqliteCommand("Update " & LocalTable & " Set [LearningDuration] = @LearningDuration,[LearningDurationDsc] = @LearningDurationDsc,[Position] = @Position,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LearningDuration]= @LearningDuration", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    Dim cmdInsert As New SqliteCommand("Insert into " & LocalTable & "([LearningDuration],[LearningDurationDsc],[Position],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LearningDuration,@LearningDurationDsc,@Position,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
    Dim rvc As New ServerReplyContext
    Try
      For Each ldm In syncLearningDurationModels
        Dim RecordExists As Boolean = False
        'Check if record exists or not
        If LocalDatabase.IsNewDatabase Then
          RecordExists = False 'We want to skip the check as the database is or will be empty, so just add the record.
        Else
          cmdCheckExists.Parameters.Clear()
          cmdCheckExists.Parameters.AddWithValue("@LearningDuration", ldm.LearningDuration.ToString)
          Try
            Using sdr = Await cmdCheckExists.ExecuteReaderAsync
              While sdr.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            rvc.Success = False
            rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckExists)
            Return rvc
          End Try
        End If
        'Update or add the record
        If RecordExists Then
          'Update the record
          cmdUpDate.Parameters.Clear()
          Try
            cmdUpDate.Parameters.AddWithValue("@LearningDuration", ldm.LearningDuration.ToString)
            cmdUpDate.Parameters.AddWithValue("@LearningDurationDsc", ldm.LearningDurationDsc)
            cmdUpDate.Parameters.AddWithValue("@Position", ldm.Position)
            cmdUpDate.Parameters.AddWithValue("@Archive", ldm.Archive)
            If RecordInSync Then
              cmdUpDate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              cmdUpDate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              cmdUpDate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now)) 'This is our record modified value
              cmdUpDate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ldm.LastSyncDateTime))
            End If
            Await cmdUpDate.ExecuteNonQueryAsync
          Catch ex As Exception
            rvc.Success = False
            rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpDate)
            Return rvc
          End Try
        Else
          'Add the record
          Try
            cmdInsert.Parameters.Clear()
            cmdInsert.Parameters.AddWithValue("@LearningDuration", ldm.LearningDuration.ToString)
            cmdInsert.Parameters.AddWithValue("@LearningDurationDsc", ldm.LearningDurationDsc)
            cmdInsert.Parameters.AddWithValue("@Position", ldm.Position)
            cmdInsert.Parameters.AddWithValue("@Archive", ldm.Archive)
            If RecordInSync Then
              cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now)) 'This is our record modified value
              cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ldm.LastSyncDateTime))
            End If
            Await cmdInsert.ExecuteNonQueryAsync
          Catch ex As Exception
            rvc.Success = False
            rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      rvc.Success = False
      rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      rvc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      cmdCheckExists.Dispose()
      cmdUpDate.Dispose()
      cmdInsert.Dispose()
    End Try
    Return rvc
  End Function
  ''' <summary>
  '''    Deletes a LearningDuration From The Client Database when method is called via a SyncRequest
  ''' </summary>
  ''' <param name="Recordinsync">Boolean indiciating that records being synchoronized are already synchronized on the server.
  ''' This would be true if the records had previously been updated on the server since the last synchronizatio</param>
  ''' <param name="UseMasterDatabase">Boolean indicating whether the master database is being used or not.</param>
  ''' <returns>ServerReplyContext</returns>
  ''' <remarks>This method is usually run on the client from within a TortenixBaseProxy.SyncReuqest method. It can also be run by a web service</remarks>
  Public Async Function DeleteLearningDurationToSyncAsync(RecordInSync As Boolean, LearningDuration As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rc = ValidateLocalTable(UseMasterDatabase)
    If Not rc.Success Then Return rc.ToServerReplyContext
    'Setup the local table name
    Dim LocalTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LocalTable = LocalTable & "Master"
    Dim rvc = New ServerReplyContext
    If RecordInSync Then
      Using cmdDelete As SqliteCommand = New SqliteCommand("Delete from " & LocalTable & " where [LearningDuration] = @LearningDuration", LocalDatabase.LocalDatabaseConnection)
        cmdDelete.CommandType = CommandType.Text
        Try
          cmdDelete.Parameters.AddWithValue("@LearningDuration", LearningDuration.ToString)
          Await cmdDelete.ExecuteNonQueryAsync
        Catch ex As Exception
          rvc.Success = False
          rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
        End Try
      End Using
    Else
      Using cmdDelete As SqliteCommand = New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [LearningDuration] = @LearningDuration", LocalDatabase.LocalDatabaseConnection)
        cmdDelete.CommandType = CommandType.Text
        Try
          cmdDelete.Parameters.AddWithValue("@LearningDuration", LearningDuration.ToString)
          Await cmdDelete.ExecuteNonQueryAsync
        Catch ex As Exception
          rvc.Success = False
          rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
        End Try
      End Using
    End If
    Return rvc
  End Function
  ''' <summary>
  ''' Deletes LearningDuration from client database when called via a SyncRequest
  ''' </summary>
  ''' <param name="RecordInSync">Boolean indiciating that records being synchoronized are already synchronized on the server.
  ''' This would be true if the records had previously been updated on the server since the last synchronizatio</param>
  ''' <param name="syncLearningDurationGuids">List (of Guids)</param>
  ''' <param name="UseMasterDatabase">Boolean indicating whether the master database is being used or not.</param>
  ''' <returns>ServerReplyContext</returns>
  ''' <remarks>This method is usually run on the client from within a TortenixBaseProxy.SyncReuqest method. It can also be run by a web service</remarks>
  Public Async Function DeleteLearningDurationListToSyncAsync(RecordInSync As Boolean, syncLearningDurationGuids As List(Of Guid),
                                                          Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rc = ValidateLocalTable(UseMasterDatabase)
    If Not rc.Success Then Return rc.ToServerReplyContext
    'Setup the local table name
    Dim LocalTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LocalTable = LocalTable & "Master"
    Dim GuidList As String = ""
    For Each Guid In syncLearningDurationGuids
      If GuidList <> "" Then GuidList = GuidList & ","
      GuidList = GuidList & "'" & Guid.ToString & "'"
    Next
    Dim rvc = New ServerReplyContext
    If RecordInSync Then
      Using cmdDelete As SqliteCommand = New SqliteCommand("Delete from " & LocalTable & " where [LearningDuration] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        cmdDelete.CommandType = CommandType.Text
        Try
          Await cmdDelete.ExecuteNonQueryAsync
        Catch ex As Exception
          rvc.Success = False
          rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
        End Try
      End Using
    Else
      Using cmdDelete As SqliteCommand = New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [LearningDuration] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        cmdDelete.CommandType = CommandType.Text
        Try
          Await cmdDelete.ExecuteNonQueryAsync
        Catch ex As Exception
          rvc.Success = False
          rvc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rvc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
        End Try
      End Using
    End If
    Return rvc
  End Function
#End Region
#Region "LookupCode"
  Public Async Function LearningDurationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKLearningDurationModel))
    Dim rc As New ServerLKModelListReplyContext(Of LKLearningDurationModel)
    Dim cvm = ValidateLocalTable(UseMasterDatabase)
    Dim LookupTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LookupTable = LookupTable & "Master"
    If cvm.Success Then
      Dim SQL As String = ""
      Dim Sort As String = GetLookupListSortOrder()
      If Sort = "" Then Sort = "order by " & LookupTable & ".LearningDurationDsc"
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL = SQL & " where " & LookupTable & ".RecordDeleted = 0 " & Sort
      Else
        SQL = SQL & " where (" & Predicate & ") and " & LookupTable & ".RecordDeleted = 0 " & Sort
      End If
      Using cmdReader = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
        Try
          cmdReader.CommandType = CommandType.Text
          Using sdr = Await cmdReader.ExecuteReaderAsync
            While sdr.Read
              rc.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdReader)
        End Try
      End Using
    Else
      rc.Success = False
      rc.ErrorContext = cvm.ErrorContext
    End If
    Return rc
  End Function
  Public Async Function LearningDurationLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelReplyContext(Of LKLearningDurationModel))
    Dim rc As Models.ServerLKModelReplyContext(Of LKLearningDurationModel)
    Dim cvm = ValidateLocalTable(UseMasterDatabase)
    Dim LookupTable As String = "tblLearningDuration"
    If UseMasterDatabase Then LookupTable = LookupTable & "Master"
    If cvm.Success Then
      rc = New Models.ServerLKModelReplyContext(Of LKLearningDurationModel)
      Using cmdLookup = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where LearningDuration = '{0}' and " & LookupTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          cmdLookup.CommandType = CommandType.Text
          Using sdr = Await cmdLookup.ExecuteReaderAsync
            While sdr.Read
              rc.Model = ReadLookup(sdr)
            End While
          End Using
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLookup)
        End Try
      End Using
    Else
      rc = New Models.ServerLKModelReplyContext(Of LKLearningDurationModel) With {.Success = False, .ErrorContext = cvm.ErrorContext}
    End If
    Return rc
  End Function
#End Region

End Class
