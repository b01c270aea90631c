' Keeps a local SQLite table of QnA document records in step with a web server, and serves lookup
' lists from that table. ValidateLocalTable runs before every local read or write: it drops and
' recreates the table when its stored version is not 2 or the table is missing, records the
' version in tblSyncTables, and caches the table name so later calls skip the check. The server
' methods send query-string predicates through the inherited list, get, update and get-to-sync
' helpers. The sync methods upsert, delete or soft-delete the local rows, and the lookup methods
' read the rows with RecordDeleted = 0 back through ReadLookup. A UseMaster flag on every method
' switches between tblQnADocument and tblQnADocumentMaster.
#Region "QnADocument Imports"
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text

#End Region


''' <summary>
''' APIKey is not declared here, so Me.APIKey reaches the member inherited from TortenixBaseProxy.
''' </summary>
Public Class QnADocumentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Does no setup of its own, so APIKey keeps its inherited default.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey member.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region " QnADocument Local Database Implementation "
    ''' <summary>
    ''' ReplyObject is True when the table was already current and False when it has just been
    ''' created or rebuilt. GetQnADocumentToSyncAsync passes this flag on to GetToSyncAsync. Shadows
    ''' hides any base member with the same name, so the method bound depends on the declared type
    ''' of the reference.
    ''' </summary>
    Public Shadows Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim retVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Const ObjectName As String = "tblQnADocument"

        Dim LocalObjectName As String = ObjectName

        ' The Master table is cached, versioned and rebuilt separately from the plain table, under
        ' its own name.
        If UseMasterDatabase Then LocalObjectName &= "Master"
        ' Once a name is in ValidatedObjectList, later calls return True at once without touching
        ' the database.
        If LocalDatabase.ValidatedObjectList.Contains(LocalObjectName) Then Return retVal

        ' Any stored version other than this value causes the table to be dropped and recreated,
        ' so raising it rebuilds every existing local copy.
        Const CurrentVersionNumber As Integer = 2
        ' A value of -1 means tblSyncTables has no row for this table, which decides between
        ' insert and update further down.
        Dim LocalVersionNumber = LocalDatabase.GetLocalObjectVersionNo(LocalObjectName)
        If Not LocalVersionNumber.Success Then
            ' Carries the failure over into a Boolean reply whose ReplyObject is False.
            Return LocalVersionNumber.asServerObjectReplyContext(False)
        End If

        Dim LocalTableExists = LocalDatabase.TableExists(LocalObjectName)
        If Not LocalTableExists.Success Then Return LocalTableExists

        ' Example: a stored version of 1 with the table present causes a drop, a create and a
        ' version-row update to 2. A stored version of 2 with the table missing skips the drop,
        ' creates the table and rewrites the version row.
        If LocalVersionNumber.ReplyObject <> CurrentVersionNumber OrElse Not LocalTableExists.ReplyObject Then

            'Drop the table
            If LocalTableExists.ReplyObject Then
                ' Dropping discards every local row, including rows whose ModifiedDateTime marks a
                ' change made while out of sync.
                Dim dropReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalObjectName)
                If Not dropReplyContext.Success Then
                    retVal.Success = False
                    retVal.ErrorContext = dropReplyContext.ErrorContext
                    Return retVal
                End If
            End If

            ' QnADocument holds the Guid as text: writers pass Guid.ToString and ReadLookup uses
            ' Guid.Parse. ModifiedDateTime is non-null only for rows written while out of sync,
            ' and RecordDeleted marks soft deletes. SQLite maps the declared type names to its own
            ' storage affinities.
            Dim VersionSQL As New StringBuilder
            VersionSQL.AppendLine("CREATE TABLE " & LocalObjectName & "(")
            VersionSQL.AppendLine("  [QnADocument] [text]  Not NULL Primary Key, ")
            VersionSQL.AppendLine("  [QnADocumentDsc] [nvarchar]  Not NULL, ")
            VersionSQL.AppendLine("  [QnADocumentType] [tinyint]  Not NULL, ")
            VersionSQL.AppendLine("  [QnADocumentFileName] [nvarchar]  Not NULL, ")
            VersionSQL.AppendLine("  [QnADocumentAudience] [tinyint]  Not NULL, ")
            VersionSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
            VersionSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            VersionSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            VersionSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim createReplyContext = LocalDatabase.ExecuteLocalSQL(VersionSQL.ToString)
            If Not createReplyContext.Success Then
                retVal.Success = False
                retVal.ErrorContext = createReplyContext.ErrorContext
                Return retVal
            End If

            ' With no version row, a row is inserted; otherwise the existing row's VersionNo is
            ' set to 2.
            If LocalVersionNumber.ReplyObject = -1 Then
                createReplyContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalObjectName & "'," & CurrentVersionNumber & ")")
                If Not createReplyContext.Success Then
                    retVal.Success = False
                    retVal.ErrorContext = createReplyContext.ErrorContext
                    Return retVal
                End If
            Else
                createReplyContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNumber & " where TableName = '" & LocalObjectName & "'")
                If Not createReplyContext.Success Then
                    retVal.Success = False
                    retVal.ErrorContext = createReplyContext.ErrorContext
                    Return retVal
                End If
            End If
            ' Signals to callers that the table has just been created and holds no rows.
            retVal.ReplyObject = False
        End If

        ' The name is added only on success. Every failure path returns earlier, so the next call
        ' retries the whole check.
        LocalDatabase.ValidatedObjectList.Add(LocalObjectName)
        Return retVal
    End Function
    ''' <summary>
    ''' Maps the reader's current row to an LKQnADocumentModel through implicit conversions from the
    ''' reader's Object values. RecordDeleted and both timestamps are not read. Guid.Parse throws if
    ''' the key text is not a valid Guid. The method is Shared so that the lookup loops can call it
    ''' per row without state.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKQnADocumentModel

        Dim retVal As New LKQnADocumentModel With {.QnADocument = Guid.Parse(sdr("QnADocument")),
                                                   .QnADocumentDsc = sdr("QnADocumentDsc"),
                                                   .QnADocumentType = sdr("QnADocumentType"),
                                                   .QnADocumentFileName = sdr("QnADocumentFileName"),
                                                   .QnADocumentAudience = sdr("QnADocumentAudience"),
                                                   .Archive = sdr("Archive")}

        Return retVal
    End Function

    ''' <summary>
    ''' Returns a bare select with no where clause; both lookup methods append their own filters and
    ''' ordering to it.
    ''' </summary>
    Public Shadows Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim LocalObjectName As String = "tblQnADocument"
        If UseMasterDatabase Then LocalObjectName &= "Master"

        Return "Select * from " & LocalObjectName & ""
    End Function
#End Region

#Region " QnADocument WebServer Implementation "

    ''' <summary>
    ''' Example: IncludeArchive False, Offset 20 and Take 10 produce
    ''' "IncludeArchive=False&amp;Offset=20&amp;Take=10". ConfigureAwait(False) lets the
    ''' continuation run off the caller's synchronization context.
    ''' </summary>
    Public Async Function GetQnADocumentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QnADocumentModel))
        Dim PredicateString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of QnADocumentModel)("QnADocument/GetQnADocumentListAsync", PredicateString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form. The mask is passed through unchanged
    ''' to the "QnADocument" endpoint.
    ''' </summary>
    Public Async Function GetQnADocumentAsync(QnADocument As Guid, QnADocumentDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of QnADocumentModel))
        Dim PredicateString As String = String.Format("QnADocument={0}&QnADocumentDependantsMask={1}", QnADocument, QnADocumentDependantsMask)
        Return Await GetAsync(Of QnADocumentModel)("QnADocument", PredicateString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges is called only when the server reports success; on failure the model is
    ''' left untouched, and the reply is returned either way.
    ''' </summary>
    Public Async Function UpdateQnADocumentAsync(QnADocumentModel As QnADocumentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim retVal As ServerReplyContext = Await UpdateAsync("QnADocument", QnADocumentModel, UseMaster).ConfigureAwait(False)
        If retVal.Success Then
            QnADocumentModel.AcceptAllChanges()
        End If

        Return retVal

    End Function

#End Region

#Region "QnADocument Sync functions "

    ''' <summary>
    ''' Ensures the local table exists before fetching, and passes on whether it was just rebuilt. A
    ''' validation failure is returned as an error reply with an empty second argument to SetError.
    ''' </summary>
    Public Async Function GetQnADocumentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncQnADocumentModel))

        Dim LocalValidateStatus = ValidateLocalTable(UseMasterDatabase)
        If LocalValidateStatus.Success Then
            Return Await GetToSyncAsync(Of syncQnADocumentModel)("QnADocument", LocalValidateStatus.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim retVal As New ServerLKModelListReplyContext(Of syncQnADocumentModel)
            retVal.SetError(LocalValidateStatus.ErrorContext, "")
            Return retVal
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that it follows the same upsert path as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateQnADocumentToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQnADocumentModel As syncQnADocumentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncQnADocumentModels As New List(Of syncQnADocumentModel)
        syncQnADocumentModels.Add(syncQnADocumentModel)
        Return Await UpdateQnADocumentListToSyncAsync(RecordInSync, syncQnADocumentModels, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model by primary key, reusing three prepared commands and clearing their
    ''' parameters per item. RecordInSync True writes ModifiedDateTime as null and LastSyncDateTime
    ''' as now. False stamps ModifiedDateTime with now and keeps the model's LastSyncDateTime. No
    ''' transaction wraps the loop, so rows written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateQnADocumentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQnADocumentModels As List(Of syncQnADocumentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim LocalValidateStatus = ValidateLocalTable(UseMasterDatabase)
        If Not LocalValidateStatus.Success Then
            Return LocalValidateStatus.ToServerReplyContext
        End If

        Dim LocalObjectName As String = "tblQnADocument"
        If UseMasterDatabase Then LocalObjectName &= "Master"

        'Check if the record exists
        Dim dbCheckCmd = New SqliteCommand("Select [QnADocument] from " & LocalObjectName & " where QnADocument = @QnADocument", LocalDatabase.LocalDatabaseConnection)
        dbCheckCmd.CommandType = Data.CommandType.Text

        Dim dbUpdateCmd = New SqliteCommand("Update " & LocalObjectName & " Set [QnADocument] = @QnADocument,[QnADocumentDsc] = @QnADocumentDsc,[QnADocumentType] = @QnADocumentType,[QnADocumentFileName] = @QnADocumentFileName,[QnADocumentAudience] = @QnADocumentAudience,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [QnADocument]= @QnADocument", LocalDatabase.LocalDatabaseConnection)
        dbUpdateCmd.CommandType = Data.CommandType.Text

        Dim dbInsertCmd = New SqliteCommand("Insert into " & LocalObjectName & "([QnADocument],[QnADocumentDsc],[QnADocumentType],[QnADocumentFileName],[QnADocumentAudience],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@QnADocument,@QnADocumentDsc,@QnADocumentType,@QnADocumentFileName,@QnADocumentAudience,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        dbInsertCmd.CommandType = Data.CommandType.Text

        Dim retVal As New ServerReplyContext
        Try
            For Each syncQnADocumentModel In syncQnADocumentModels
                Dim RecordExists As Boolean = False

                ' For a new database, the existence query is skipped and every model is inserted.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    'Check to see if the primary key exits locally
                    dbCheckCmd.Parameters.Clear()
                    ' The key is bound as text so that it matches the Guid strings stored by the
                    ' insert.
                    dbCheckCmd.Parameters.AddWithValue("@QnADocument", syncQnADocumentModel.QnADocument.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await dbCheckCmd.ExecuteReaderAsync
                            ' Any returned row means the key already exists locally.
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCheckCmd)
                        ' A failed existence check returns at once. The Finally block still
                        ' disposes the commands, and earlier models stay written.
                        Return retVal
                    End Try
                End If

                If RecordExists Then
                    'We are updating the local database table'
                    dbUpdateCmd.Parameters.Clear()

                    Try
                        dbUpdateCmd.Parameters.AddWithValue("@QnADocument", syncQnADocumentModel.QnADocument.ToString)
                        dbUpdateCmd.Parameters.AddWithValue("@QnADocumentDsc", syncQnADocumentModel.QnADocumentDsc)
                        dbUpdateCmd.Parameters.AddWithValue("@QnADocumentType", syncQnADocumentModel.QnADocumentType)
                        dbUpdateCmd.Parameters.AddWithValue("@QnADocumentFileName", syncQnADocumentModel.QnADocumentFileName)
                        dbUpdateCmd.Parameters.AddWithValue("@QnADocumentAudience", syncQnADocumentModel.QnADocumentAudience)
                        dbUpdateCmd.Parameters.AddWithValue("@Archive", syncQnADocumentModel.Archive)


                        ' Example: with RecordInSync False, a model whose LastSyncDateTime is at
                        ' 09:30 keeps that value, while ModifiedDateTime becomes the current local
                        ' minute. That row is then marked as changed locally.
                        If RecordInSync Then
                            dbUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are local time cut to the minute, so 14:05:59 is stored
                            ' as "14:05".
                            dbUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                        Else
                            dbUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                            dbUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncQnADocumentModel.LastSyncDateTime))
                        End If

                        ' The update does not set RecordDeleted, so a row soft-deleted earlier
                        ' stays hidden from lookups after this update.
                        Await dbUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbUpdateCmd)
                        Return retVal
                    End Try


                Else
                    Try
                        ' New rows always start with RecordDeleted 0, given as a literal in the
                        ' insert text.
                        dbInsertCmd.Parameters.Clear()
                        dbInsertCmd.Parameters.AddWithValue("@QnADocument", syncQnADocumentModel.QnADocument.ToString)
                        dbInsertCmd.Parameters.AddWithValue("@QnADocumentDsc", syncQnADocumentModel.QnADocumentDsc)
                        dbInsertCmd.Parameters.AddWithValue("@QnADocumentType", syncQnADocumentModel.QnADocumentType)
                        dbInsertCmd.Parameters.AddWithValue("@QnADocumentFileName", syncQnADocumentModel.QnADocumentFileName)
                        dbInsertCmd.Parameters.AddWithValue("@QnADocumentAudience", syncQnADocumentModel.QnADocumentAudience)
                        dbInsertCmd.Parameters.AddWithValue("@Archive", syncQnADocumentModel.Archive)

                        If RecordInSync Then
                            dbInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            dbInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                        Else
                            dbInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
                            dbInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncQnADocumentModel.LastSyncDateTime))
                        End If

                        Await dbInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        retVal.Success = False
                        retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbInsertCmd)
                        ' Leaving the loop skips the remaining models. The Finally block disposes
                        ' the commands and the error reply is returned, as in the other failure
                        ' paths.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors raised outside the per-command handlers and records the database's
            ' data source instead of a command.
            retVal.Success = False
            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            retVal.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabase.LocalDatabaseConnection.DataSource
        Finally
            ' Runs on every exit path, including the early returns inside the loop, so all three
            ' commands are disposed once.
            dbCheckCmd.Dispose()
            dbUpdateCmd.Dispose()
            dbInsertCmd.Dispose()
        End Try
        Return retVal
    End Function

    'DeleteQnADocumentToSyncAsync
    Public Async Function DeleteQnADocumentToSyncAsync(ByVal RecordInSync As Boolean, ByVal QnADocument As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' RecordInSync True removes the row outright. False sets RecordDeleted = 1, which keeps
        ' the row but hides it from both lookup methods. A key with no local row changes nothing
        ' and raises no error.
        Dim LocalValidateStatus = ValidateLocalTable(UseMasterDatabase)
        If Not LocalValidateStatus.Success Then
            Return LocalValidateStatus.ToServerReplyContext
        End If

        Dim LocalObjectName As String = "tblQnADocument"
        If UseMasterDatabase Then LocalObjectName &= "Master"

        Dim retVal As New ServerReplyContext

        If RecordInSync Then
            Using dbcmd As New SqliteCommand("Delete from " & LocalObjectName & " where [QnADocument] = @QnADocument", LocalDatabase.LocalDatabaseConnection)
                dbcmd.CommandType = Data.CommandType.Text
                Try
                    dbcmd.Parameters.AddWithValue("@QnADocument", QnADocument.ToString)
                    Await dbcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)
                End Try
            End Using
        Else
            ' The soft delete leaves the timestamps as they are and changes only the deleted flag.
            Using dbcmd As New SqliteCommand("Update " & LocalObjectName & " Set RecordDeleted = 1 where [QnADocument] = @QnADocument", LocalDatabase.LocalDatabaseConnection)
                dbcmd.CommandType = Data.CommandType.Text
                Try
                    dbcmd.Parameters.AddWithValue("@QnADocument", QnADocument.ToString)
                    Await dbcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)

                End Try
            End Using
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as the single-item version, but to every
    ''' listed key in one statement.
    ''' </summary>
    Public Async Function DeleteQnADocumentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncQnADocumentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim LocalValidateStatus = ValidateLocalTable(UseMasterDatabase)
        If Not LocalValidateStatus.Success Then
            Return LocalValidateStatus.ToServerReplyContext
        End If

        Dim LocalObjectName As String = "tblQnADocument"
        If UseMasterDatabase Then LocalObjectName &= "Master"

        ' Example: two Guids produce "'<guid1>','<guid2>'". An empty list produces "In ()", which
        ' SQLite accepts and which matches no rows.
        Dim QnADocumentList As String = ""
        For Each QnADocument In syncQnADocumentGuids
            ' Puts a comma before every item except the first.
            If QnADocumentList <> "" Then QnADocumentList &= ","
            QnADocumentList &= "'" & QnADocument.ToString & "'"
        Next

        Dim retVal As New ServerReplyContext
        If RecordInSync Then
            ' Runs as one statement, so no row is removed if it fails.
            Using dbcmd As New SqliteCommand("Delete from " & LocalObjectName & " where [QnADocument] In (" & QnADocumentList & ")", LocalDatabase.LocalDatabaseConnection)
                dbcmd.CommandType = Data.CommandType.Text
                Try
                    Await dbcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)
                End Try
            End Using

        Else
            Using dbcmd As New SqliteCommand("Update " & LocalObjectName & " Set RecordDeleted = 1 where [QnADocument] In (" & QnADocumentList & ")", LocalDatabase.LocalDatabaseConnection)
                dbcmd.CommandType = Data.CommandType.Text
                Try
                    Await dbcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)

                End Try
            End Using
        End If

        Return retVal
    End Function

#End Region 'QnADocument Sync functions

    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses, so an OR inside it cannot bypass the
    ''' RecordDeleted = 0 filter. Example: "Archive = 0" on the plain table gives "Select * from
    ''' tblQnADocument where (Archive = 0) and tblQnADocument.RecordDeleted = 0 order by
    ''' tblQnADocument.QnADocumentDsc".
    ''' </summary>
    Public Async Function QnADocumentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKQnADocumentModel))
        Dim retVal As New ServerLKModelListReplyContext(Of LKQnADocumentModel)
        ' Validation runs before the SQL is built; its failure is reported in the Else branch
        ' without querying.
        Dim ValidateStatus = ValidateLocalTable(UseMasterDatabase)
        Dim tblName As String = "tblQnADocument"
        If UseMasterDatabase Then tblName &= "Master"
        If ValidateStatus.Success Then
            Dim SQLStr As String = ""
            ' A non-empty result must be a complete clause starting with "order by", because it is
            ' appended exactly like the default.
            Dim sortorder As String = GetLookupListSortOrder()
            If sortorder = "" Then
                sortorder = "order by " & tblName & ".QnADocumentDsc"
            End If

            SQLStr = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQLStr = SQLStr & " where " & tblName & ".RecordDeleted = 0 " & sortorder
            Else
                SQLStr = SQLStr & " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & sortorder
            End If
            Using cmd = New SqliteCommand(SQLStr, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Data.CommandType.Text

                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' If reading fails partway, ModelList keeps the rows already read and
                            ' the reply carries Success False.
                            retVal.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return retVal

                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return retVal
                End Try
            End Using
        Else
            retVal.Success = False
            retVal.ErrorContext = ValidateStatus.ErrorContext
            Return retVal
        End If

    End Function
    ''' <summary>
    ''' Reads one non-deleted row by key. Because QnADocument is the primary key, at most one row
    ''' can match. When none matches, Model is never assigned and the reply comes back without an
    ''' error.
    ''' </summary>
    Public Async Function QnADocumentLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKQnADocumentModel))

        ' A validation failure returns a new error reply carrying the validation error context.
        Dim vr = ValidateLocalTable(UseMasterDatabase)
        If Not vr.Success Then Return New ServerLKModelReplyContext(Of LKQnADocumentModel) With {.Success = False, .ErrorContext = vr.ErrorContext}

        Dim tblName As String = "tblQnADocument"
        If UseMasterDatabase Then tblName &= "Master"

        Dim retVal As New ServerLKModelReplyContext(Of LKQnADocumentModel)
        ' The {0} placeholder receives the Guid text. Only RecordDeleted is qualified with the
        ' table name, which matches the single-table select from LookupSQL.
        Using cmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where QnADocument = '{0}' and " & tblName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = Data.CommandType.Text

                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        retVal.Model = ReadLookup(sdr)
                    End While
                End Using
                Return retVal
            Catch ex As Exception
                retVal.Success = False
                retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return retVal
            End Try
        End Using

    End Function

End Class
