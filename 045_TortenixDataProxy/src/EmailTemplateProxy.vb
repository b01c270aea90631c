' Keeps a local SQLite copy of email templates in step with a server and reads it back for
' lookups. Server calls go through the inherited Get, Update and sync helpers with query strings
' built here, while local work goes through LocalDatabase. Each local method first calls
' ValidateLocalTable, which creates or rebuilds tblEmailTemplate (or tblEmailTemplateMaster when
' the master flag is set) and records its schema version in tblSyncTables before any row is
' touched. Sync methods then upsert or delete rows, stamping ModifiedDateTime and LastSyncDateTime
' according to RecordInSync, and the lookup methods read non-deleted rows through LookupSQL and
' ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data

''' <summary>
''' Derives from TortenixBaseProxy, which supplies LocalDatabase, APIKey, GetErrorContext,
''' DocumentSQLiteCommand and the generic server helpers that every method here calls.
''' </summary>
Public Class EmailTemplateProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets APIKey only after MyBase.New has run; otherwise it matches the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning the table was already current, and is set False only
        ' after a create or rebuild.
        Dim cmd = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        '****************************************
        Dim strLocalTable = "tblEmailTemplate"
        ' The master flag selects a separately named table, and every other method here derives
        ' the same name the same way, so these must stay in step.
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '****************************************
        Dim reslocal As ServerObjectReplyContext(Of Boolean)
        '****************************************
        '********************************************
        If LocalDatabase.ValidatedObjectList.Contains(strLocalTable) = False Then
            ' Raise this whenever the CREATE TABLE below changes; any stored version that differs
            ' causes a drop and rebuild, which discards the local rows.
            Dim intLocalTableVersionNumber = 2
            Dim resLocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(strLocalTable)
            If resLocalVersionNo.Success Then
                '****************************************
                reslocal = LocalDatabase.TableExists(strLocalTable)
                '****************************************
                If reslocal.Success Then
                Else
                    ' The existence check already returns a Boolean reply, so its failure is
                    ' handed back unchanged.
                    Return reslocal
                End If
                '****************************************
                If resLocalVersionNo.ReplyObject <> intLocalTableVersionNumber OrElse reslocal.ReplyObject = False Then
                    '*******************************************
                    If reslocal.ReplyObject Then
                        ' Dropping first is needed because CREATE TABLE fails when a table of that
                        ' name already exists.
                        Dim resLocalAction = LocalDatabase.ExecuteLocalSQL("Drop table " & strLocalTable & "")
                        If resLocalAction.Success Then
                        Else
                            cmd.Success = False
                            cmd.ErrorContext = resLocalAction.ErrorContext
                            Return cmd
                        End If
                    End If

                    '*************************************************
                    Dim sbsql = New System.Text.StringBuilder
                    ' The columns must match ReadLookup and the insert and update statements in
                    ' the sync methods; RecordDeleted is the soft-delete flag that the lookups
                    ' filter on.
                    sbsql.AppendLine("CREATE TABLE " & strLocalTable & "(")
                    sbsql.AppendLine("  [EmailTemplate] [text]  Not NULL Primary Key, ")
                    sbsql.AppendLine("  [EmailTemplateDsc] [nvarchar]  Not NULL, ")
                    sbsql.AppendLine("  [EmailTemplateHTML] [nvarchar]  Not NULL, ")
                    sbsql.AppendLine("  [EmailTemplatePlain] [nvarchar]  Not NULL, ")
                    sbsql.AppendLine("  [Archive] [bit]  Not NULL, ")
                    sbsql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    sbsql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    sbsql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim resLocalCreate = LocalDatabase.ExecuteLocalSQL(sbsql.ToString)
                    If resLocalCreate.Success Then
                    Else
                        cmd.Success = False
                        cmd.ErrorContext = resLocalCreate.ErrorContext
                        Return cmd
                    End If
                    ' A stored version of -1 is handled as having no tblSyncTables row for this
                    ' table yet, so one is inserted; any other value is overwritten with the new
                    ' version.
                    If resLocalVersionNo.ReplyObject = -1 Then
                        resLocalCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strLocalTable & "'," & intLocalTableVersionNumber & ")")
                        If resLocalCreate.Success Then
                        Else
                            cmd.Success = False
                            cmd.ErrorContext = resLocalCreate.ErrorContext
                            Return cmd
                        End If
                    Else
                        resLocalCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & intLocalTableVersionNumber & " where TableName = '" & strLocalTable & "'")
                        If resLocalCreate.Success Then
                        Else
                            cmd.Success = False
                            cmd.ErrorContext = resLocalCreate.ErrorContext
                            Return cmd
                        End If
                    End If
                    '*************************************************
                    'indicate that the database version is not current and has been updated
                    cmd.ReplyObject = False
                End If
                ' Reached both after a rebuild and when the table was already current, so the
                ' checks run at most once per name for as long as ValidatedObjectList keeps it.
                LocalDatabase.ValidatedObjectList.Add(strLocalTable)
            Else
                ' A failed version read becomes this method's reply, built with a False value, and
                ' the name is not cached, so the next call runs the checks again.
                cmd = resLocalVersionNo.asServerObjectReplyContext(False)
                Return cmd
            End If
        End If
        '********************************************
        '*************************************************
        Return cmd
    End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model. EmailTemplate is stored as text, so it is
    ''' parsed back to a Guid; text that is not a valid Guid throws, which the calling lookup
    ''' methods catch and report. The other columns are assigned straight from the reader through
    ''' implicit conversion, and ModifiedDateTime, LastSyncDateTime and RecordDeleted are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKEmailTemplateModel
        Dim cmd = New LKEmailTemplateModel With {
            .EmailTemplate = Guid.Parse(sdr.Item("EmailTemplate")),
            .EmailTemplateDsc = sdr.Item("EmailTemplateDsc"),
            .EmailTemplateHTML = sdr.Item("EmailTemplateHTML"),
            .EmailTemplatePlain = sdr.Item("EmailTemplatePlain"),
            .Archive = sdr.Item("Archive")
        }
        Return cmd
    End Function
    ''' <summary>
    ''' Returns the bare select that the lookup methods extend with a where clause, for example
    ''' Select * from tblEmailTemplateMaster when the master flag is set.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim strLocalTable = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        Return "Select * from " & strLocalTable & ""
    End Function
    Public Async Function GetEmailTemplateListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EmailTemplateModel))
        ' With IncludeArchive True, Offset 0 and Take 50, this gives
        ' IncludeArchive=True&Offset=0&Take=50, because String.Format writes Booleans as True or
        ' False.
        Dim StrParameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EmailTemplateModel)("EmailTemplate/GetEmailTemplateListAsync", StrParameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches one full template from the server by id, using the plain EmailTemplate route rather
    ''' than a named action.
    ''' </summary>
    Public Async Function GetEmailTemplateAsync(EmailTemplate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EmailTemplateModel))
        Dim StrParameters = String.Format("EmailTemplate={0}", EmailTemplate)
        Return Await GetAsync(Of EmailTemplateModel)("EmailTemplate", StrParameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetEmailTemplateEmailTemplateHTMLAsync(EmailTemplate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' The Guid is appended in its default hyphenated form, with no other parameters.
        Dim StrParameters = "EmailTemplate=" & EmailTemplate.ToString
        Return Await GetObjectAsync(Of String)("EmailTemplate/GetEmailTemplateEmailTemplateHTMLAsync", StrParameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same as the HTML call above, but returns the plain-text body.
    ''' </summary>
    Public Async Function GetEmailTemplateEmailTemplatePlainAsync(EmailTemplate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim StrParameters = "EmailTemplate=" & EmailTemplate.ToString
        Return Await GetObjectAsync(Of String)("EmailTemplate/GetEmailTemplateEmailTemplatePlainAsync", StrParameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Sends the model to the server and calls AcceptAllChanges on it only when the reply reports
    ''' success, so after a failed update this method leaves the model as it was.
    ''' </summary>
    Public Async Function UpdateEmailTemplateAsync(EmailTemplateModel As EmailTemplateModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmdresult = Await UpdateAsync("EmailTemplate", EmailTemplateModel, UseMaster).ConfigureAwait(False)
        If cmdresult.Success Then
            EmailTemplateModel.AcceptAllChanges()
        End If
        Return cmdresult
    End Function
    ''' <summary>
    ''' Validates the local table before asking the server for rows changed since LastSyncDateTime.
    ''' The validation's ReplyObject goes to GetToSyncAsync as its second argument, so the helper is
    ''' told whether the local table was just created or rebuilt. If validation fails, the server is
    ''' not called and a new list reply carries the validation error.
    ''' </summary>
    Public Async Function GetEmailTemplateToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncEmailTemplateModel))
        Dim cmdRet As ServerLKModelListReplyContext(Of syncEmailTemplateModel)
        '***************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        If reslocal.Success Then
            Return Await GetToSyncAsync(Of syncEmailTemplateModel)("EmailTemplate", reslocal.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            cmdRet = New ServerLKModelListReplyContext(Of syncEmailTemplateModel)
            cmdRet.SetError(reslocal.ErrorContext, "")
        End If
        Return cmdRet
    End Function
    Public Async Function UpdateEmailTemplateToSyncAsync(RecordInSync As Boolean, syncEmailTemplateModel As syncEmailTemplateModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so both entry points share the same upsert
        ' code.
        Return Await UpdateEmailTemplateListToSyncAsync(RecordInSync, New List(Of syncEmailTemplateModel) From {syncEmailTemplateModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table in list order. The three commands are built once and
    ''' reused, with their parameters cleared for each item. RecordInSync True marks a row as
    ''' matching the server, with ModifiedDateTime null and LastSyncDateTime now; False marks a
    ''' local change, with ModifiedDateTime now and LastSyncDateTime taken from the model.
    ''' </summary>
    Public Async Function UpdateEmailTemplateListToSyncAsync(RecordInSync As Boolean, syncEmailTemplateModels As List(Of syncEmailTemplateModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext
        '********************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        If reslocal.Success Then
        Else
            Return reslocal.ToServerReplyContext
        End If
        '********************************************
        Dim strLocalTable As String = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '************************************************
        Dim sqlSelect As SQLite.SqliteCommand
        Dim sqlUpdate As SQLite.SqliteCommand
        Dim sqlInsert As SQLite.SqliteCommand
        Dim sdr As Microsoft.Data.Sqlite.SqliteDataReader
        Dim HasRows As Boolean
        '************************************************
        sqlSelect = New SQLite.SqliteCommand("Select [EmailTemplate] from " & strLocalTable & " where EmailTemplate = @EmailTemplate", LocalDatabase.LocalDatabaseConnection)
        sqlSelect.CommandType = CommandType.Text
        '*******************************************
        sqlUpdate = New SQLite.SqliteCommand("Update " & strLocalTable & " Set [EmailTemplate] = @EmailTemplate," _
        & "[EmailTemplateDsc] = @EmailTemplateDsc," _
        & "[EmailTemplateHTML] = @EmailTemplateHTML," _
        & "[EmailTemplatePlain] = @EmailTemplatePlain," _
        & "[Archive] = @Archive," _
        & "[ModifiedDateTime] = @ModifiedDateTime, " _
        & "[LastSyncDateTime] = @LastSyncDateTime " _
        & "Where  [EmailTemplate]= @EmailTemplate", LocalDatabase.LocalDatabaseConnection)
        sqlUpdate.CommandType = CommandType.Text
        '*******************************************
        sqlInsert = New SQLite.SqliteCommand("Insert into " & strLocalTable & "([EmailTemplate],[EmailTemplateDsc],[EmailTemplateHTML],[EmailTemplatePlain],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (" _
        & "@EmailTemplate," _
        & "@EmailTemplateDsc," _
        & "@EmailTemplateHTML," _
        & "@EmailTemplatePlain," _
        & "@Archive," _
        & "@ModifiedDateTime," _
        & "@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlInsert.CommandType = CommandType.Text
        '********************************************
        cmd = New ServerReplyContext
        '********************************************
        Try
            For Each syncEmailTemplateModel In syncEmailTemplateModels
                HasRows = False
                '*************************
                '************************
                If LocalDatabase.IsNewDatabase = True Then
                    HasRows = False
                Else
                    '****************************
                    sqlSelect.Parameters.Clear()
                    sqlSelect.Parameters.AddWithValue("@EmailTemplate", syncEmailTemplateModel.EmailTemplate.ToString)
                    Try
                        sdr = Await sqlSelect.ExecuteReaderAsync
                        Using sdr
                            ' Any returned row sets HasRows; the Using block closes the reader
                            ' before the update or insert runs on the same connection.
                            While sdr.Read
                                HasRows = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check stops the whole list at once; the Finally below
                        ' still disposes all three commands.
                        cmd.Success = False
                        cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlSelect)
                        Return cmd
                    End Try
                End If
                '****************************
                If HasRows Then
                    sqlUpdate.Parameters.Clear()
                    Try
                        sqlUpdate.Parameters.AddWithValue("@EmailTemplate", syncEmailTemplateModel.EmailTemplate.ToString)
                        sqlUpdate.Parameters.AddWithValue("@EmailTemplateDsc", syncEmailTemplateModel.EmailTemplateDsc)
                        sqlUpdate.Parameters.AddWithValue("@EmailTemplateHTML", syncEmailTemplateModel.EmailTemplateHTML)
                        sqlUpdate.Parameters.AddWithValue("@EmailTemplatePlain", syncEmailTemplateModel.EmailTemplatePlain)
                        sqlUpdate.Parameters.AddWithValue("@Archive", syncEmailTemplateModel.Archive)
                        If RecordInSync Then
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are written as local-time text in the form yyyy-MM-dd HH:mm,
                            ' so seconds are dropped and rows written within the same minute get
                            ' the same stamp.
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))

                            ' Keeping the model's own LastSyncDateTime preserves when the row last
                            ' matched the server, while ModifiedDateTime records the local edit.
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncEmailTemplateModel.LastSyncDateTime))
                        End If
                        Await sqlUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate)
                        ' Returning here ends the loop; nothing in this method wraps the loop in a
                        ' transaction, so items written before the failure stay in the table.
                        Return cmd
                    End Try
                Else
                    Try
                        sqlInsert.Parameters.Clear()
                        sqlInsert.Parameters.AddWithValue("@EmailTemplate", syncEmailTemplateModel.EmailTemplate.ToString)
                        sqlInsert.Parameters.AddWithValue("@EmailTemplateDsc", syncEmailTemplateModel.EmailTemplateDsc)
                        sqlInsert.Parameters.AddWithValue("@EmailTemplateHTML", syncEmailTemplateModel.EmailTemplateHTML)
                        sqlInsert.Parameters.AddWithValue("@EmailTemplatePlain", syncEmailTemplateModel.EmailTemplatePlain)
                        sqlInsert.Parameters.AddWithValue("@Archive", syncEmailTemplateModel.Archive)
                        If RecordInSync Then
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncEmailTemplateModel.LastSyncDateTime))
                        End If
                        Await sqlInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmd.Success = False
                        cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsert)
                        ' An insert failure leaves the loop with Exit For instead of returning,
                        ' with the same effect: the remaining items are skipped and cmd is
                        ' returned after the commands are disposed.
                        Exit For
                    End Try
                    '********************************
                End If
            Next
            '********************************************
        Catch ex As Exception
            ' Catches anything thrown outside the per-step handlers and records the connection
            ' string as the extra detail, because there is no single failing command to describe.
            cmd.Success = False
            cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            cmd.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Return statements inside the loop.
            sqlSelect.Dispose()
            sqlUpdate.Dispose()
            sqlInsert.Dispose()
        End Try
        Return cmd
    End Function
    ''' <summary>
    ''' Removes one template locally in one of two ways. With RecordInSync True the row is deleted
    ''' outright; otherwise RecordDeleted is set to 1, so the row drops out of lookups but stays in
    ''' the table. A key with no matching row changes nothing, and a command failure is reported in
    ''' the reply rather than thrown.
    ''' </summary>
    Public Async Function DeleteEmailTemplateToSyncAsync(RecordInSync As Boolean, EmailTemplate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext
        '********************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        If reslocal.Success Then
        Else
            Return reslocal.ToServerReplyContext
        End If
        '********************************************
        '********************************************
        Dim strLocalTable As String = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '************************************************
        cmd = New ServerReplyContext
        '********************************************
        If RecordInSync Then
            Using sqlDelete As New SQLite.SqliteCommand("Delete from " & strLocalTable & " where [EmailTemplate] = @EmailTemplate", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                '****************************
                Try
                    sqlDelete.Parameters.AddWithValue("@EmailTemplate", EmailTemplate.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            Using sqlDelete As New SQLite.SqliteCommand("Update " & strLocalTable & " Set RecordDeleted = 1" _
            & " where [EmailTemplate] = @EmailTemplate", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                '****************************
                Try
                    sqlDelete.Parameters.AddWithValue("@EmailTemplate", EmailTemplate.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        End If
        '********************************
        Return cmd
    End Function
    ''' <summary>
    ''' Does the same as the single delete, but for many keys in one statement. The keys are placed
    ''' into the SQL text as quoted strings rather than bound as parameters, so two Guids become
    ''' 'g1','g2' inside the IN clause.
    ''' </summary>
    Public Async Function DeleteEmailTemplateListToSyncAsync(RecordInSync As Boolean, syncEmailTemplateGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext
        '********************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        If reslocal.Success Then
        Else
            Return reslocal.ToServerReplyContext
        End If
        '********************************************
        '********************************************
        Dim strLocalTable As String = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '********************************************
        Dim strguids As String = ""
        For Each syncEmailTemplateGuid In syncEmailTemplateGuids
            ' Adds a comma before every key except the first.
            If strguids = "" Then
            Else
                strguids += ","
            End If
            strguids += "'" & syncEmailTemplateGuid.ToString & "'"
        Next
        '************************************************
        cmd = New ServerReplyContext
        '********************************************
        If RecordInSync Then
            Using sqlDelete As New SQLite.SqliteCommand("Delete from " & strLocalTable & " where [EmailTemplate] In (" & strguids & ")", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                '****************************
                Try
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            Using sqlDelete As New SQLite.SqliteCommand("Update " & strLocalTable & " Set RecordDeleted = 1" _
            & " where [EmailTemplate] In (" & strguids & ")", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                '****************************
                Try
                    Await sqlDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        End If
        '********************************
        Return cmd
    End Function
    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by a raw SQL predicate. The predicate is
    ''' wrapped in parentheses so that an OR inside it cannot escape the RecordDeleted filter. For
    ''' example, Predicate Archive = 0 gives Select * from tblEmailTemplate where (Archive = 0) and
    ''' tblEmailTemplate.RecordDeleted = 0 order by tblEmailTemplate.EmailTemplateDsc.
    ''' </summary>
    Public Async Function EmailTemplateLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKEmailTemplateModel))
        Dim cmd As ServerLKModelListReplyContext(Of LKEmailTemplateModel)
        '*****************************
        cmd = New ServerLKModelListReplyContext(Of LKEmailTemplateModel)
        '********************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        '********************************************
        Dim strLocalTable As String = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '********************************************
        If reslocal.Success Then
            Dim strsql As String = ""
            Dim strOrderBy As String
            ' A non-empty value from GetLookupListSortOrder is appended as is after the filter, so
            ' it has to carry its own order by keyword.
            strOrderBy = GetLookupListSortOrder()
            If strOrderBy = "" Then
                ' The default sorts by description, qualified with the table name so it works for
                ' either table.
                strOrderBy = "order by " & strLocalTable & ".EmailTemplateDsc"
            End If
            strsql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strsql += " where " & strLocalTable & ".RecordDeleted = 0 " & strOrderBy
            Else
                strsql += " where (" & Predicate & ") and " & strLocalTable & ".RecordDeleted = 0 " & strOrderBy
            End If
            '********************************************
            Dim sqlSelect = New SQLite.SqliteCommand(strsql, LocalDatabase.LocalDatabaseConnection)
            '********************************************
            Using sqlSelect
                '********************************************
                '********************************************
                Try
                    sqlSelect.CommandType = CommandType.Text
                    Dim sdr = Await sqlSelect.ExecuteReaderAsync
                    Using sdr
                        While sdr.Read
                            ' A row that fails ReadLookup, such as a key that is not a Guid, stops
                            ' the read; rows already added stay in ModelList while Success is set
                            ' False.
                            cmd.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    cmd.Success = False
                    cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlSelect)
                End Try
                '********************************************
            End Using
            '********************************************
            '********************************************
        Else
            ' A validation failure leaves ModelList as it was created and copies the validation
            ' error into the list reply.
            cmd.Success = False
            cmd.ErrorContext = reslocal.ErrorContext
        End If
        '********************************************
        Return cmd
    End Function
    ''' <summary>
    ''' Reads one non-deleted row by id, with the id placed into the SQL text as a quoted Guid
    ''' string. The While loop keeps the last row read, and since EmailTemplate is the primary key
    ''' there is at most one. When no row matches, Model is never assigned and Success is not
    ''' changed here, so callers must check Model to detect a missing or deleted template.
    ''' </summary>
    Public Async Function EmailTemplateLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEmailTemplateModel))
        Dim cmd As ServerLKModelReplyContext(Of LKEmailTemplateModel)
        '********************************************
        Dim reslocal = ValidateLocalTable(UseMasterDatabase)
        If reslocal.Success Then
        Else
            ' Built directly because the validation reply is a Boolean reply and cannot be
            ' returned as a model reply.
            Return New ServerLKModelReplyContext(Of LKEmailTemplateModel) With {.Success = False, .ErrorContext = reslocal.ErrorContext}
        End If
        '********************************************
        Dim strLocalTable As String = "tblEmailTemplate"
        If UseMasterDatabase = True Then
            strLocalTable = strLocalTable & "Master"
        End If
        '********************************************
        cmd = New ServerLKModelReplyContext(Of LKEmailTemplateModel)
        '********************************************
        Dim sqlSelect = New SQLite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where EmailTemplate = '{0}' and " & strLocalTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        '********************************************
        Using sqlSelect
            '********************************************
            Try
                sqlSelect.CommandType = CommandType.Text
                Dim sdr = Await sqlSelect.ExecuteReaderAsync
                Using sdr
                    While sdr.Read
                        cmd.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                cmd.Success = False
                cmd.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                cmd.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlSelect)
            End Try
            '********************************************
            '********************************************
        End Using
        '********************************************
        Return cmd
    End Function
    Public Async Function GetResolvedEmailTemplateAsync(EmailTemplateType As EmailTemplateModel.EmailTemplateTypeEnum, EmailTemplateFormat As EmailTemplateModel.EmailTemplateFormatEnum, EmailTemplateID As Guid?, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Unlike the other calls, this parameter string starts with an ampersand. Enum values are
        ' written by name, and an EmailTemplateID of Nothing formats as an empty string, giving
        ' EmailTemplateID= with no value.
        Dim StrParameters = String.Format("&EmailTemplateType={0}&EmailTemplateFormat={1}&EmailTemplateID={2}", EmailTemplateType, EmailTemplateFormat, EmailTemplateID.ToString)
        Return Await GetObjectAsync(Of String)("EmailTemplate/GetResolvedEmailTemplateAsync", StrParameters, UseMaster)
    End Function
    ''' <summary>
    ''' Resolves both formats for a type in one call and returns them as an EmailTemplatePair; the
    ''' parameters are built the same way as in the single-format call, without the format value.
    ''' </summary>
    Public Async Function GetResolvedEmailTemplatesAsync(EmailTemplateType As EmailTemplateModel.EmailTemplateTypeEnum, EmailTemplateID As Guid?, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of EmailTemplatePair))
        Dim StrParameters = String.Format("&EmailTemplateType={0}&EmailTemplateID={1}", EmailTemplateType, EmailTemplateID.ToString)
        Return Await GetObjectAsync(Of EmailTemplatePair)("EmailTemplate/GetResolvedEmailTemplatesAsync", StrParameters, UseMaster)
    End Function
End Class
