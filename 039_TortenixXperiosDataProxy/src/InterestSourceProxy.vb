' Reads and writes interest source records in two places: a local SQLite table and a remote
' service reached through generic helpers inherited from the base proxy. The local table is named
' tblInterestSource, or tblInterestSourceMaster when UseMasterDatabase is set, and every local
' method rebuilds that name the same way. ValidateLocalTable creates or rebuilds the table that
' the sync, delete and lookup methods then use. Local sync writes run inside one transaction per
' call and report failures through the reply's Success and ErrorContext rather than by throwing.
' Remote saves call AcceptAllChanges on models only after the service reports success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class InterestSourceProxy : Inherits TortenixBaseProxy

#Region "New"
  ''' <summary>
  ''' Sets nothing itself, so APIKey, UseMasterDatabase and UseUnauthorisedAPIService keep whatever
  ''' values the base class gives them.
  ''' </summary>
  Public Sub New()

  End Sub
  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the two
  ''' constructors behave differently when that argument is left out.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Sets no API key, so any key comes from the base class.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    UseMasterDatabase = UseMaster
  End Sub
#End Region

#Region "Local Database"

  ''' <summary>
  ''' ReplyObject is True when the table already exists at the expected version and False when it
  ''' had to be created or rebuilt. Success is False if any step fails. For example, if the stored
  ''' version is 0 and the table exists, the table is dropped, the create statements run, and the
  ''' reply holds True for Success and False for ReplyObject.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim Reply As New ServerObjectReplyContext(Of Boolean) With {
      .ReplyObject = True
    }

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Using db As New DatabaseConnection
      ' This is the schema version the code expects. Changing it makes every local copy whose
      ' stored version differs get dropped and recreated on the next call, so the rows it held are
      ' lost.
      Dim LocalVersionNo = 1
      Dim LocalRemoteVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
      If LocalRemoteVersionNoReply.Success = False Then
        ' A failed version read is turned into a Boolean reply with ReplyObject False and returned
        ' before the table is touched.
        Return LocalRemoteVersionNoReply.AsServerObjectReplyContext(False)
      End If
      Dim LocalTableExistsReply = LocalDatabase.TableExists(TableName, db.Connection)
      If LocalTableExistsReply.Success = False Then
        Return LocalTableExistsReply
      End If

      ' The table is rebuilt if the stored version differs from LocalVersionNo or the table is
      ' missing. If both checks pass, the table is left as it is.
      If LocalRemoteVersionNoReply.ReplyObject <> LocalVersionNo OrElse LocalTableExistsReply.ReplyObject = False Then
        If LocalTableExistsReply.ReplyObject = True Then
          ' The drop runs only when the table exists, because dropping a missing table would fail
          ' before the create statements could run.
          Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, db.Connection)
          If Not DropReply.Success Then
            Reply.Success = False
            Reply.ErrorContext = DropReply.ErrorContext
            Return Reply
          End If
        End If
        ' GetCreateSQLite returns a list of statements, which run in order. The first one that
        ' fails ends the loop, and its error is returned.
        Dim InterestSourceSQLList = InterestSourceModel.GetCreateSQLite(UseMasterDatabase)
        For Each CmdSQL In InterestSourceSQLList
          Dim CreateReply = LocalDatabase.ExecuteLocalSQL(CmdSQL, db.Connection)
          If Not CreateReply.Success Then
            Reply.Success = False
            Reply.ErrorContext = CreateReply.ErrorContext
            Return Reply
          End If
        Next
        ' Reaching this point means the table was rebuilt, which the caller can tell from
        ' ReplyObject being False.
        Reply.ReplyObject = False
      End If
    End Using
    Return Reply
  End Function

  ''' <summary>
  ''' Maps the reader's current row to a lookup model. The key is stored as text and parsed back
  ''' into a Guid, and text that is not a Guid throws, which reaches the caller's Catch. The method
  ''' is Shared and keeps no state.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKInterestSourceModel
    Return New LKInterestSourceModel With {
      .InterestSource = Guid.Parse(sdr("InterestSource")),
      .InterestSourceDsc = sdr("InterestSourceDsc"),
      .Archive = sdr("Archive")
      }
  End Function
  ''' <summary>
  ''' Returns an unfiltered select of every column. Callers append their own where and order by
  ''' clauses.
  ''' </summary>
  Public Function LookupSQL() As String

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    LookupSQL = String.Format("Select * from {0}", TableName)
    Return LookupSQL
  End Function

  ''' <summary>
  ''' Upserts each model by key in one transaction, which is committed only after the whole list has
  ''' been processed. Any failure returns before the commit, so none of the list is saved. An empty
  ''' list skips the loop and commits an empty transaction.
  ''' </summary>
  Public Async Function UpdateInterestSourceListToSyncAsync(RecordInSync As Boolean, InterestSourceModels As List(Of InterestSourceModel)) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext
    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using DB As New DatabaseConnection
      ' Under Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which takes its
      ' lock at the first statement rather than at once.
      Using Trans = DB.Connection.BeginTransaction(True)
        ' Despite its name, InsertCommand is a Select and only tests whether a row with this key
        ' already exists.
        Dim InsertCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format("Select [InterestSource] from {0} where InterestSource = @InterestSource", TableName), DB.Connection, Trans)
        InsertCommand.CommandType = CommandType.Text
        ' All three commands are built once and reused for every model. Clearing their parameters
        ' each time stops AddWithValue from adding the same parameter names again.
        Dim UpdateCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format("Update {0} Set [InterestSource] = @InterestSource,[InterestSourceDsc] = @InterestSourceDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [InterestSource]= @InterestSource", TableName), DB.Connection, Trans)
        UpdateCommand.CommandType = System.Data.CommandType.Text
        ' Inserted rows always start with RecordDeleted = 0, so the lookups, which filter on
        ' RecordDeleted = 0, can see them.
        Dim AddCommand = New Microsoft.Data.Sqlite.SqliteCommand(String.Format("Insert into {0}([InterestSource],[InterestSourceDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@InterestSource,@InterestSourceDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", TableName), DB.Connection, Trans)
        AddCommand.CommandType = System.Data.CommandType.Text
        Try
          For Each InterestSourceModel In InterestSourceModels
            Dim Exists = False
            InsertCommand.Parameters.Clear()
            ' The Guid is written as text with ToString. Every other query here compares against
            ' the key in the same text form.
            InsertCommand.Parameters.AddWithValue("@InterestSource", InterestSourceModel.InterestSource.ToString)
            Try
              Using sdr = Await InsertCommand.ExecuteReaderAsync
                ' Finding any matching row sets Exists, so the model goes through the update
                ' branch instead of the insert.
                Do While sdr.Read()
                  Exists = True
                Loop
              End Using
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
              Return Reply
            End Try

            ' The Update sets InterestSource to the value it is matched on, so the key stays
            ' unchanged.
            If Exists = True Then
              UpdateCommand.Parameters.Clear()
              Try
                UpdateCommand.Parameters.AddWithValue("@InterestSource", InterestSourceModel.InterestSource.ToString)
                UpdateCommand.Parameters.AddWithValue("@InterestSourceDsc", InterestSourceModel.InterestSourceDsc)
                UpdateCommand.Parameters.AddWithValue("@Archive", InterestSourceModel.Archive)
                ' When RecordInSync is True, ModifiedDateTime is cleared and LastSyncDateTime is
                ' stamped with the current time. When it is False, ModifiedDateTime is stamped
                ' instead and the model's own LastSyncDateTime is kept.
                If RecordInSync Then
                  UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  ' Times are stored as local-time text with fields of fixed width, largest unit
                  ' first, so comparing the strings orders them by time.
                  UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                Else
                  UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                  UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", InterestSourceModel.LastSyncDateTime))
                End If
                Await UpdateCommand.ExecuteNonQueryAsync
              Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                Return Reply
              End Try
            Else
              Try
                AddCommand.Parameters.Clear()
                AddCommand.Parameters.AddWithValue("@InterestSource", InterestSourceModel.InterestSource.ToString)
                AddCommand.Parameters.AddWithValue("@InterestSourceDsc", InterestSourceModel.InterestSourceDsc)
                AddCommand.Parameters.AddWithValue("@Archive", InterestSourceModel.Archive)
                If RecordInSync Then
                  AddCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  AddCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                Else
                  AddCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                  AddCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", InterestSourceModel.LastSyncDateTime))
                End If
                Await AddCommand.ExecuteNonQueryAsync
              Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(AddCommand)
                ' Like a failed lookup or update, a failed insert returns inside the
                ' transaction's Using block, so nothing from this call is committed.
                Return Reply
              End Try
            End If
          Next
        Catch ex As Exception
          ' Catches anything thrown outside the per-command Try blocks. The error records the
          ' connection string instead of a command's SQL.
          Reply.Success = False
          Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Reply.ErrorContext.AdditionalInformation = "Connection String : " & DB.Connection.ConnectionString
          Return Reply
        End Try
        ' This line is reached only after every model has been looked up and then updated or
        ' inserted without error.
        Trans.Commit()
      End Using
    End Using
    Return Reply
  End Function

  ''' <summary>
  ''' With RecordInSync True the row is removed. Otherwise it is marked with RecordDeleted = 1,
  ''' which hides it from the lookups but keeps it in the table.
  ''' </summary>
  Public Async Function DeleteInterestSourceToSyncAsync(RecordInSync As Boolean, InterestSource As Guid) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Using DB As New DatabaseConnection
      Using Trans = DB.Connection.BeginTransaction(True)
        If RecordInSync Then
          Using cmd = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [InterestSource] = @InterestSource", DB.Connection, Trans)
            cmd.CommandType = CommandType.Text
            Try
              cmd.Parameters.AddWithValue("@InterestSource", InterestSource.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd = New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [InterestSource] = @InterestSource", DB.Connection, Trans)
            cmd.CommandType = CommandType.Text
            Try
              cmd.Parameters.AddWithValue("@InterestSource", InterestSource.ToString)
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If
        ' The commit runs after either branch, including when the Catch has recorded an error in
        ' Reply.
        Trans.Commit()
      End Using
    End Using
    Return Reply
  End Function

  ''' <summary>
  ''' Applies the same hard delete or RecordDeleted mark as DeleteInterestSourceToSyncAsync, but to
  ''' every listed key in a single statement.
  ''' </summary>
  Public Async Function DeleteInterestSourceListToSyncAsync(RecordInSync As Boolean, syncInterestSourceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    ' Builds a comma-separated list of quoted keys for the In clause. For two Guids it becomes
    ' '<first>','<second>'.
    Dim idList = ""
    For Each g In syncInterestSourceGuids
      ' A comma goes before every key except the first.
      If idList <> "" Then idList = idList & ","
      idList = idList & "'" & g.ToString & "'"
    Next

    Using DB As New DatabaseConnection
      Using Trans = DB.Connection.BeginTransaction(True)
        If RecordInSync Then
          Using cmd = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [InterestSource] In (" &
                                                            idList & ")", DB.Connection, Trans)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        Else
          Using cmd = New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [InterestSource] In (" &
                                                            idList & ")", DB.Connection, Trans)
            cmd.CommandType = CommandType.Text
            Try
              Await cmd.ExecuteNonQueryAsync
            Catch ex As Exception
              Reply.Success = False
              Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
          End Using
        End If
        ' As in the single delete, the commit is reached whether or not the statement's Catch
        ' recorded an error.
        Trans.Commit()
      End Using
    End Using
    Return Reply
  End Function

#End Region

#Region "Lookups"

  ''' <summary>
  ''' Returns the rows that are not soft-deleted, optionally narrowed by Predicate and then sorted.
  ''' Each row is mapped with ReadLookup.
  ''' </summary>
  Public Async Function InterestSourceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKInterestSourceModel))
    Dim Reply = New ServerLKModelListReplyContext(Of LKInterestSourceModel)
    Dim LKInterestSourceModelList As New List(Of LKInterestSourceModel)

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim CmdText = ""
    Dim ObjectSortOrder = GetLookupListSortOrder()
    ' An empty string from GetLookupListSortOrder means no sort order is set, so the list falls
    ' back to ordering by description.
    If ObjectSortOrder = "" Then
      ObjectSortOrder = "order by " & TableName & ".InterestSourceDsc"
    End If
    CmdText = LookupSQL()
    If Predicate = "" Then
      CmdText &= String.Format(" where {0}.RecordDeleted = 0 {1}", TableName, ObjectSortOrder)
    Else
      ' Predicate is wrapped in parentheses so that an Or inside it cannot bypass the
      ' RecordDeleted filter. For example, "A or B" becomes "where (A or B) and
      ' tblInterestSource.RecordDeleted = 0 order by ...".
      CmdText &= String.Format(" where ({0}) and {1}.RecordDeleted = 0 {2}", Predicate, TableName, ObjectSortOrder)
    End If

    Using DB As New DatabaseConnection
      ' This is a read only, so no transaction is opened.
      Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(CmdText, DB.Connection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr = Await cmd.ExecuteReaderAsync
            Do While sdr.Read()
              LKInterestSourceModelList.Add(ReadLookup(sdr))
            Loop
          End Using
          Reply.ModelList = LKInterestSourceModelList
          ' The list is returned even when it is empty, and Success keeps its default value.
          Return Reply
        Catch ex As Exception
          Reply.Success = False
          Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
          Return Reply
        End Try
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reuses the list lookup with a predicate on the key text. The Guid is formatted the same way
  ''' ToString stores it. If no row matches, or the row is soft-deleted, FirstOrDefault leaves Model
  ''' empty.
  ''' </summary>
  Public Async Function InterestSourceLookupItemAsync(InterestSource As Guid) As Task(Of ServerLKModelReplyContext(Of LKInterestSourceModel))
    Dim Reply As New ServerLKModelReplyContext(Of LKInterestSourceModel)

    Dim TableName = "tblInterestSource"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    ' Only the key reaches the predicate, and the base RecordDeleted filter still applies.
    Dim LookupReply = Await InterestSourceLookupAsync(String.Format(TableName & ".InterestSource = '{0}'", InterestSource))
    If LookupReply.Success Then
      Reply.Model = LookupReply.ModelList.FirstOrDefault
    Else
      ' If the list lookup fails, its ErrorContext is copied onto this reply and Model is left
      ' unset.
      Reply.SetError(LookupReply.ErrorContext)
    End If

    Return Reply
  End Function

#End Region

#Region "InterestSource"
  Public Async Function GetInterestSourceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of InterestSourceModel))
    ' Builds the query string for the remote call. The defaults give
    ' IncludeArchive=False&Offset=0&Take=10000, because a Boolean formats as False or True.
    Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetModelListAsync(Of InterestSourceModel)("InterestSource/GetInterestSourceModelList", Parameters).ConfigureAwait(False)
  End Function
  Public Async Function GetInterestSourceModelAsync(InterestSource As System.Guid) As Task(Of ServerModelReplyContext(Of InterestSourceModel))
    Dim Parameters = String.Format("InterestSource={0}", InterestSource)
    ' Fetches a single model from the remote service, keyed by its Guid in the query string.
    Return Await GetModelAsync(Of InterestSourceModel)("InterestSource", Parameters).ConfigureAwait(False)
  End Function
  Public Async Function UpdateInterestSourceModelAsync(InterestSourceModel As InterestSourceModel) As Task(Of ServerReplyContext)
    ' AcceptAllChanges runs only after a successful save, so a failed save leaves the model's
    ' change state in place for another attempt.
    Dim Reply = Await UpdateModelAsync(Of InterestSourceModel)("InterestSource", InterestSourceModel).ConfigureAwait(False)
    If Reply.Success Then
      InterestSourceModel.AcceptAllChanges()
    End If
    Return Reply
  End Function
  Public Async Function UpdateInterestSourceModelListAsync(InterestSourceModels As List(Of InterestSourceModel)) As Task(Of ServerReplyContext)
    ' An empty input list returns a new reply at once, without calling the service.
    If InterestSourceModels.Count > 0 Then
      ' Only models that are added, modified or deleted are sent, and only those have their
      ' changes accepted afterwards. Unchanged models are left out.
      Dim Cnt = InterestSourceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim Reply = Await UpdateModelListAsync(Of InterestSourceModel)("InterestSource", Cnt).ConfigureAwait(False)
      If Reply.Success Then
        For Each InterestSourceModel In Cnt
          InterestSourceModel.AcceptAllChanges()
        Next
      End If
      Return Reply
    Else
      Return New ServerReplyContext
    End If
  End Function


  Public Async Function GetInterestSourceToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of InterestSourceModel))
    ' Passes the sync window, the paging values, the customer, the owner and the split mode
    ' straight to the inherited GetToSyncAsync.
    Return Await GetToSyncAsync(Of InterestSourceModel)("InterestSource", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  Public Async Function UpdateInterestSourceToSyncAsync(RecordInSync As Boolean, InterestSourceModel As InterestSourceModel) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so it goes through the same upsert and the same
    ' transaction as the list method.
    Return Await UpdateInterestSourceListToSyncAsync(RecordInSync, New List(Of InterestSourceModel) From {InterestSourceModel})
  End Function

#End Region
End Class
