' Keeps a local SQLite copy of document template versions in step with a remote service and reads
' it back as lookup models. Remote reads and writes go through the inherited list, get, update and
' sync helpers, each given an endpoint name and a query string. The local side runs SqliteCommand
' objects on LocalDatabase.LocalDatabaseConnection. Every local operation first calls
' ValidateLocalTable, which creates or rebuilds tblDocumentTemplateVersion, or its Master twin
' when the master flag is set, and records the table name so later calls skip the check. Sync
' writes upsert rows and stamp ModifiedDateTime or LastSyncDateTime, deletes either remove rows or
' set RecordDeleted, and lookups return only rows whose RecordDeleted is 0.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Every method picks its table the same way: the base name, or the base name plus "Master" when
''' the master flag is True, so the two tables are kept and queried independently.
''' </summary>
Public Class DocumentTemplateVersionProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the base class's parameterless constructor implicitly before this body, then the
    ''' given key is stored in the inherited APIKey property.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Makes sure the local table exists with the current schema, once per table name. ReplyObject
    ''' stays True when the table was already valid or already checked, and becomes False only when
    ''' the table was just created or rebuilt. On any failing step Success is False and the error
    ''' context of that step is returned.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim m As New ServerObjectReplyContext(Of Boolean)() With {
            .ReplyObject = True
        }
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        ' ValidatedObjectList acts as a cache: once a name is in it, the version check and any
        ' rebuild are skipped for the rest of that list's life.
        If Not LocalDatabase.ValidatedObjectList.Contains(Table) Then
            ' Schema version this code expects. It must match the VersionNo written into
            ' tblSyncTables below, or the table would be dropped and rebuilt on every first call.
            Dim ObjVersion As Integer = 2
            ' The stored version is read from the local database. A value of -1 leads to a new
            ' tblSyncTables row below, any other value to an update of the existing row.
            Dim Dbv = LocalDatabase.GetLocalObjectVersionNo(Table)
            If Not Dbv.Success Then
                m = Dbv.asServerObjectReplyContext(False)
                Return m
            End If
            Dim tableExists = LocalDatabase.TableExists(Table)
            ' On failure the TableExists reply itself is handed back unchanged, with its own
            ' Success and ErrorContext.
            If Not tableExists.Success Then
                Return tableExists
            End If
            ' Rebuild when the stored version differs from 2 or the table is missing. Example:
            ' stored version 1 with the table present drops and recreates it, which discards all
            ' rows held locally.
            If Not Dbv.ReplyObject = ObjVersion OrElse Not tableExists.ReplyObject Then
                ' Only drop a table that exists, so a first run goes straight to CREATE TABLE.
                If tableExists.ReplyObject Then
                    Dim d = LocalDatabase.ExecuteLocalSQL("Drop table " & Table)
                    If Not d.Success Then
                        m.Success = False
                        m.ErrorContext = d.ErrorContext
                        Return m
                    End If
                End If
                ' Column order and names here must agree with the INSERT, UPDATE and ReadLookup
                ' code further down. DocumentTemplateVersion holds the GUID as text and is the
                ' primary key, so each version appears at most once.
                Dim sql As New StringBuilder()
                sql.AppendLine("CREATE TABLE " & Table & "(")
                sql.AppendLine("  [DocumentTemplateVersion] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [DocumentTemplate] [text]  Not NULL, ")
                sql.AppendLine("  [DocumentTemplateVersionNo] [smallint]  Not NULL, ")
                sql.AppendLine("  [DocumentTemplateVersionDateModified] [datetime]  Not NULL, ")
                sql.AppendLine("  [DocumentTemplateImage] [varbinary]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim c = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not c.Success Then
                    m.Success = False
                    m.ErrorContext = c.ErrorContext
                    Return m
                End If
                sql = New StringBuilder()

                ' Index on the parent template column, which
                ' DocumentTemplateVersionLookupByDocumentTemplateAsync filters on and the default
                ' lookup order sorts by.
                sql.AppendLine("CREATE INDEX " & Table & "_DocumentTemplate On " & Table & " (DocumentTemplate)")
                c = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not c.Success Then
                    m.Success = False
                    m.ErrorContext = c.ErrorContext
                    Return m
                End If
                ' Record the new schema version, inserting a row when the stored version read -1
                ' and updating it otherwise, so the next check finds version 2 and leaves the
                ' table alone.
                If Dbv.ReplyObject = -1 Then
                    c = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & Table & "',2)")
                    If Not c.Success Then
                        m.Success = False
                        m.ErrorContext = c.ErrorContext
                        Return m
                    End If
                Else
                    c = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & Table & "'")
                    If Not c.Success Then
                        m.Success = False
                        m.ErrorContext = c.ErrorContext
                        Return m
                    End If
                End If
                ' Tells callers the table is freshly created;
                ' GetDocumentTemplateVersionToSyncAsync passes this flag on to GetToSyncAsync.
                m.ReplyObject = False
            End If
            ' Reached both when the table was already current and after a successful rebuild;
            ' failing paths return earlier, so a failed table is checked again on the next call.
            LocalDatabase.ValidatedObjectList.Add(Table & "")
        End If
        Return m
    End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model. The two GUID columns are stored as text and
    ''' parsed back with Guid.Parse, so a row whose text is not a GUID throws here. RecordDeleted,
    ''' ModifiedDateTime and LastSyncDateTime are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDocumentTemplateVersionModel
        Dim UA As New LKDocumentTemplateVersionModel
        UA.DocumentTemplateVersion = Guid.Parse(sdr("DocumentTemplateVersion"))
        UA.DocumentTemplate = Guid.Parse(sdr("DocumentTemplate"))
        UA.DocumentTemplateVersionNo = sdr("DocumentTemplateVersionNo")
        UA.DocumentTemplateVersionDateModified = sdr("DocumentTemplateVersionDateModified")
        UA.DocumentTemplateImage = sdr("DocumentTemplateImage")
        Return UA
    End Function
    ''' <summary>
    ''' Returns the unfiltered select for the chosen table; the lookup methods append their own
    ''' where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        Return "Select * from " & Table & ""
    End Function
    ''' <summary>
    ''' Query string built from the arguments; for example IncludeArchive False, Offset 20, Take 10
    ''' gives "IncludeArchive=False&amp;Offset=20&amp;Take=10".
    ''' </summary>
    Public Async Function GetDocumentTemplateVersionListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DocumentTemplateVersionModel))
        Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of DocumentTemplateVersionModel)("DocumentTemplateVersion/GetDocumentTemplateVersionListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches one model by key from the plain "DocumentTemplateVersion" endpoint; the GUID goes in
    ''' its default hyphenated text form.
    ''' </summary>
    Public Async Function GetDocumentTemplateVersionAsync(DocumentTemplateVersion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DocumentTemplateVersionModel))
        Dim Parameters = String.Format("DocumentTemplateVersion={0}", DocumentTemplateVersion)
        Return Await GetAsync(Of DocumentTemplateVersionModel)("DocumentTemplateVersion", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches every version belonging to one template from the remote service.
    ''' </summary>
    Public Async Function GetDocumentTemplateVersionByDocumentTemplateAsync(DocumentTemplate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DocumentTemplateVersionModel))
        Dim Parameters = String.Format("DocumentTemplate={0}", DocumentTemplate)
        Return Await GetListAsync(Of DocumentTemplateVersionModel)("DocumentTemplateVersion/GetDocumentTemplateVersionByDocumentTemplateAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches only the image bytes of one version.
    ''' </summary>
    Public Async Function GetDocumentTemplateVersionDocumentTemplateImageAsync(DocumentTemplateVersion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of Byte()))
        Dim Parameters As String = "DocumentTemplateVersion=" & DocumentTemplateVersion.ToString
        Return Await Me.GetObjectAsync(Of Byte())("DocumentTemplateVersion/GetDocumentTemplateVersionDocumentTemplateImageAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Sends one model to the remote update endpoint.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateVersionAsync(DocumentTemplateVersionModel As DocumentTemplateVersionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync("DocumentTemplateVersion", DocumentTemplateVersionModel, UseMaster).ConfigureAwait(False)
        ' Change flags are cleared only after a successful call, so a failed update leaves the
        ' model still marked as changed.
        If cmd.Success Then DocumentTemplateVersionModel.AcceptAllChanges()
        Return cmd
    End Function

    ''' <summary>
    ''' Sends only the models that have pending changes, then clears the change flags of those
    ''' models after a successful call.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateVersionListAsync(DocumentTemplateVersionModels As List(Of DocumentTemplateVersionModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input list makes no remote call and returns a fresh reply context.
        If DocumentTemplateVersionModels.Count > 0 Then
            ' Models with no pending change are left out of the request. If none remain the remote
            ' call is still made with an empty list.
            Dim m As List(Of DocumentTemplateVersionModel) = DocumentTemplateVersionModels.Where(Function(x) x.IsAddedOrModified Or x.IsDeleted).ToList
            Dim cmd = Await UpdateListAsync("DocumentTemplateVersion", m, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                For Each model As DocumentTemplateVersionModel In m
                    model.AcceptAllChanges()
                Next
            End If
            Return cmd


        End If
        ' Reached only when the input list was empty.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Validates the local table first and fetches a page of records to sync only if that succeeds.
    ''' </summary>
    Public Async Function GetDocumentTemplateVersionToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDocumentTemplateVersionModel))
        Dim rc = ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            ' rc.ReplyObject is False when the local table was just created or rebuilt and True
            ' otherwise.
            Return Await GetToSyncAsync(Of syncDocumentTemplateVersionModel)("DocumentTemplateVersion", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim r As New ServerLKModelListReplyContext(Of syncDocumentTemplateVersionModel)()
            ' Copies the validation error into a list reply, since the validation reply is of a
            ' different type.
            r.SetError(rc.ErrorContext, "")
            Return r
        End If
    End Function
    ''' <summary>
    ''' Single-record form: wraps the model in a one-item list and reuses the list method, so both
    ''' paths share the same upsert and timestamp rules.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateVersionToSyncAsync(RecordInSync As Boolean, syncDocumentTemplateVersionModel As syncDocumentTemplateVersionModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateDocumentTemplateVersionListToSyncAsync(RecordInSync, New List(Of syncDocumentTemplateVersionModel) From {syncDocumentTemplateVersionModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each sync model into the local table: a SELECT on the key decides between UPDATE and
    ''' INSERT. The three commands are prepared once and reused, with their parameters cleared
    ''' before each row. Processing stops at the first failing row with Success False. Rows written
    ''' before that row stay written.
    ''' </summary>
    Public Async Function UpdateDocumentTemplateVersionListToSyncAsync(RecordInSync As Boolean, syncDocumentTemplateVersionModels As List(Of syncDocumentTemplateVersionModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If Not vrc.Success Then
            Return vrc.ToServerReplyContext()
        End If
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        ' Used only to learn whether a row with this key already exists; the selected value itself
        ' is ignored.
        Dim SelectCmd As New SqliteCommand("Select [DocumentTemplateVersion] from " & Table & " where DocumentTemplateVersion = @DocumentTemplateVersion", LocalDatabase.LocalDatabaseConnection)
        SelectCmd.CommandType = CommandType.Text
        ' The update leaves RecordDeleted untouched, so a row previously flagged as deleted stays
        ' flagged after being updated.
        Dim UpdateCmd As New SqliteCommand("Update " & Table & " Set [DocumentTemplateVersion] = @DocumentTemplateVersion,[DocumentTemplate] = @DocumentTemplate,[DocumentTemplateVersionNo] = @DocumentTemplateVersionNo,[DocumentTemplateVersionDateModified] = @DocumentTemplateVersionDateModified,[DocumentTemplateImage] = @DocumentTemplateImage,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [DocumentTemplateVersion]= @DocumentTemplateVersion", LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0.
        Dim InsertCmd As New SqliteCommand("Insert into " & Table & "([DocumentTemplateVersion],[DocumentTemplate],[DocumentTemplateVersionNo],[DocumentTemplateVersionDateModified],[DocumentTemplateImage],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@DocumentTemplateVersion,@DocumentTemplate,@DocumentTemplateVersionNo,@DocumentTemplateVersionDateModified,@DocumentTemplateImage,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = CommandType.Text

        rc = New ServerReplyContext
        Try
            For Each d In syncDocumentTemplateVersionModels
                Dim RecordExists As Boolean = False
                ' On a database flagged as new the lookup is skipped and every model goes to the
                ' INSERT branch.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    SelectCmd.Parameters.Clear()
                    SelectCmd.Parameters.AddWithValue("@DocumentTemplateVersion", d.DocumentTemplateVersion.ToString)
                    Try


                        ' Any row returned means the key exists; at most one can come back because
                        ' the key is the primary key.
                        Using sdr = Await SelectCmd.ExecuteReaderAsync
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                        Return rc
                    End Try

                End If
                ' In the UPDATE and INSERT branches the key parameter gets the GUID text and the
                ' two date columns get minute-precision strings, so a time of 14:05:59 is stored
                ' as 14:05.
                If RecordExists Then
                    UpdateCmd.Parameters.Clear()
                    Try


                        UpdateCmd.Parameters.AddWithValue("@DocumentTemplateVersion", d.DocumentTemplateVersion.ToString)
                        UpdateCmd.Parameters.AddWithValue("@DocumentTemplate", d.DocumentTemplate.ToString)
                        UpdateCmd.Parameters.AddWithValue("@DocumentTemplateVersionNo", d.DocumentTemplateVersionNo)
                        UpdateCmd.Parameters.AddWithValue("@DocumentTemplateVersionDateModified", String.Format("{0:yyyy-MM-dd HH:mm}", d.DocumentTemplateVersionDateModified))
                        UpdateCmd.Parameters.AddWithValue("@DocumentTemplateImage", d.DocumentTemplateImage)
                        ' RecordInSync True stores a null ModifiedDateTime and stamps
                        ' LastSyncDateTime with the local time now. False stamps ModifiedDateTime
                        ' with now and keeps the model's own LastSyncDateTime.
                        If RecordInSync Then
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", d.LastSyncDateTime))
                        End If
                        ' A failure in this update returns at once; the Finally block below still
                        ' disposes all three commands.
                        Await UpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        Return rc
                    End Try
                Else
                    '  Insert
                    Try

                        InsertCmd.Parameters.Clear()
                        InsertCmd.Parameters.AddWithValue("@DocumentTemplateVersion", d.DocumentTemplateVersion.ToString)
                        InsertCmd.Parameters.AddWithValue("@DocumentTemplate", d.DocumentTemplate.ToString)
                        InsertCmd.Parameters.AddWithValue("@DocumentTemplateVersionNo", d.DocumentTemplateVersionNo)
                        InsertCmd.Parameters.AddWithValue("@DocumentTemplateVersionDateModified", String.Format("{0:yyyy-MM-dd HH:mm}", d.DocumentTemplateVersionDateModified))
                        InsertCmd.Parameters.AddWithValue("@DocumentTemplateImage", d.DocumentTemplateImage)

                        ' Same timestamp rules as the UPDATE branch, so a row looks the same
                        ' whether it was inserted or updated.
                        If RecordInSync Then
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", d.LastSyncDateTime))
                        End If
                        Await InsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                        ' Unlike the SELECT and UPDATE failures this leaves the loop instead of
                        ' returning, then falls through to the Finally block and the final Return
                        ' with the same error reply.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rc.Success = False
            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop.
            SelectCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' Deletes one local row by key. RecordInSync True removes the row, while False only sets
    ''' RecordDeleted to 1 so the lookups hide it. A key that matches no row is not an error.
    ''' </summary>
    Public Async Function DeleteDocumentTemplateVersionToSyncAsync(RecordInSync As Boolean, DocumentTemplateVersion As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext

        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If Not vrc.Success Then
            Return vrc.ToServerReplyContext()
        End If
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If

        rc = New ServerReplyContext
        ' Both branches bind the key as GUID text, matching how it is stored.
        If RecordInSync Then
            Using DeleteCmd As New SqliteCommand("Delete from " & Table & " where [DocumentTemplateVersion] = @DocumentTemplateVersion", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    DeleteCmd.Parameters.AddWithValue("@DocumentTemplateVersion", DocumentTemplateVersion.ToString)
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        Else
            ' Soft delete: the row stays in the table with RecordDeleted set to 1, and every
            ' lookup filters on RecordDeleted = 0.
            Using DeleteCmd As New SqliteCommand("Update " & Table & " Set RecordDeleted = 1 where [DocumentTemplateVersion] = @DocumentTemplateVersion", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    DeleteCmd.Parameters.AddWithValue("@DocumentTemplateVersion", DocumentTemplateVersion.ToString)
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        End If

        Return rc
    End Function

    ''' <summary>
    ''' List form of the delete. The keys go into an IN list rather than parameters, and the same
    ''' RecordInSync rule chooses between removing the rows and flagging them.
    ''' </summary>
    Public Async Function DeleteDocumentTemplateVersionListToSyncAsync(RecordInSync As Boolean, syncDocumentTemplateVersionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext

        Dim vrc = ValidateLocalTable(UseMasterDatabase)
        If Not vrc.Success Then
            Return vrc.ToServerReplyContext()
        End If
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If

        ' Builds a comma-separated list of quoted GUID strings; two keys give "'a','b'" in their
        ' hyphenated forms. An empty input list leaves GuidList empty, so the IN list is empty.
        Dim GuidList = ""
        For Each g In syncDocumentTemplateVersionGuids
            If GuidList <> "" Then
                GuidList += ","
            End If
            GuidList += "'" & g.ToString & "'"
        Next
        rc = New ServerReplyContext
        ' The Finally blocks in both branches dispose the command whether the statement ran or
        ' failed.
        If RecordInSync Then
            Dim DeleteCmd As New SqliteCommand("Delete from " & Table & " where [DocumentTemplateVersion] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCmd.CommandType = CommandType.Text
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try
        Else
            Dim DeleteCmd As New SqliteCommand("Update " & Table & " Set RecordDeleted = 1 where [DocumentTemplateVersion] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCmd.CommandType = CommandType.Text
                Await DeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
            Finally
                DeleteCmd.Dispose()
            End Try
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by a caller-supplied SQL predicate, in the
    ''' configured lookup order. Rows are read with ReadLookup into ModelList.
    ''' </summary>
    Public Async Function DocumentTemplateVersionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDocumentTemplateVersionModel))

        Dim m As New ServerLKModelListReplyContext(Of LKDocumentTemplateVersionModel)
        Dim rc = ValidateLocalTable(UseMasterDatabase)
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        If rc.Success Then

            Dim wClause As String = ""
            ' The inherited sort order is used when set; an empty value falls back to ordering by
            ' the parent template column.
            Dim orderbyClause As String = GetLookupListSortOrder()
            If orderbyClause = "" Then
                orderbyClause = "order by " & Table & ".DocumentTemplate"
            End If
            wClause = LookupSQL(UseMasterDatabase)
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted filter; "A or B" becomes "where (A or B) and ...RecordDeleted = 0".
            If Predicate = "" Then
                wClause += " where " & Table & ".RecordDeleted = 0 " & orderbyClause
            Else
                wClause += " where (" & Predicate & ") and " & Table & ".RecordDeleted = 0 " & orderbyClause
            End If

            Using cmd As SqliteCommand = New SqliteCommand(wClause, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Any exception while executing or reading is caught below and returned with
                    ' the failing SQL text attached.
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rc.ErrorContext
            Return m
        End If
    End Function

    ''' <summary>
    ''' Reads one non-deleted row by key. If no row matches, Model is not assigned and Success is
    ''' left as it was.
    ''' </summary>
    Public Async Function DocumentTemplateVersionLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDocumentTemplateVersionModel))

        Dim rc = ValidateLocalTable(UseMasterDatabase)
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        If rc.Success Then
            Dim m As New ServerLKModelReplyContext(Of LKDocumentTemplateVersionModel)
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where DocumentTemplateVersion = '{0}' and " & Table & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' The key is the primary key, so the loop runs at most once; with several
                        ' rows the last one would win.
                        While sdr.Read
                            m.Model = ReadLookup(sdr)
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return m
                End Try
            End Using
        Else
            Return New ServerLKModelReplyContext(Of LKDocumentTemplateVersionModel) With {.Success = False, .ErrorContext = rc.ErrorContext}
        End If

    End Function

    ''' <summary>
    ''' Returns all non-deleted versions of one template, in the configured lookup order or by
    ''' DocumentTemplate when none is set.
    ''' </summary>
    Public Async Function DocumentTemplateVersionLookupByDocumentTemplateAsync(DocumentTemplate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDocumentTemplateVersionModel))

        Dim m As New ServerModelListReplyContext(Of LKDocumentTemplateVersionModel)
        Dim rc = ValidateLocalTable(UseMasterDatabase)
        Dim Table = "tblDocumentTemplateVersion"
        If UseMasterDatabase Then
            Table += "Master"
        End If
        If rc.Success Then

            Dim wClause As String = ""
            Dim orderbyClause As String = GetLookupListSortOrder()
            If orderbyClause = "" Then
                orderbyClause = "order by DocumentTemplate"
            End If
            wClause = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format on the next line with the template
            ' GUID in its default hyphenated form, matching the stored text.
            wClause += " where DocumentTemplate = '{0}' and " & Table & ".RecordDeleted=0 " & orderbyClause

            Using cmd As SqliteCommand = New SqliteCommand(String.Format(wClause, DocumentTemplate), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rc.ErrorContext
        End If
        ' Reached on success, on a read failure and on a failed table check; Success and
        ' ErrorContext tell these cases apart.
        Return m
    End Function

End Class
