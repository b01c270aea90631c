' Stores translation records in a local SQLite table and reaches a remote Translation API, with
' UseMasterDatabase choosing between tblTranslation and tblTranslationMaster in every local
' method. ValidateLocalTable builds or rebuilds that table, and the local methods depend on it.
' The sync methods write server records into the table inside one transaction per call, either
' upserting or deleting by the Translation GUID. The lookup methods add a where clause to
' LookupSQL, skip soft-deleted rows and map each row through ReadLookup. The API methods build URL
' query predicates and pass them to the inherited Get/Update helpers.
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TranslationProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Sets no properties of its own, so the API key, master-table choice and service mode keep
    ''' whatever the base constructor gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
    ''' so the two overloads behave differently when the flag is left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub
    ''' <summary>
    ''' Sets no APIKey, so calls that need one rely on whatever the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database"
    ''' <summary>
    ''' The reply's ReplyObject is True when the table was already current and False when it had to
    ''' be (re)created. A failed version check or existence check returns with Success False. For
    ''' example, a stored version of 0 against lLatestVersion 1 with the table present leads to a
    ''' drop, then the create SQL, then ReplyObject False.
    ''' </summary>
    Public Overloads Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim lresult As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        Using conn As New DatabaseConnection
            ' The expected schema version. Any stored version other than this value, higher or
            ' lower, causes the table to be dropped and recreated.
            Dim lLatestVersion As Integer = 1
            Dim lversionResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tablename, conn.Connection)
            If Not lversionResult.Success Then
                ' Turns the Integer failure reply into a Boolean reply, keeping its error and
                ' setting the value to False.
                lresult = lversionResult.AsServerObjectReplyContext(Of Boolean)(False)
                Return lresult
            End If

            Dim lTableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tablename, conn.Connection)
            If Not lTableExistsResult.Success Then Return lTableExistsResult

            ' The rebuild runs when the version differs or the table is missing. A present table
            ' at the latest version is left untouched.
            If lversionResult.ReplyObject <> lLatestVersion OrElse
                Not lTableExistsResult.ReplyObject Then
                ' Drops only a table that exists, because SQLite's DROP TABLE without IF EXISTS
                ' raises an error for a missing table. Dropping discards every local row,
                ' including unsynced edits.
                If lTableExistsResult.ReplyObject Then
                    Dim lresult1 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tablename & "", conn.Connection)
                    If Not lresult1.Success Then
                        lresult.Success = False
                        lresult.ErrorContext = lresult1.ErrorContext
                        Return lresult
                    End If
                End If


                ' The create script comes as a list of statements. Each one runs on its own in
                ' list order, and the loop stops at the first failure.
                Dim createSql As List(Of String) = TranslationModel.GetCreateSQLite(UseMasterDatabase)

                For Each sql As String In createSql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
                    If Not createReply.Success Then
                        lresult.Success = False
                        lresult.ErrorContext = createReply.ErrorContext
                        Return lresult
                    End If
                Next
                ' False tells the caller the table is new and empty, as opposed to an existing
                ' table.
                lresult.ReplyObject = False
            End If
        End Using
        Return lresult
    End Function
    ''' <summary>
    ''' The Translation column holds GUID text, and Guid.Parse throws on text it cannot read. Inside
    ''' TranslationLookupAsync that exception lands in its catch and fails the whole lookup. The
    ''' other columns are assigned straight from the reader's Object values.
    ''' </summary>
    Public Overloads Shared Function ReadLookup(sdr As SqliteDataReader) As LKTranslationModel
        Dim model As New LKTranslationModel()
        model.Translation = Guid.Parse(sdr("Translation"))
        model.Source = sdr("Source")
        model.TranslationKey = sdr("TranslationKey")
        model.TranslationDsc = sdr("TranslationDsc")
        model.Archive = sdr("Archive")
        Return model
    End Function
    ''' <summary>
    ''' Returns an unfiltered select of the current table. TranslationLookupAsync appends the where
    ''' clause and sort order to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        Return "Select * from " & tablename & ""
    End Function

    ''' <summary>
    ''' LanguageCode is URL-encoded into the query.
    ''' </summary>
    Public Async Function SelectByLanguageCodeAsync(LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Translation_SelectByLanguageCodeModel))
        ' A null code is sent as an empty value. EscapeDataString encodes reserved characters, so
        ' a space becomes %20 and an ampersand cannot start a new query parameter.
        Dim lpredicate As String = String.Format("LanguageCode={0}", Uri.EscapeDataString(If(LanguageCode, String.Empty)))
        Return Await GetModelListAsync(Of Translation_SelectByLanguageCodeModel)("Translation/SelectByLanguageCode", lpredicate).ConfigureAwait(False)
    End Function
#End Region
#Region "Online_Sync"
    Public Async Function GetTranslationToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TranslationModel))
        ' All paging and filtering come from the base GetToSyncAsync, which receives the entity
        ' name "Translation" and the caller's arguments unchanged.
        Return Await GetToSyncAsync(Of TranslationModel)("Translation", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it takes the same transactional upsert path as
    ''' a batch.
    ''' </summary>
    Public Async Function UpdateTranslationToSyncAsync(RecordInSync As Boolean, TranslationModel As TranslationModel) As Task(Of ServerReplyContext)
        Dim lmodellist As New List(Of TranslationModel)
        lmodellist.Add(TranslationModel)
        Return Await UpdateTranslationListToSyncAsync(RecordInSync, lmodellist)
    End Function
    ''' <summary>
    ''' Saves server records into the local table. A failing select, update or insert stops and
    ''' returns at once, without committing.
    ''' </summary>
    Public Overloads Async Function UpdateTranslationListToSyncAsync(RecordInSync As Boolean, TranslationModels As List(Of TranslationModel)) As Task(Of ServerReplyContext)
        Dim lresult As New ServerReplyContext
        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        Using conn As New DatabaseConnection
            ' Select, update and insert all share this transaction. An early Return leaves it
            ' uncommitted, so disposing it rolls back every row written so far.
            Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)
                ' The three commands are created once per call and reused for each model. Their
                ' parameters are cleared before every use so values from the previous model are
                ' not carried over.
                Dim selectcomm As New SqliteCommand("Select [Translation] from " & tablename & " where Translation = @Translation", conn.Connection, tn)
                selectcomm.CommandType = CommandType.Text
                Dim updatecomm As New SqliteCommand("Update " & tablename & " Set [Translation] = @Translation,[Source] = @Source,[TranslationKey] = @TranslationKey,[TranslationDsc] = @TranslationDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Translation]= @Translation", conn.Connection, tn)
                updatecomm.CommandType = CommandType.Text
                ' New rows are inserted with RecordDeleted 0, so lookups see them. The update
                ' statement does not touch RecordDeleted, so a soft-deleted row stays hidden after
                ' its other columns are overwritten.
                Dim insertcomm As New SqliteCommand("Insert into " & tablename & "([Translation],[Source],[TranslationKey],[TranslationDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Translation,@Source,@TranslationKey,@TranslationDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, tn)
                insertcomm.CommandType = CommandType.Text
                Try
                    ' An empty list runs no commands and simply commits an empty transaction,
                    ' returning a success reply.
                    For Each model As TranslationModel In TranslationModels

                        ' A row counts as existing if the select by GUID text returns any row at
                        ' all. This makes each model an upsert keyed on Translation.
                        Dim Exists As Boolean = False
                        selectcomm.Parameters.Clear()
                        selectcomm.Parameters.AddWithValue("@Translation", model.Translation.ToString)

                        Try
                            ' The reader is disposed before the update or insert runs on the same
                            ' connection and transaction.
                            Using sdr As SqliteDataReader = Await selectcomm.ExecuteReaderAsync()
                                While sdr.Read()
                                    Exists = True
                                End While
                            End Using

                        Catch lex As Exception
                            lresult.Success = False
                            lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectcomm)
                            Return lresult
                        End Try
                        If Exists Then

                            updatecomm.Parameters.Clear()
                            Try
                                updatecomm.Parameters.AddWithValue("@Translation", model.Translation.ToString)
                                updatecomm.Parameters.AddWithValue("@Source", model.Source)
                                updatecomm.Parameters.AddWithValue("@TranslationKey", model.TranslationKey)
                                updatecomm.Parameters.AddWithValue("@TranslationDsc", model.TranslationDsc)
                                updatecomm.Parameters.AddWithValue("@Archive", model.Archive)
                                ' When RecordInSync is True, ModifiedDateTime becomes NULL and
                                ' LastSyncDateTime is stamped with the local Date.Now. When it is
                                ' False, ModifiedDateTime gets Date.Now and the model's own
                                ' LastSyncDateTime is kept. Both use the text pattern yyyy-MM-dd
                                ' HH:mm:ss.fff.
                                If RecordInSync Then
                                    updatecomm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updatecomm.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updatecomm.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updatecomm.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await updatecomm.ExecuteNonQueryAsync()
                            Catch lex As Exception
                                lresult.Success = False
                                lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecomm)
                                Return lresult
                            End Try

                        Else
                            Try
                                insertcomm.Parameters.Clear()
                                insertcomm.Parameters.AddWithValue("@Translation", model.Translation.ToString)
                                insertcomm.Parameters.AddWithValue("@Source", model.Source)
                                insertcomm.Parameters.AddWithValue("@TranslationKey", model.TranslationKey)
                                insertcomm.Parameters.AddWithValue("@TranslationDsc", model.TranslationDsc)
                                insertcomm.Parameters.AddWithValue("@Archive", model.Archive)
                                ' Uses the same timestamp rule as the update branch, so inserted
                                ' and updated rows carry matching sync markers.
                                If RecordInSync Then
                                    insertcomm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertcomm.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertcomm.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertcomm.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await insertcomm.ExecuteNonQueryAsync()
                            Catch lex As Exception
                                lresult.Success = False
                                lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertcomm)
                                Return lresult
                            End Try
                        End If
                    Next
                Catch lex As Exception
                    lresult.Success = False
                    lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lresult.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return lresult
                End Try
                ' Reached only after every model has been selected and written without an error
                ' return, so the whole batch is saved together.
                tn.Commit()
            End Using
        End Using
        Return lresult
    End Function
    ''' <summary>
    ''' When RecordInSync is True the row is physically deleted. Otherwise it is only flagged
    ''' RecordDeleted = 1, which stays in the table but is filtered out of every lookup. Errors are
    ''' reported in the returned reply instead of being thrown.
    ''' </summary>
    Public Async Function DeleteTranslationToSyncAsync(RecordInSync As Boolean, Translation As Guid) As Task(Of ServerReplyContext)
        Dim lresult As New ServerReplyContext

        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        Using conn As New DatabaseConnection
            Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using commd As New SqliteCommand("Delete from " & tablename & " where [Translation] = @Translation", conn.Connection, tn)
                        commd.CommandType = CommandType.Text
                        Try
                            ' The GUID is bound as its string form, the same text the sync methods
                            ' store, so the comparison matches stored rows.
                            commd.Parameters.AddWithValue("@Translation", Translation.ToString)
                            Await commd.ExecuteNonQueryAsync()
                        Catch lex As Exception
                            lresult.Success = False
                            lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(commd)
                        End Try
                    End Using
                Else
                    Using commd As New SqliteCommand("Update " & tablename & " Set RecordDeleted = 1 where [Translation] = @Translation", conn.Connection, tn)
                        commd.CommandType = CommandType.Text
                        Try
                            commd.Parameters.AddWithValue("@Translation", Translation.ToString)
                            Await commd.ExecuteNonQueryAsync()
                        Catch lex As Exception
                            lresult.Success = False
                            lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(commd)
                        End Try
                    End Using
                End If
                tn.Commit()
            End Using
        End Using
        Return lresult
    End Function
    ''' <summary>
    ''' Uses the same hard-versus-soft delete choice as DeleteTranslationToSyncAsync, but for many
    ''' GUIDs in a single statement.
    ''' </summary>
    Public Overloads Async Function DeleteTranslationListToSyncAsync(RecordInSync As Boolean, syncTranslationGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lresult As New ServerReplyContext

        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        ' Builds a quoted, comma-separated list, so two GUIDs become 'g1','g2'. GUID text contains
        ' only hex digits and hyphens, so no quote escaping is needed. An empty input list yields
        ' In ().
        Dim guidlist As String = ""
        For Each lguid As Guid In syncTranslationGuids
            If guidlist <> "" Then guidlist = guidlist & ","
            guidlist = guidlist & "'" & lguid.ToString & "'"
        Next
        Using conn As New DatabaseConnection
            Using tn As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using commd As New SqliteCommand("Delete from " & tablename & " where [Translation] In (" & guidlist & ")", conn.Connection, tn)
                        commd.CommandType = CommandType.Text
                        Try
                            Await commd.ExecuteNonQueryAsync()
                        Catch lex As Exception
                            lresult.Success = False
                            lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(commd)
                        End Try
                    End Using
                Else
                    Using commd As New SqliteCommand("Update " & tablename & " Set RecordDeleted = 1 where [Translation] In (" & guidlist & ")", conn.Connection, tn)
                        commd.CommandType = CommandType.Text
                        Try
                            Await commd.ExecuteNonQueryAsync()
                        Catch lex As Exception
                            lresult.Success = False
                            lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(commd)
                        End Try
                    End Using
                End If
                tn.Commit()
            End Using
        End Using
        Return lresult
    End Function
#End Region
#Region "Online Lookup"
    ''' <summary>
    ''' Predicate is raw SQL text written straight into the statement, so callers must quote and
    ''' escape any values themselves, as TranslationLookupBySourceTranslationKeyAsync does. Rows
    ''' flagged RecordDeleted are always excluded.
    ''' </summary>
    Public Overloads Async Function TranslationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTranslationModel))
        Dim lresult As New ServerLKModelListReplyContext(Of LKTranslationModel)
        Dim models As New List(Of LKTranslationModel)
        Dim tablename As String = "tblTranslation"
        If UseMasterDatabase Then
            tablename = tablename & "Master"
        End If
        Dim lsql As String = ""
        ' A sort order from GetLookupListSortOrder takes priority. If it returns empty text, rows
        ' are ordered by Source.
        Dim lordersort As String = GetLookupListSortOrder()
        If lordersort = "" Then
            lordersort = "order by " & tablename & ".Source"
        End If
        lsql = LookupSQL()
        If Predicate = "" Then
            lsql = lsql & " where " & tablename & ".RecordDeleted = 0 " & lordersort
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
            ' RecordDeleted filter. For example, "A or B" becomes where (A or B) and
            ' tblTranslation.RecordDeleted = 0 order by tblTranslation.Source.
            lsql = lsql & " where (" & Predicate & ") and " & tablename & ".RecordDeleted = 0 " & lordersort
        End If

        Using lconn As New DatabaseConnection
            Using lCommd As New SqliteCommand(lsql, lconn.Connection)
                Try
                    lCommd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await lCommd.ExecuteReaderAsync()
                        While sdr.Read()
                            models.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only on success. On failure the reply carries the
                    ' error context and a dump of the command.
                    lresult.ModelList = models
                    Return lresult
                Catch lex As Exception
                    lresult.Success = False
                    lresult.ErrorContext = ProxyHelper.GetErrorContext(lex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lresult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommd)
                    Return lresult
                End Try
            End Using
        End Using
    End Function

    Public Overloads Async Function TranslationLookupItemAsync(Translation As Guid) As Task(Of ServerLKModelReplyContext(Of LKTranslationModel))
        Dim lresult As New ServerLKModelReplyContext(Of LKTranslationModel)

        ' Chooses the table name the same way as the other methods, so the qualified column in the
        ' predicate matches the table named in LookupSQL.
        Dim tableName As String = If(UseMasterDatabase, "tblTranslationMaster", "tblTranslation")
        ' The GUID is formatted in its default hyphenated form, which matches the ToString text
        ' the sync methods store.
        Dim lpredicate As String = String.Format(tableName & ".Translation = '{0}'", Translation)

        Dim lListResult As ServerLKModelListReplyContext(Of LKTranslationModel) = Await TranslationLookupAsync(lpredicate)
        If lListResult.Success Then
            ' FirstOrDefault returns Nothing when no row matches or the row is soft-deleted, and
            ' Success stays as created.
            lresult.Model = lListResult.ModelList.FirstOrDefault
        Else
            ' Passes the list lookup's error context on to the single-item reply.
            lresult.SetError(lListResult.ErrorContext, "")
        End If

        Return lresult
    End Function
    Public Overloads Async Function TranslationLookupBySourceTranslationKeyAsync(Source As String, TranslationKey As String) As Task(Of ServerLKModelListReplyContext(Of LKTranslationModel))
        Dim tableName As String = If(UseMasterDatabase, "tblTranslationMaster", "tblTranslation")
        ' Null inputs become empty strings, and single quotes are doubled for SQL literals, so
        ' O'Neil is matched as 'O''Neil'. Both conditions must hold, and soft-deleted rows stay
        ' excluded.
        Dim lpredicate As String = String.Format(tableName & ".Source = '{0}' And " & tableName & ".TranslationKey = '{1}'", If(Source, "").Replace("'", "''"), If(TranslationKey, "").Replace("'", "''"))

        Return Await TranslationLookupAsync(lpredicate)
    End Function



#End Region
#Region "Api Calls"
    Public Overloads Async Function SelectUnconfirmedAsync(LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Translation_SelectUnconfirmedModel))
        ' Encodes the language code the same way as SelectByLanguageCodeAsync, with null sent as
        ' an empty value.
        Dim lpredicate As String = String.Format("LanguageCode={0}", Uri.EscapeDataString(If(LanguageCode, String.Empty)))
        Return Await GetModelListAsync(Of Translation_SelectUnconfirmedModel)("Translation/SelectUnconfirmed", lpredicate).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetTranslationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TranslationModel))
        ' The Boolean is written as True or False, and Offset and Take page the server list. The
        ' default Take of 10000 asks for up to that many rows from the start.
        Dim lpredicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of TranslationModel)("Translation/GetTranslationModelList", lpredicate).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetTranslationModelAsync(Translation As Guid, TranslationDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of TranslationModel))
        ' Neither value needs escaping because both are a GUID and an integer. The mask is passed
        ' through unchanged.
        Dim lpredicate As String = String.Format("Translation={0}&TranslationDependantsMask={1}", Translation, TranslationDependantsMask)
        Return Await GetModelAsync(Of TranslationModel)("Translation", lpredicate).ConfigureAwait(False)
    End Function
    Public Overloads Async Function GetTranslationModelListBySourceTranslationKeyAsync(Source As String, TranslationKey As String, TranslationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TranslationModel))
        ' Both text values are URL-escaped, with null sent as empty, so characters such as & or =
        ' cannot break the query string.
        Dim lpredicate As String = String.Format("Source={0}&TranslationKey={1}&TranslationDependantsMask={2}", Uri.EscapeDataString(If(Source, String.Empty)), Uri.EscapeDataString(If(TranslationKey, String.Empty)), TranslationDependantsMask)
        Return Await GetModelListAsync(Of TranslationModel)("Translation/GetTranslationModelListBySourceTranslationKey", lpredicate).ConfigureAwait(False)
    End Function

    Public Overloads Async Function UpdateTranslationModelAsync(TranslationModel As TranslationModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after a successful save, so a failed save leaves the model's
        ' pending change state as it was.
        Dim lResult As ServerReplyContext = Await UpdateModelAsync("Translation", TranslationModel).ConfigureAwait(False)
        If lResult.Success Then
            TranslationModel.AcceptAllChanges()
        End If
        Return lResult
    End Function


    Public Overloads Async Function UpdateTranslationModelListAsync(TranslationModels As List(Of TranslationModel)) As Task(Of ServerReplyContext)
        If TranslationModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent. If none are, an empty list
            ' is still passed to UpdateModelListAsync. The non-short-circuit Or evaluates both
            ' flags for every model.
            Dim lupdatelist As List(Of TranslationModel) = TranslationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim lResult = Await UpdateModelListAsync("Translation", lupdatelist).ConfigureAwait(False)
            If lResult.Success Then
                ' Changes are accepted on the filtered models only after the server reports
                ' success. Models not sent are left as they were.
                For Each model As TranslationModel In lupdatelist
                    model.AcceptAllChanges()
                Next
            End If
            Return lResult
        Else
            ' An empty input list makes no server call and returns a fresh reply with the type's
            ' default state.
            Return New ServerReplyContext
        End If
    End Function
#End Region
End Class
