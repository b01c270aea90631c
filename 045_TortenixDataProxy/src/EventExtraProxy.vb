' Wraps the remote service calls for event extra records and keeps a local SQLite copy of them in
' tblEventExtra, or in tblEventExtraMaster when the master flag is set. Every local method first
' calls ValidateLocalTable. That call builds or rebuilds the table at schema version 3, records
' the version in tblSyncTables, and caches the table name in LocalDatabase.ValidatedObjectList so
' later calls skip the database checks. Records arriving for sync are upserted one at a time and
' stamped with sync or modification times. Deletes either remove rows or flag RecordDeleted, and
' lookups hide flagged rows and map each remaining row through ReadLookup into LKEventExtraModel.
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports System.Data.SqlTypes
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Public Class EventExtraProxy
    Inherits TortenixBaseProxy

    Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property after the base constructor has run.
    ''' </summary>
    Sub New(APIKey As String)
        MyBase.New
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists at version 3. Returns True when it was already there
    ''' at that version and False when it was just created. Success is False when the version
    ''' lookup, the existence check, the drop or a create statement fails.
    ''' </summary>
    Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rv As ServerObjectReplyContext(Of Boolean)

        rv = New ServerObjectReplyContext(Of Boolean)
        ' Starts as True, meaning the table was already in place; it is set to False only after a
        ' rebuild succeeds.
        rv.ReplyObject = True
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        ' The master variant is a separate table with its own tblSyncTables row and its own cache
        ' entry, so each name is validated and versioned on its own.
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        'check if this table is already validated
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = True Then
            ' Once a name is cached, this returns True without running any SQL, even if the table
            ' was changed since.
            Return rv
        End If

        'Let's set this object to 3
        Dim ObjectVersionNo As Integer = 3
        'Let's retrieve the server anyway as we may want to use it to upgrade the user later
        Dim esr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)

        If esr.Success = False Then
            ' Carries the lookup's failure and error details over into a Boolean reply whose value
            ' is False.
            Return esr.asServerObjectReplyContext(Of Boolean)(False)
        End If

        Dim tblSR As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
        If tblSR.Success = False Then
            Return tblSR
        End If

        ' Rebuilds when the stored version is not 3 or the table is missing. For example, stored 2
        ' with the table present leads to drop, create and an update of the row to 3; stored -1
        ' with no table leads to create and an insert of a new row.
        If esr.ReplyObject <> ObjectVersionNo OrElse tblSR.ReplyObject = False Then

            'Let's drop and recreate the table
            If tblSR.ReplyObject = True Then
                Dim SR As ServerReplyContext
                ' The drop discards every local row; nothing is copied into the recreated table.
                SR = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                If SR.Success = False Then
                    rv.Success = False
                    rv.ErrorContext = SR.ErrorContext
                    Return rv
                End If
            End If

            Dim sb As StringBuilder

            sb = New StringBuilder()
            ' GUID columns are text and are parsed back with Guid.Parse in ReadLookup.
            ' RecordDeleted marks soft deletes, and the two datetime columns are filled by the
            ' sync upsert.
            sb.AppendLine("CREATE TABLE " & LocalTableName & "(")
            sb.AppendLine("  [EventExtra] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [EventExtraDsc] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [EventExtraInfo] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [EventID] [text]  Not NULL, ")
            sb.AppendLine("  [EventExtraTags] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [EventExtraFee] [money]  Not NULL, ")
            sb.AppendLine("  [LedgerCode] [text]  Not NULL, ")
            sb.AppendLine("  [VATCode] [text]  NULL, ")
            sb.AppendLine("  [SelectionGroup] [int]  Not NULL, ")
            sb.AppendLine("  [Capacity] [int]  Not NULL, ")
            sb.AppendLine("  [Position] [int]  Not NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            Dim CR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If CR.Success = False Then
                rv.Success = False
                rv.ErrorContext = CR.ErrorContext
                Return rv
            End If

            ' The three indexes cover EventID, VATCode and LedgerCode, the columns filtered by the
            ' matching LookupBy methods below.
            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & LocalTableName & "_EventID On " & LocalTableName & " (EventID)")
            CR = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If CR.Success = False Then
                rv.Success = False
                rv.ErrorContext = CR.ErrorContext
                Return rv
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & LocalTableName & "_VATCode On " & LocalTableName & " (VATCode)")
            CR = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If CR.Success = False Then
                rv.Success = False
                rv.ErrorContext = CR.ErrorContext
                Return rv
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & LocalTableName & "_LedgerCode On " & LocalTableName & " (LedgerCode)")
            CR = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If CR.Success = False Then
                rv.Success = False
                rv.ErrorContext = CR.ErrorContext
                Return rv
            End If

            'If we don't have a no local table entry we need to insert it otherwise no need
            If esr.ReplyObject = -1 Then
                CR = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',3)")
                If CR.Success = False Then
                    rv.Success = False
                    rv.ErrorContext = CR.ErrorContext
                    Return rv
                End If
            Else
                CR = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & LocalTableName & "'")
                If CR.Success = False Then
                    rv.Success = False
                    rv.ErrorContext = CR.ErrorContext
                    Return rv
                End If
            End If

            ' False tells callers the table was just created and is empty; the sync fetch below
            ' receives this value.
            rv.ReplyObject = False
        End If

        ' Reached only when every step succeeded, because each failure returns earlier, so a
        ' failed validation is retried on the next call.
        LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        Return rv
    End Function

    ''' <summary>
    ''' Maps the current row of a reader that has already been advanced with Read. Guid.Parse throws
    ''' when a GUID column is not in a parsable form, and RecordDeleted and the two datetime columns
    ''' are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventExtraModel
        Dim rv As New LKEventExtraModel

        rv.EventExtra = Guid.Parse(sdr.Item("EventExtra"))
        rv.EventExtraDsc = sdr.Item("EventExtraDsc")
        rv.EventExtraInfo = sdr.Item("EventExtraInfo")
        rv.EventID = Guid.Parse(sdr.Item("EventID"))
        rv.EventExtraTags = sdr.Item("EventExtraTags")
        rv.EventExtraFee = sdr.Item("EventExtraFee")
        rv.LedgerCode = Guid.Parse(sdr.Item("LedgerCode"))
        ' VATCode is the one nullable column, so it goes through the helper instead of Guid.Parse.
        rv.VATCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("VATCode"), "Guid")
        rv.SelectionGroup = sdr.Item("SelectionGroup")
        rv.Capacity = sdr.Item("Capacity")
        rv.Position = sdr.Item("Position")

        Return rv
    End Function

    ''' <summary>
    ''' Returns the bare select that every lookup extends with its own where and order by. It
    ''' selects all columns so that ReadLookup can read them by name.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim rv As String = ""
        Dim LocalTableName As String = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        rv = "Select * from " & LocalTableName & ""

        Return rv
    End Function

#Region "RemoteGet"

    ''' <summary>
    ''' Each remote getter builds a query string from its arguments and passes it with a route to
    ''' the inherited helper. ConfigureAwait(False) lets the continuation run without the caller's
    ''' context.
    ''' </summary>
    Public Async Function SelectAvailabilityAsync(ByVal EventExtra As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventExtra_SelectAvailabilityModel))
        Dim uri As String
        uri = String.Format("EventExtra={0}", EventExtra)
        Return Await GetListAsync(Of EventExtra_SelectAvailabilityModel)("EventExtra/SelectAvailabilityAsync", uri, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventExtraListAsync(ByVal IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim uri As String
        ' Offset and Take page the server list. The Boolean is formatted as True or False.
        uri = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventExtraModel)("EventExtra/GetEventExtraListAsync", uri, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventExtraAsync(ByVal EventExtra As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventExtraModel))
        Dim uri As String
        uri = String.Format("EventExtra={0}", EventExtra)
        ' A single record uses the plain "EventExtra" route and GetAsync, whereas the list calls
        ' name a method in their route.
        Return Await GetAsync(Of EventExtraModel)("EventExtra", uri, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventExtraByEventIDAsync(EventID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim uri As String
        uri = String.Format("EventID={0}", EventID)
        Return Await GetListAsync(Of EventExtraModel)("EventExtra/GetEventExtraByEventIDAsync", uri, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventExtraByVATCodeAsync(VATCode As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim uri As String
        uri = String.Format("VATCode={0}", VATCode)
        Return Await GetListAsync(Of EventExtraModel)("EventExtra/GetEventExtraByVATCodeAsync", uri, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventExtraByLedgerCodeAsync(LedgerCode As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim uri As String
        uri = String.Format("LedgerCode={0}", LedgerCode)
        Return Await GetListAsync(Of EventExtraModel)("EventExtra/GetEventExtraByLedgerCodeAsync", uri, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "UpdateRemote"

    Public Async Function UpdateEventExtraAsync(ByVal EventExtraModel As EventExtraModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext
        SR = Await UpdateAsync(Of EventExtraModel)("EventExtra", EventExtraModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed save keeps the change
        ' tracking and a retry sends the record again.
        If SR.Success Then
            EventExtraModel.AcceptAllChanges()
        End If
        Return SR
    End Function

    'tblEventExtra
    Public Async Function UpdateEventExtraListAsync(ByVal EventExtraModels As List(Of EventExtraModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list makes no remote call and returns a new ServerReplyContext. A non-empty
        ' list is still sent even when the filter leaves no records.
        If EventExtraModels.Count > 0 Then
            Dim m1 As List(Of EventExtraModel)
            ' Only added, modified or deleted models are sent, and only those have their changes
            ' accepted afterwards.
            m1 = (From c In EventExtraModels Where c.IsAddedOrModified Or c.IsDeleted).ToList
            Dim r1 As ServerReplyContext = Await UpdateListAsync("EventExtra", m1, UseMaster).ConfigureAwait(False)
            If (r1.Success) Then
                For Each m In m1
                    m.AcceptAllChanges()
                Next
            End If
            Return r1
        End If
        Return New ServerReplyContext
    End Function

#End Region

#Region "SyncToServer"

    'Validated
    Public Async Function GetEventExtraToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncEventExtraModel))
        ' The table is validated first, and whether it already existed (SR.ReplyObject) is passed
        ' to the sync fetch along with the paging values.
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success Then
            Return Await GetToSyncAsync(Of syncEventExtraModel)("EventExtra", SR.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On a validation failure no fetch happens, and the validation error is copied into an
            ' empty list reply.
            Dim rv As New ServerLKModelListReplyContext(Of syncEventExtraModel)
            rv.SetError(SR.ErrorContext, "")
            Return rv
        End If
    End Function

    'Validated
    Public Async Function UpdateEventExtraToSyncAsync(ByVal RecordInSync As Boolean, syncEventExtraModel As syncEventExtraModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' The single-record form wraps the model in a one-item list so that both forms share the
        ' same upsert path.
        Return Await UpdateEventExtraListToSyncAsync(RecordInSync, New List(Of syncEventExtraModel) From {syncEventExtraModel}, UseMasterDatabase)
    End Function

    'Validated
    Public Async Function UpdateEventExtraListToSyncAsync(ByVal RecordInSync As Boolean, syncEventExtraModels As List(Of syncEventExtraModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success = False Then Return SR.ToServerReplyContext

        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        Dim cmd As SqliteCommand
        Dim ins As SqliteCommand
        Dim rv As ServerReplyContext

        ' The select, update and insert commands are built once and reused for each record, with
        ' their parameters cleared before each use.
        cmd = New SqliteCommand("Select [EventExtra] from " & LocalTableName & " where EventExtra = @EventExtra", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text

        Dim upd As SqliteCommand
        ' The update leaves RecordDeleted unchanged, so a row that was already flagged stays
        ' hidden from the lookups.
        upd = New SqliteCommand("Update " & LocalTableName & " Set [EventExtra] = @EventExtra,[EventExtraDsc] = @EventExtraDsc,[EventExtraInfo] = @EventExtraInfo,[EventID] = @EventID,[EventExtraTags] = @EventExtraTags,[EventExtraFee] = @EventExtraFee,[LedgerCode] = @LedgerCode,[VATCode] = @VATCode,[SelectionGroup] = @SelectionGroup,[Capacity] = @Capacity,[Position] = @Position,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventExtra]= @EventExtra", LocalDatabase.LocalDatabaseConnection)
        upd.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        ins = New SqliteCommand("Insert into " & LocalTableName & "([EventExtra],[EventExtraDsc],[EventExtraInfo],[EventID],[EventExtraTags],[EventExtraFee],[LedgerCode],[VATCode],[SelectionGroup],[Capacity],[Position],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventExtra,@EventExtraDsc,@EventExtraInfo,@EventID,@EventExtraTags,@EventExtraFee,@LedgerCode,@VATCode,@SelectionGroup,@Capacity,@Position,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        ins.CommandType = CommandType.Text

        rv = New ServerReplyContext
        Try

            For Each s In syncEventExtraModels
                ' inserted becomes True when a row with this key already exists, which sends the
                ' record down the update path.
                Dim inserted As Boolean = False
                'Let's check if it exists
                If LocalDatabase.IsNewDatabase = False Then
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@EventExtra", s.EventExtra.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                            While sdr.Read
                                inserted = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check returns at once. Records handled earlier in the
                        ' loop stay written, because no transaction wraps the loop.
                        rv.Success = False
                        rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return rv
                    End Try
                End If

                If inserted Then
                    upd.Parameters.Clear()
                    Try
                        upd.Parameters.AddWithValue("@EventExtra", s.EventExtra.ToString)
                        upd.Parameters.AddWithValue("@EventExtraDsc", s.EventExtraDsc)
                        upd.Parameters.AddWithValue("@EventExtraInfo", s.EventExtraInfo)
                        upd.Parameters.AddWithValue("@EventID", s.EventID.ToString)
                        upd.Parameters.AddWithValue("@EventExtraTags", s.EventExtraTags)
                        upd.Parameters.AddWithValue("@EventExtraFee", s.EventExtraFee)
                        upd.Parameters.AddWithValue("@LedgerCode", s.LedgerCode.ToString)
                        ' A missing VATCode is turned into a database null by the helper, matching
                        ' the one nullable GUID column.
                        upd.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(s.VATCode, "Guid"))
                        upd.Parameters.AddWithValue("@SelectionGroup", s.SelectionGroup)
                        upd.Parameters.AddWithValue("@Capacity", s.Capacity)
                        upd.Parameters.AddWithValue("@Position", s.Position)
                        ' With RecordInSync the row matches the server, so ModifiedDateTime is
                        ' cleared and LastSyncDateTime is set to now. Otherwise it counts as a
                        ' local edit: ModifiedDateTime is set to now and the model's own
                        ' LastSyncDateTime is kept. Both are stored as "yyyy-MM-dd HH:mm" text, so
                        ' seconds are dropped and two writes in the same minute get equal stamps.
                        If RecordInSync = True Then
                            upd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            upd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            upd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            upd.Parameters.AddWithValue("@LastSyncDateTime", $"{s.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await upd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An update failure returns at once with the command's text and parameters
                        ' in AdditionalInformation.
                        rv.Success = False
                        rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(upd)
                        Return rv
                    End Try
                Else
                    Try
                        ins.Parameters.Clear()
                        ins.Parameters.AddWithValue("@EventExtra", s.EventExtra.ToString)
                        ins.Parameters.AddWithValue("@EventExtraDsc", s.EventExtraDsc)
                        ins.Parameters.AddWithValue("@EventExtraInfo", s.EventExtraInfo)
                        ins.Parameters.AddWithValue("@EventID", s.EventID.ToString)
                        ins.Parameters.AddWithValue("@EventExtraTags", s.EventExtraTags)
                        ins.Parameters.AddWithValue("@EventExtraFee", s.EventExtraFee)
                        ins.Parameters.AddWithValue("@LedgerCode", s.LedgerCode.ToString)
                        ins.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(s.VATCode, "Guid"))
                        ins.Parameters.AddWithValue("@SelectionGroup", s.SelectionGroup)
                        ins.Parameters.AddWithValue("@Capacity", s.Capacity)
                        ins.Parameters.AddWithValue("@Position", s.Position)
                        If RecordInSync = True Then
                            ins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ins.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        Else
                            ins.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            ins.Parameters.AddWithValue("@LastSyncDateTime", $"{s.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await ins.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For, so the records after it
                        ' are skipped and rv comes back with the error.
                        rv.Success = False
                        rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                        rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ins)
                        Exit For
                    End Try
                End If
            Next

        Catch ex As Exception
            ' Catches anything raised outside the inner handlers and records the connection string
            ' as the extra information.
            rv.Success = False
            rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
            rv.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' The Finally block disposes all three commands on every exit, including the Returns
            ' inside the loop.
            cmd.Dispose()
            ins.Dispose()
            upd.Dispose()
        End Try

        Return rv

    End Function

    Public Async Function DeleteEventExtraToSyncAsync(ByVal RecordInSync As Boolean, EventExtra As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success = False Then Return SR.ToServerReplyContext

        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        Dim rv As New ServerReplyContext

        ' With RecordInSync the row is removed outright. Otherwise only RecordDeleted is set,
        ' which hides the row from every lookup while it stays in the table.
        If RecordInSync Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & LocalTableName & " where [EventExtra] = @EventExtra", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@EventExtra", EventExtra.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' A failure is recorded in rv instead of being thrown, and the same rv is
                    ' returned below.
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [EventExtra] = @EventExtra", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@EventExtra", EventExtra.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return rv
    End Function

    Public Async Function DeleteEventExtraListToSyncAsync(ByVal RecordInSync As Boolean, syncEventExtraGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If SR.Success = False Then Return SR.ToServerReplyContext

        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        Dim inString As String = ""
        ' Builds a quoted, comma-separated list for the In clause; for two GUIDs a and b the
        ' result is 'a','b'. Guid.ToString yields only hex digits and dashes, so no quoting inside
        ' a value is needed.
        For Each s In syncEventExtraGuids
            If inString <> "" Then inString = inString & ","
            inString = inString & "'" & s.ToString & "'"
        Next

        Dim rv As New ServerReplyContext

        ' Deletes or flags all listed keys in one statement, using the same choice between
        ' removing and flagging as the single-record delete.
        If RecordInSync Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & LocalTableName & " where [EventExtra] In (" & inString & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [EventExtra] In (" & inString & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If


        Return rv
    End Function

    Public Async Function EventExtraLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKEventExtraModel))
        Dim rv As New ServerLKModelListReplyContext(Of LKEventExtraModel)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        If SR.Success Then
            Dim pstrWHERE As String = ""
            ' A non-empty sort order from the base is appended as is, so it must be a complete
            ' order by clause; otherwise rows are sorted by description.
            Dim l1 As String = GetLookupListSortOrder()
            If l1 = "" Then l1 = "order by " & LocalTableName & ".EventExtraDsc"

            pstrWHERE = LookupSQL(UseMasterDatabase)

            ' Predicate is a raw SQL fragment, and the parentheses keep an OR inside it from
            ' escaping the RecordDeleted filter. With Predicate "Capacity > 0" and the default
            ' table, the query becomes "Select * from tblEventExtra where (Capacity > 0) and
            ' tblEventExtra.RecordDeleted = 0 order by tblEventExtra.EventExtraDsc".
            If Predicate = "" Then
                pstrWHERE = pstrWHERE & " where " & LocalTableName & ".RecordDeleted = 0 " & l1
            Else
                pstrWHERE = pstrWHERE & " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & l1
            End If

            Using cmd As SqliteCommand = New SqliteCommand(pstrWHERE, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' An error in ReadLookup, such as an unparsable GUID, lands in the
                            ' Catch below, so the whole call reports failure instead of returning
                            ' a partial list.
                            rv.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return rv
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rv
                End Try
            End Using
        Else
            rv.Success = False
            rv.ErrorContext = SR.ErrorContext
            Return rv
        End If
    End Function

    'validated
    Public Async Function EventExtraLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEventExtraModel))
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        If SR.Success Then
            Dim rv As New ServerLKModelReplyContext(Of LKEventExtraModel)

            ' EventExtra is the primary key, so at most one live row matches. When none does,
            ' Model is never assigned and callers must check it before use.
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where EventExtra = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            rv.Model = ReadLookup(sdr)
                        End While
                    End Using
                    Return rv
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rv
                End Try
            End Using
        Else
            ' A validation failure returns a new reply that carries the validation error.
            Return New ServerLKModelReplyContext(Of LKEventExtraModel) With {.Success = False, .ErrorContext = SR.ErrorContext}
        End If
    End Function


    'validated
    Public Async Function EventExtraLookupByEventIDAsync(ByVal EventID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventExtraModel))
        Dim rv As New ServerModelListReplyContext(Of LKEventExtraModel)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        If SR.Success Then
            Dim pstrWHERE As String = ""
            Dim l1 As String = GetLookupListSortOrder()
            ' Unlike the general lookup, the default sort here is not qualified with the table
            ' name.
            If l1 = "" Then l1 = "order by EventExtraDsc"
            pstrWHERE = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format with the GUID in its default dashed
            ' form, matching how the upsert stores EventID as text.
            pstrWHERE = pstrWHERE & " where EventID = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & l1
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(pstrWHERE, EventID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            rv.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return rv
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rv
                End Try
            End Using
        Else
            rv.Success = False
            rv.ErrorContext = SR.ErrorContext
            Return rv
        End If
    End Function


    'validated
    Public Async Function EventExtraLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventExtraModel))
        Dim rv As New ServerModelListReplyContext(Of LKEventExtraModel)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        If SR.Success Then
            Dim pstrWHERE As String = ""
            Dim l1 As String = GetLookupListSortOrder()
            If l1 = "" Then l1 = "order by EventExtraDsc"
            pstrWHERE = LookupSQL(UseMasterDatabase)
            ' Filters on VATCode, which is nullable; rows with no VATCode never match a GUID value
            ' here.
            pstrWHERE = pstrWHERE & " where VATCode = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & l1
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(pstrWHERE, VATCode), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            rv.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return rv
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rv
                End Try
            End Using
        Else
            rv.Success = False
            rv.ErrorContext = SR.ErrorContext
            Return rv
        End If
    End Function


    'validated
    Public Async Function EventExtraLookupByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventExtraModel))
        Dim rv As New ServerModelListReplyContext(Of LKEventExtraModel)
        Dim SR As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String
        LocalTableName = "tblEventExtra"
        If UseMasterDatabase Then
            LocalTableName = LocalTableName & "Master"
        End If

        If SR.Success Then
            Dim pstrWHERE As String = ""
            Dim l1 As String = GetLookupListSortOrder()
            If l1 = "" Then l1 = "order by EventExtraDsc"
            pstrWHERE = LookupSQL(UseMasterDatabase)
            ' Filters on LedgerCode with the same placeholder and RecordDeleted filtering as the
            ' EventID lookup, and this column is covered by its own index.
            pstrWHERE = pstrWHERE & " where LedgerCode = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & l1
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(pstrWHERE, LedgerCode), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            rv.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return rv
                Catch ex As Exception
                    rv.Success = False
                    rv.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    rv.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rv
                End Try
            End Using
        Else
            rv.Success = False
            rv.ErrorContext = SR.ErrorContext
            Return rv
        End If
    End Function

#End Region

End Class
