' Keeps subject-to-language link records in a local SQLite table and reaches the same records
' remotely through generic calls inherited from the base proxy. Every local routine builds its
' table name from UseMasterDatabase, adding "Master" when it is set, so the flag chosen at
' construction steers each query that follows. ValidateLocalTable must succeed before the other
' local routines can rely on the table: it rebuilds the table when the stored version differs or
' the table is missing. The sync routines then upsert, hard-delete or soft-delete rows inside a
' transaction, and the lookup routines read non-deleted rows. Most failures come back as reply
' contexts with Success set to False rather than as exceptions.
Imports Tortenix.Xperios.DataProxy.ProxyHelper
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.SubjectLanguageModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Microsoft.Data.Sqlite
Imports System.Data.Common

Public Class SubjectLanguageProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Sets none of the flags or APIKey, so the table choice rests on whatever UseMasterDatabase
    ''' holds after base construction.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unlike the Boolean-only overload, UseUnauthorisedAPIService defaults to True here.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, and UseUnauthorisedAPIService defaults to False, the opposite of the
    ''' overload above.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Create Database Table"

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version and nothing ran;
    ''' False means it was rebuilt or a step failed, which Success tells apart. For example, if the
    ''' table exists with stored version 1, both checks pass and True returns; if the stored version
    ''' reads anything else, the table is dropped, recreated and False returns.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim m_ReturnContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        Using DBConn As New DatabaseConnection
            ' Expected schema version; changing it makes every local copy at another version get
            ' dropped and recreated on the next call, which discards its rows.
            Dim DBVersionNo As Integer = 1

            Dim m_VersionNoResponse = LocalDatabase.GetLocalObjectVersionNo(m_TableName, DBConn.Connection)
            If m_VersionNoResponse.Success = False Then
                ' Converts the failed version reply into the Boolean reply shape with ReplyObject
                ' False.
                m_ReturnContext = m_VersionNoResponse.AsServerObjectReplyContext(Of Boolean)(False)
                Return m_ReturnContext
            End If

            Dim m_TblExistsResponse = LocalDatabase.TableExists(m_TableName, DBConn.Connection)
            If m_TblExistsResponse.Success = False Then
                ' Returned as is because it already carries a Boolean reply of the same shape.
                Return m_TblExistsResponse
            End If

            ' Rebuild when either the version is off or the table is absent; the drop below is
            ' only attempted when the table exists, since dropping a missing table would fail.
            If m_VersionNoResponse.ReplyObject <> DBVersionNo OrElse m_TblExistsResponse.ReplyObject = False Then
                If m_TblExistsResponse.ReplyObject Then
                    Dim m_DropResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & m_TableName, DBConn.Connection)

                    If m_DropResponse.Success = False Then
                        m_ReturnContext.Success = False
                        m_ReturnContext.ErrorContext = m_DropResponse.ErrorContext
                        Return m_ReturnContext
                    End If
                End If

                ' The create script can hold several statements, run in order; they run outside a
                ' transaction, so a failure part way leaves the earlier statements applied.
                Dim m_Sql As List(Of String) = SubjectLanguageModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In m_Sql
                    Dim m_CreateResponse = LocalDatabase.ExecuteLocalSQL(sql, DBConn.Connection)
                    If m_CreateResponse.Success = False Then
                        m_ReturnContext.Success = False
                        m_ReturnContext.ErrorContext = m_CreateResponse.ErrorContext
                        Return m_ReturnContext
                    End If
                Next
                ' False tells the caller the table is freshly created and empty.
                m_ReturnContext.ReplyObject = False
            End If
        End Using
        Return m_ReturnContext
    End Function

#End Region

#Region "Lookup Row Routines"

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name; the key columns are stored as
    ''' text and turned back into Guids with Guid.Parse, which throws on text that is not a Guid.
    ''' The reader must already be positioned on a row.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSubjectLanguageModel
        Dim m_Return As New LKSubjectLanguageModel With {
                                            .SubjectLanguage = Guid.Parse(sdr("SubjectLanguage")),
                                            .Subject = Guid.Parse(sdr("Subject")),
                                            .Language = Guid.Parse(sdr("Language")),
                                            .SubjectDsc = sdr("SubjectDsc")
                                                        }
        Return m_Return
    End Function

    ''' <summary>
    ''' Returns only the unfiltered select; callers append their own where and order by clauses.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        Return "Select * from " & m_TableName & ""
    End Function

#End Region

    ''' <summary>
    ''' Delegates to the base sync fetch with entity name "SubjectLanguage"; Offset and Take page
    ''' the results.
    ''' </summary>
    Public Async Function GetSubjectLanguageToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SubjectLanguageModel))
        Return Await GetToSyncAsync(Of SubjectLanguageModel)("SubjectLanguage", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list so it goes through the same transactional
    ''' upsert as a batch.
    ''' </summary>
    Public Async Function UpdateSubjectLanguageToSyncAsync(RecordInSync As Boolean, SubjectLanguageModel As SubjectLanguageModel) As Task(Of ServerReplyContext)
        Return Await UpdateSubjectLanguageListToSyncAsync(RecordInSync, New List(Of SubjectLanguageModel) From {SubjectLanguageModel})
    End Function

    ''' <summary>
    ''' Upserts each model: a select by the SubjectLanguage key decides between update and insert.
    ''' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime set to now;
    ''' otherwise ModifiedDateTime is set to now and the model's own LastSyncDateTime is written
    ''' back. Timestamps are stored as text in the pattern yyyy-MM-dd HH:mm:ss.fff.
    ''' </summary>
    Public Async Function UpdateSubjectLanguageListToSyncAsync(RecordInSync As Boolean, SubjectLanguageModels As List(Of SubjectLanguageModel)) As Task(Of ServerReplyContext)
        Dim m_ReturnContext As New ServerReplyContext
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        Using DBConn As New DatabaseConnection()
            ' Deferred transaction: the write lock is taken at the first write. Every command
            ' below is bound to DBTrans, which Microsoft.Data.Sqlite requires while a transaction
            ' is open on the connection.
            Using DBTrans As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model, with their
                    ' parameters rebuilt on each pass.
                    Using getCmd As New SqliteCommand("Select [SubjectLanguage] from " & m_TableName & " where SubjectLanguage = @SubjectLanguage", DBConn.Connection, DBTrans)
                        getCmd.CommandType = CommandType.Text
                        Using updateCmd As New SqliteCommand("Update " & m_TableName & " Set [SubjectLanguage] = @SubjectLanguage,[Subject] = @Subject,[Language] = @Language,[SubjectDsc] = @SubjectDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SubjectLanguage]= @SubjectLanguage", DBConn.Connection, DBTrans)
                        updateCmd.CommandType = CommandType.Text
                        Using insertCmd As New SqliteCommand("Insert into " & m_TableName & "([SubjectLanguage],[Subject],[Language],[SubjectDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SubjectLanguage,@Subject,@Language,@SubjectDsc,@ModifiedDateTime,@LastSyncDateTime,0)", DBConn.Connection, DBTrans)
                        insertCmd.CommandType = CommandType.Text
                        For Each SubjectLanguageObj In SubjectLanguageModels
                            Dim m_Record As Boolean = False
                            ' AddWithValue appends, so without clearing, the second model would
                            ' add a duplicate @SubjectLanguage parameter.
                            getCmd.Parameters.Clear()
                            getCmd.Parameters.AddWithValue("@SubjectLanguage", SubjectLanguageObj.SubjectLanguage.ToString)

                            'Read Result Set
                            Try
                                ' The reader only tests whether any row has this key; the loop
                                ' drains it so it closes cleanly before the next command runs.
                                Using sdr As SqliteDataReader = Await getCmd.ExecuteReaderAsync()
                                    While (sdr.Read())
                                        m_Record = True
                                    End While
                                End Using
                            Catch ex As Exception
                                m_ReturnContext.Success = False
                                m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getCmd)
                                ' Returning here leaves the Using blocks without Commit, so the
                                ' transaction is disposed uncommitted and rolled back, undoing
                                ' every earlier row of this batch.
                                Return m_ReturnContext
                            End Try

                            If m_Record Then
                                'Update the record
                                updateCmd.Parameters.Clear()
                                updateCmd.Parameters.AddWithValue("@SubjectLanguage", SubjectLanguageObj.SubjectLanguage.ToString)
                                updateCmd.Parameters.AddWithValue("@Subject", SubjectLanguageObj.Subject.ToString)
                                updateCmd.Parameters.AddWithValue("@Language", SubjectLanguageObj.Language.ToString)
                                updateCmd.Parameters.AddWithValue("@SubjectDsc", SubjectLanguageObj.SubjectDsc)
                                ' Both branches bind the same six parameters; only the two
                                ' timestamp values differ.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' Keeps the model's last sync time rather than now, so the row
                                    ' records a local change made after that sync.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubjectLanguageObj.LastSyncDateTime))
                                End If
                                Try
                                    Await updateCmd.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    m_ReturnContext.Success = False
                                    m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                    Return m_ReturnContext
                                End Try
                            Else
                                'Insert new record
                                insertCmd.Parameters.Clear()
                                ' The insert binds the same values as the update; RecordDeleted is
                                ' written as the literal 0 in the SQL, so a new row is always
                                ' visible to lookups.
                                insertCmd.Parameters.AddWithValue("@SubjectLanguage", SubjectLanguageObj.SubjectLanguage.ToString)
                                insertCmd.Parameters.AddWithValue("@Subject", SubjectLanguageObj.Subject.ToString)
                                insertCmd.Parameters.AddWithValue("@Language", SubjectLanguageObj.Language.ToString)
                                insertCmd.Parameters.AddWithValue("@SubjectDsc", SubjectLanguageObj.SubjectDsc)
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubjectLanguageObj.LastSyncDateTime))
                                End If
                                Try
                                    Await insertCmd.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    m_ReturnContext.Success = False
                                    m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                    Return m_ReturnContext
                                End Try
                            End If

                        Next
                        End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ' This outer catch covers failures outside the per-command handlers, such as
                    ' building the commands, and records the connection string instead of command
                    ' text.
                    m_ReturnContext.Success = False
                    m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m_ReturnContext.ErrorContext.AdditionalInformation = "Connection String : " & DBConn.Connection.ConnectionString
                    Return m_ReturnContext
                End Try
                ' Reached only when every model was written, so a batch is stored whole or not at
                ' all.
                DBTrans.Commit()
            End Using

        End Using
        ' An empty list runs no loop passes, commits an empty transaction and returns the default
        ' context.
        Return m_ReturnContext
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False sets RecordDeleted to 1, so lookups stop
    ''' returning it while the row itself stays in the table.
    ''' </summary>
    Public Async Function DeleteSubjectLanguageToSyncAsync(RecordInSync As Boolean, SubjectLanguage As Guid) As Task(Of ServerReplyContext)
        Dim m_ReturnContext As New ServerReplyContext
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        Using DBConn As New DatabaseConnection()
            Using DBTrans As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCmd As New SqliteCommand("Delete from " & m_TableName & " where [SubjectLanguage] = @SubjectLanguage", DBConn.Connection, DBTrans)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid.ToString text, the same form the upsert
                            ' writes, so the comparison matches stored keys.
                            deleteCmd.Parameters.AddWithValue("@SubjectLanguage", SubjectLanguage.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m_ReturnContext.Success = False
                            m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' Soft delete: only the flag changes, the timestamp columns are left as they
                    ' were.
                    Using deleteCmd As New SqliteCommand("Update " & m_TableName & " Set RecordDeleted = 1 where [SubjectLanguage] = @SubjectLanguage", DBConn.Connection, DBTrans)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@SubjectLanguage", SubjectLanguage.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m_ReturnContext.Success = False
                            m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                DBTrans.Commit()
            End Using

        End Using
        Return m_ReturnContext
    End Function

    ''' <summary>
    ''' Same hard or soft delete as above, but for many keys in one statement, using an IN list
    ''' built from the Guids.
    ''' </summary>
    Public Async Function DeleteSubjectLanguageListToSyncAsync(RecordInSync As Boolean, syncSubjectLanguageGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim m_ReturnContext As New ServerReplyContext
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        ' For two Guids the loop yields each one quoted and comma separated, as 'first','second';
        ' the comma is added only once the string is non-empty, so there is no leading comma.
        Dim m_Sin As String = ""
        For Each m_Guid In syncSubjectLanguageGuids
            If m_Sin <> "" Then m_Sin &= ","
            m_Sin &= "'" & m_Guid.ToString & "'"
        Next

        Using DBConn As New DatabaseConnection()
            Using DBTrans As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' All listed rows are removed by this one statement inside the transaction.
                    Using deleteCmd As New SqliteCommand("Delete from " & m_TableName & " where [SubjectLanguage] In (" & m_Sin & ")", DBConn.Connection, DBTrans)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m_ReturnContext.Success = False
                            m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                Else
                    ' All listed rows are flagged by this one statement, leaving them in the table
                    ' but out of lookups.
                    Using deleteCmd As New SqliteCommand("Update " & m_TableName & " Set RecordDeleted = 1 where [SubjectLanguage] In (" & m_Sin & ")", DBConn.Connection, DBTrans)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            m_ReturnContext.Success = False
                            m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If
                DBTrans.Commit()
            End Using

        End Using
        Return m_ReturnContext
    End Function

    ''' <summary>
    ''' Builds the lookup query from LookupSQL, a where clause and a sort clause, then maps each row
    ''' with ReadLookup. Soft-deleted rows are always filtered out.
    ''' </summary>
    Public Async Function SubjectLanguageLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSubjectLanguageModel))
        Dim m_ReturnContext As New ServerLKModelListReplyContext(Of LKSubjectLanguageModel)
        Dim m_ReturnList As New List(Of LKSubjectLanguageModel)
        Dim m_TableName As String = "tblSubjectLanguage"
        If Me.UseMasterDatabase Then m_TableName &= "Master"

        Dim m_OrderBy As String = ""
        Dim m_SQL As String = ""

        ' The base sort order is appended verbatim, so it must be a full clause including "order
        ' by"; empty falls back to ordering by Subject.
        m_OrderBy = GetLookupListSortOrder()
        If m_OrderBy = "" Then m_OrderBy = "order by " & m_TableName & ".Subject"

        m_SQL = LookupSQL()
        If Predicate = "" Then
            m_SQL &= " where " & m_TableName & ".RecordDeleted = 0 " & m_OrderBy
        Else
            ' The predicate is wrapped in parentheses so an "or" inside it cannot escape the
            ' RecordDeleted filter: "A or B" becomes "where (A or B) and
            ' tblSubjectLanguage.RecordDeleted = 0".
            m_SQL &= " where (" & Predicate & ") and " & m_TableName & ".RecordDeleted = 0 " & m_OrderBy
        End If

        Using DBConn As New DatabaseConnection
            ' Read-only query, so it runs without a transaction.
            Using m_Command As New SqliteCommand(m_SQL, DBConn.Connection)
                Try
                    m_Command.CommandType = CommandType.Text
                    Using m_sdr As SqliteDataReader = Await m_Command.ExecuteReaderAsync()
                        While (m_sdr.Read())
                            m_ReturnList.Add(ReadLookup(m_sdr))
                        End While
                    End Using
                    ' On success the list may be empty; it is never Nothing here.
                    m_ReturnContext.ModelList = m_ReturnList
                    Return m_ReturnContext
                Catch ex As Exception
                    m_ReturnContext.Success = False
                    m_ReturnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m_ReturnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(m_Command)
                    Return m_ReturnContext
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate and keeps the first row; Model is Nothing when
    ''' no row matches or the row is soft-deleted.
    ''' </summary>
    Public Async Function SubjectLanguageLookupItemAsync(SubjectLanguage As Guid) As Task(Of ServerLKModelReplyContext(Of LKSubjectLanguageModel))
        Dim m_ReturnContext As New ServerLKModelReplyContext(Of LKSubjectLanguageModel)
        Dim m_TableName As String = If(Me.UseMasterDatabase, "tblSubjectLanguageMaster", "tblSubjectLanguage")

        ' The column is qualified with the same table name LookupSQL selects from, and the Guid
        ' formats as its standard text form to match the stored key.
        Dim listResponse = Await SubjectLanguageLookupAsync(String.Format(m_TableName & ".SubjectLanguage = '{0}'", SubjectLanguage))
        If listResponse.Success Then
            m_ReturnContext.Model = listResponse.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into this single-item reply.
            m_ReturnContext.SetError(listResponse.ErrorContext, "")
        End If
        Return m_ReturnContext
    End Function

    ''' <summary>
    ''' Lists the non-deleted rows for one language, ordered as the lookup decides.
    ''' </summary>
    Public Async Function SubjectLanguageLookupByLanguageAsync(Language As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSubjectLanguageModel))
        Dim m_ReturnContext As ServerLKModelListReplyContext(Of LKSubjectLanguageModel)
        Dim m_TableName As String = If(Me.UseMasterDatabase, "tblSubjectLanguageMaster", "tblSubjectLanguage")
        m_ReturnContext = Await SubjectLanguageLookupAsync(String.Format("{0}.Language = '{1}'", m_TableName, Language))
        Return m_ReturnContext
    End Function
    ''' <summary>
    ''' Lists the non-deleted rows for one subject, ordered as the lookup decides.
    ''' </summary>
    Public Async Function SubjectLanguageLookupBySubjectAsync(Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSubjectLanguageModel))
        Dim m_ReturnContext As ServerLKModelListReplyContext(Of LKSubjectLanguageModel)
        Dim m_TableName As String = If(Me.UseMasterDatabase, "tblSubjectLanguageMaster", "tblSubjectLanguage")
        m_ReturnContext = Await SubjectLanguageLookupAsync(String.Format("{0}.Subject = '{1}'", m_TableName, Subject))
        Return m_ReturnContext
    End Function
    ''' <summary>
    ''' Both conditions are joined with And inside the predicate, and the lookup adds the
    ''' RecordDeleted filter after them.
    ''' </summary>
    Public Async Function SubjectLanguageLookupBySubjectSubjectLanguageAsync(Subject As Guid, SubjectLanguage As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSubjectLanguageModel))
        Dim m_ReturnContext As ServerLKModelListReplyContext(Of LKSubjectLanguageModel)
        Dim m_TableName As String = If(Me.UseMasterDatabase, "tblSubjectLanguageMaster", "tblSubjectLanguage")
        m_ReturnContext = Await SubjectLanguageLookupAsync(String.Format(m_TableName & ".Subject = '{0}' And " & m_TableName & ".SubjectLanguage = '{1}'", Subject, SubjectLanguage))
        Return m_ReturnContext
    End Function

#Region "Model Routines"

    ''' <summary>
    ''' Builds a query string for the base list call; with the defaults it reads
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, since String.Format writes the Boolean as
    ''' True or False.
    ''' </summary>
    Public Async Function GetSubjectLanguageModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))
        Dim m_Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of SubjectLanguageModel)("SubjectLanguage/GetSubjectLanguageModelList", m_Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the list calls, the path here is only the entity name, with the key passed as a
    ''' parameter.
    ''' </summary>
    Public Async Function GetSubjectLanguageModelAsync(SubjectLanguage As Guid) As Task(Of ServerModelReplyContext(Of SubjectLanguageModel))
        Dim m_Params As String = String.Format("SubjectLanguage={0}", SubjectLanguage)
        Return Await GetModelAsync(Of SubjectLanguageModel)("SubjectLanguage", m_Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Passes the language Guid as the only query parameter to the by-language list path.
    ''' </summary>
    Public Async Function GetSubjectLanguageModelListByLanguageAsync(Language As Guid) As Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))
        Dim m_Params As String = String.Format("Language={0}", Language)
        Return Await GetModelListAsync(Of SubjectLanguageModel)("SubjectLanguage/GetSubjectLanguageModelListByLanguage", m_Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Passes the subject Guid as the only query parameter to the by-subject list path.
    ''' </summary>
    Public Async Function GetSubjectLanguageModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))
        Dim m_Params As String = String.Format("Subject={0}", Subject)
        Return Await GetModelListAsync(Of SubjectLanguageModel)("SubjectLanguage/GetSubjectLanguageModelListBySubject", m_Params).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Both Guids are sent as query parameters, joined with an ampersand.
    ''' </summary>
    Public Async Function GetSubjectLanguageModelListBySubjectSubjectLanguageAsync(Subject As Guid, SubjectLanguage As Guid) As Task(Of ServerModelListReplyContext(Of SubjectLanguageModel))
        Dim m_Params As String = String.Format("Subject={0}&SubjectLanguage={1}", Subject, SubjectLanguage)
        Return Await GetModelListAsync(Of SubjectLanguageModel)("SubjectLanguage/GetSubjectLanguageModelListBySubjectSubjectLanguage", m_Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is accepted only after the remote update succeeds, so a failed model keeps
    ''' its pending state and can be sent again.
    ''' </summary>
    Public Async Function UpdateSubjectLanguageModelAsync(SubjectLanguageModel As SubjectLanguageModel) As Task(Of ServerReplyContext)
        Dim m_ReturnContext As ServerReplyContext

        m_ReturnContext = Await UpdateModelAsync(Of SubjectLanguageModel)("SubjectLanguage", SubjectLanguageModel).ConfigureAwait(False)
        If m_ReturnContext.Success Then
            SubjectLanguageModel.AcceptAllChanges()
        End If

        Return m_ReturnContext
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and accepts their changes only when
    ''' the whole call succeeds.
    ''' </summary>
    Public Async Function UpdateSubjectLanguageModelListAsync(SubjectLanguageModels As List(Of SubjectLanguageModel)) As Task(Of ServerReplyContext)
        If SubjectLanguageModels.Count > 0 Then
            Dim m_Response As ServerReplyContext
            ' When no model has changes, this list is empty and the base call is still made with
            ' it.
            Dim m_UpdateModels = SubjectLanguageModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            m_Response = Await UpdateModelListAsync(Of SubjectLanguageModel)("SubjectLanguage", m_UpdateModels).ConfigureAwait(False)

            If m_Response.Success Then
                For Each UpdatedModel In m_UpdateModels
                    UpdatedModel.AcceptAllChanges()
                Next
            End If

            Return m_Response
        End If
        ' An empty input list makes no remote call and returns a default reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
