' Keeps a local SQLite table of relationship types in step with a server, using
' tblRelationshipType, or tblRelationshipTypeMaster when UseMasterDatabase is set.
' ValidateLocalTable is meant to run before the local reads and writes, because it rebuilds the
' table when the stored version differs from the expected one or the table is missing. The local
' write methods run inside a transaction on a DatabaseConnection, and their RecordInSync flag
' decides whether rows are stamped as matching the server or as changed locally and still waiting
' to sync. Lookups read rows not flagged RecordDeleted into LKRelationshipTypeModel through
' ReadLookup. The Get and Update model methods hand off to the base-class server calls under the
' "RelationshipType" route.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RelationshipTypeProxy
    Inherits TortenixBaseProxy

    ' Constructors

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The UseUnauthorisedAPIService flag defaults to True here but to False in the UseMaster-only
    ''' overload, so the choice of constructor changes which API service is used when the flag is
    ''' not passed.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

    ' begin  - improved database creation check
#Region "Database Table Check"

    ''' <summary>
    ''' ReplyObject comes back True when the table already existed at the expected version and False
    ''' when it had to be created or recreated. A caller can use False to tell that the local table
    ''' is now empty.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Using db As New DatabaseConnection
            ' This is the schema version the code expects. Raising it makes every existing local
            ' table fail the check below, so each one is dropped and recreated on the next
            ' validate.
            Dim version As Integer = 1
            Dim dbLocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)
            If Not dbLocalVersionNo.Success Then
                ' If the stored version cannot be read, the failure is passed back with
                ' ReplyObject False and the table is left untouched.
                rc = dbLocalVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return rc
            End If
            Dim tableExistsRc = LocalDatabase.TableExists(tableName, db.Connection)
            If Not tableExistsRc.Success Then
                Return tableExistsRc
            End If
            ' For example, a stored version of 0 with the table present gives 0 <> 1, so the table
            ' is dropped and then created. A missing table is created whatever version is stored.
            If dbLocalVersionNo.ReplyObject <> version OrElse tableExistsRc.ReplyObject = False Then
                If tableExistsRc.ReplyObject Then
                    ' Dropping the table discards every local row, including rows still waiting to
                    ' sync.
                    Dim delrc = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", db.Connection)
                    If Not delrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = delrc.ErrorContext
                        Return rc
                    End If
                End If
                ' GetCreateSQLite returns a sequence of statements that run in order. The first
                ' one that fails stops the loop and returns its error, which can leave the table
                ' partly built.
                Dim SQL = Models.RelationshipTypeModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each s In SQL
                    Dim ctrc = LocalDatabase.ExecuteLocalSQL(s, db.Connection)
                    If Not ctrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = ctrc.ErrorContext
                        Return rc
                    End If
                Next
                rc.ReplyObject = False
            End If
        End Using
        Return rc
    End Function

#End Region
    ' end - improve database table check

    ' Proxy Functions
#Region "Lookup Functions"
    ''' <summary>
    ''' Maps one row to a lookup model by column name. RelationshipType is stored as text and parsed
    ''' back, so a non-GUID value makes Guid.Parse throw. The other columns rely on implicit
    ''' conversion from the reader's object values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRelationshipTypeModel
        Return New LKRelationshipTypeModel With {
         .RelationshipType = Guid.Parse(sdr("RelationshipType")),
         .RelationshipTypeDsc = sdr("RelationshipTypeDsc"),
         .Position = sdr("Position"),
         .ParentGuardianCarer = sdr("ParentGuardianCarer"),
         .Archive = sdr("Archive")
     }
    End Function

    ''' <summary>
    ''' Has no WHERE clause, so callers append their own filter and ordering.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Return "Select * from " & tableName & ""
    End Function

#End Region

#Region "Single Record Operations"

    ''' <summary>
    ''' Synchronises a list of records to the local database, updating the records that
    ''' already exist and inserting the others
    ''' </summary>
    ''' <param name="RelationshipTypeModels">The RelationshipTypeModel objects to save.</param>
    ''' <returns>A ServerReplyContext object.</returns>
    Public Async Function UpdateRelationshipTypeListToSyncAsync(RecordInSync As Boolean, RelationshipTypeModels As List(Of RelationshipTypeModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Using db As New DatabaseConnection
            ' With Microsoft.Data.Sqlite, passing True asks for a deferred transaction. It holds
            ' every insert and update below so that the list is saved as a single unit.
            Using trn = db.Connection.BeginTransaction(True)
                Try
                    ' The existence check runs once per model and decides between the update and
                    ' the insert command. The key is bound as GUID text, in the same form that the
                    ' writes store.
                    Dim chkCmd = New SqliteCommand("Select [RelationshipType] from " & tableName & " where RelationshipType = @RelationshipType", db.Connection, trn)
                    chkCmd.CommandType = CommandType.Text

                    ' The key column is set to its own value, so the update only rewrites the data
                    ' and sync columns of the matched row.
                    Dim UpdCmd = New SqliteCommand("Update " & tableName & " Set [RelationshipType] = @RelationshipType,[RelationshipTypeDsc] = @RelationshipTypeDsc,[Position] = @Position,[ParentGuardianCarer] = @ParentGuardianCarer,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [RelationshipType]= @RelationshipType", db.Connection, trn)
                    UpdCmd.CommandType = CommandType.Text
                    ' New rows always start with RecordDeleted = 0, so lookups can see them
                    ' straight away.
                    Dim InsCmd = New SqliteCommand("Insert into " & tableName & "([RelationshipType],[RelationshipTypeDsc],[Position],[ParentGuardianCarer],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" _
                 & " values " _
                & "(@RelationshipType,@RelationshipTypeDsc,@Position,@ParentGuardianCarer,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, trn)
                    InsCmd.CommandType = CommandType.Text
                    For Each RelationshipTypeModel In RelationshipTypeModels
                        Dim exists As Boolean = False
                        ' The commands are built once and reused for every model, so their
                        ' parameters are cleared before each new binding.
                        chkCmd.Parameters.Clear()
                        chkCmd.Parameters.AddWithValue("@RelationshipType", RelationshipTypeModel.RelationshipType.ToString())
                        Try
                            Using sdr = Await chkCmd.ExecuteReaderAsync()
                                Do While sdr.Read
                                    exists = True
                                Loop
                            End Using

                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(chkCmd)
                            ' Returning before trn.Commit means the transaction is disposed
                            ' uncommitted, which rolls back the rows written earlier in this call.
                            ' The list is saved whole or not at all.
                            Return rc
                        End Try

                        If exists Then
                            UpdCmd.Parameters.Clear()
                            Try
                                UpdCmd.Parameters.AddWithValue("@RelationshipType", RelationshipTypeModel.RelationshipType.ToString)
                                UpdCmd.Parameters.AddWithValue("@RelationshipTypeDsc", RelationshipTypeModel.RelationshipTypeDsc)
                                UpdCmd.Parameters.AddWithValue("@Position", RelationshipTypeModel.Position)
                                UpdCmd.Parameters.AddWithValue("@ParentGuardianCarer", RelationshipTypeModel.ParentGuardianCarer)
                                UpdCmd.Parameters.AddWithValue("@Archive", RelationshipTypeModel.Archive)
                                ' When RecordInSync is set, the row is marked as matching the
                                ' server: ModifiedDateTime is null and LastSyncDateTime is now.
                                ' Otherwise ModifiedDateTime is set to now, marking a pending
                                ' local change, and the model's own LastSyncDateTime is kept.
                                ' Timestamps are stored as text to the millisecond.
                                If RecordInSync Then
                                    UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RelationshipTypeModel.LastSyncDateTime))
                                End If
                                Await UpdCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdCmd)
                                Return rc
                            End Try
                        Else
                            Try
                                InsCmd.Parameters.Clear()
                                InsCmd.Parameters.AddWithValue("@RelationshipType", RelationshipTypeModel.RelationshipType.ToString)
                                InsCmd.Parameters.AddWithValue("@RelationshipTypeDsc", RelationshipTypeModel.RelationshipTypeDsc)
                                InsCmd.Parameters.AddWithValue("@Position", RelationshipTypeModel.Position)
                                InsCmd.Parameters.AddWithValue("@ParentGuardianCarer", RelationshipTypeModel.ParentGuardianCarer)
                                InsCmd.Parameters.AddWithValue("@Archive", RelationshipTypeModel.Archive)
                                If RecordInSync Then
                                    InsCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", RelationshipTypeModel.LastSyncDateTime))
                                End If
                                Await InsCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsCmd)
                                Return rc
                            End Try
                        End If

                    Next
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return rc
                End Try
                ' Runs only after every model has been written. An empty list commits an empty
                ' transaction and returns rc as it was created.
                trn.Commit()
            End Using
        End Using
        Return rc
    End Function

    ''' <summary>
    ''' When RecordInSync is set, the row is removed outright. Otherwise it is only flagged
    ''' RecordDeleted = 1, which keeps it in the table but hides it from lookups. A GUID that
    ''' matches no row changes nothing and reports no error.
    ''' </summary>
    Public Async Function DeleteRelationshipTypeToSyncAsync(RecordInSync As Boolean, RelationshipType As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Dim cmd As SqliteCommand
        Using db As New DatabaseConnection
            Using trn = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    cmd = New SqliteCommand("Delete from " & tableName & " where [RelationshipType] = @RelationshipType", db.Connection, trn)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@RelationshipType", RelationshipType.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    ' The soft delete leaves every other column as it was, including
                    ' ModifiedDateTime.
                    cmd = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RelationshipType] = @RelationshipType", db.Connection, trn)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@RelationshipType", RelationshipType.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trn.Commit()
            End Using
        End Using
        Return rc
    End Function
#End Region
#Region "Multiple Record Operations"

    ''' <summary>
    ''' Works like the single delete but handles all the GUIDs in one statement. The GUIDs are
    ''' joined into a quoted IN list, so two GUIDs a and b become 'a','b'.
    ''' </summary>
    Public Async Function DeleteRelationshipTypeListToSyncAsync(RecordInSync As Boolean, syncRelationshipTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Dim sql As String = ""
        For Each g In syncRelationshipTypeGuids
            ' A comma is added only between items, so the list never starts with a separator.
            If sql <> "" Then
                sql &= ","
            End If
            sql &= "'" & g.ToString & "'"
        Next
        Dim cmd As SqliteCommand
        Using db As New DatabaseConnection
            Using trn = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    cmd = New SqliteCommand("Delete from " & tableName & " where [RelationshipType] In (" & sql & ")", db.Connection, trn)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    cmd = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RelationshipType] In (" & sql & ")", db.Connection, trn)
                    Using cmd
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trn.Commit()
            End Using
        End Using
        Return rc
    End Function

#End Region

#Region "Retrieve Functions"

    ''' <summary>
    ''' Returns lookup rows that are not flagged RecordDeleted. Predicate is a raw SQL condition
    ''' written against the table name.
    ''' </summary>
    Public Async Function RelationshipTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKRelationshipTypeModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKRelationshipTypeModel)
        Dim ls As New List(Of LKRelationshipTypeModel)
        Dim tableName As String = "tblRelationshipType"
        If Me.UseMasterDatabase Then tableName &= "Master"

        Dim sql As String = ""
        ' The sort clause comes from the base class. When it is empty, the rows are ordered by
        ' description.
        Dim ls_sort = GetLookupListSortOrder()
        If ls_sort = "" Then
            ls_sort = "order by " & tableName & ".RelationshipTypeDsc"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & tableName & ".RecordDeleted = 0 " & ls_sort
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot get round the
            ' delete filter. For example, "a=1 or b=2" becomes where (a=1 or b=2) and
            ' ...RecordDeleted = 0.
            sql &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & ls_sort
        End If

        Using db As New DatabaseConnection
            Using cmd = New SqliteCommand(sql, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            ls.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    rc.ModelList = ls
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString())
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds a predicate that compares the key column with the GUID's default text form, the same
    ''' form the writes store, and reuses RelationshipTypeLookupAsync. A row flagged RecordDeleted
    ''' is therefore not found.
    ''' </summary>
    Public Async Function RelationshipTypeLookupItemAsync(RelationshipType As Guid) As Task(Of ServerLKModelReplyContext(Of LKRelationshipTypeModel))
        Dim rc As New ServerLKModelReplyContext(Of LKRelationshipTypeModel)
        Dim tableName As String = If(Me.UseMasterDatabase, "tblRelationshipTypeMaster", "tblRelationshipType")
        Dim qRc = Await RelationshipTypeLookupAsync(String.Format(tableName & ".RelationshipType = '{0}'", RelationshipType))
        If qRc.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matched, and a successful reply
            ' with no model means the record was not found.
            rc.Model = qRc.ModelList.FirstOrDefault
        Else
            rc.SetError(qRc.ErrorContext, "")
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Sends the paging and archive options to the server as query-string text. The Boolean is
    ''' formatted as True or False, and the default Take of 10000 caps the page size.
    ''' </summary>
    Public Async Function GetRelationshipTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of RelationshipTypeModel))
        Dim argList As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
           IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of RelationshipTypeModel)("RelationshipType/GetRelationshipTypeModelList", argList).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single model from the server by key, with the GUID in its default text form.
    ''' </summary>
    Public Async Function GetRelationshipTypeModelAsync(RelationshipType As Guid) As Task(Of ServerModelReplyContext(Of RelationshipTypeModel))
        Dim argList As String = String.Format("RelationshipType={0}", RelationshipType)
        Return Await GetModelAsync(Of RelationshipTypeModel)("RelationshipType", argList).ConfigureAwait(False)
    End Function

#End Region

#Region "Smart Sync Operations"

    Public Async Function UpdateRelationshipTypeModelAsync(RelationshipTypeModel As RelationshipTypeModel) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateModelAsync(Of RelationshipTypeModel)("RelationshipType", RelationshipTypeModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed save keeps the change
        ' flags and the model can be sent again.
        If rc.Success Then RelationshipTypeModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateRelationshipTypeModelListAsync(RelationshipTypeModels As List(Of RelationshipTypeModel)) As Task(Of ServerReplyContext)
        ' An empty input returns a fresh reply without calling the server.
        If RelationshipTypeModels.Count = 0 Then Return New ServerReplyContext
        ' Only models that are added, modified or deleted are sent. If none have changed, an empty
        ' list is still sent.
        Dim SaveList = RelationshipTypeModels.Where(Function(m As RelationshipTypeModel) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
        Dim rc = Await UpdateModelListAsync(Of RelationshipTypeModel)("RelationshipType", SaveList).ConfigureAwait(False)
        If rc.Success Then
            ' Only the models that were actually sent have their change state reset.
            For Each m In SaveList
                m.AcceptAllChanges()
            Next
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Fetches server records for syncing, using the last sync time, paging, customer, owner and
    ''' split-mode arguments, and passes them all to the base-class call unchanged.
    ''' </summary>
    Public Async Function GetRelationshipTypeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of RelationshipTypeModel))
        Return Await GetToSyncAsync(Of RelationshipTypeModel)("RelationshipType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateRelationshipTypeToSyncAsync(RecordInSync As Boolean, RelationshipTypeModel As RelationshipTypeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a list so it goes through the same check-then-insert-or-update
        ' transaction as the list method.
        Return Await UpdateRelationshipTypeListToSyncAsync(RecordInSync, New List(Of RelationshipTypeModel) From {RelationshipTypeModel})
    End Function

#End Region

End Class
