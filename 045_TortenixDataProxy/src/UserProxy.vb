' Keeps a local SQLite copy of user records in step with a remote service, and answers user
' queries from either side. ValidateLocalTable must run first for a given table name. It rebuilds
' tblUser or tblUserMaster when the version stored in tblSyncTables differs from the schema level
' in code, then records the name in LocalDatabase.ValidatedObjectList so later calls skip the
' check. The sync methods write, flag or delete rows keyed by the user's Guid text. The lookup
' methods append filters to LookupSQL's join of tblUser and tblContact and map each row with
' ReadLookup. The server-facing methods only build query strings for the inherited GetAsync,
' GetListAsync, GetObjectAsync and UpdateAsync calls.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Each method that touches the local database takes a master flag. For local work the flag
''' switches the table name from tblUser to tblUserMaster; for server calls it is passed through
''' unchanged.
''' </summary>
Public Class UserProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Creates a proxy without setting APIKey.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property, ready for every server call made through
    ''' this instance.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region " Local Database "
    ''' <summary>
    ''' Makes sure the local user table exists at the current schema level. The reply is True when
    ''' the table was already in ValidatedObjectList or already matched the version, and False when
    ''' it was dropped and rebuilt in this call, so it is now empty. Any failing step returns early
    ''' with that step's error.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The master and normal tables are tracked separately, so tblUser and tblUserMaster each
        ' get their own tblSyncTables row and their own ValidatedObjectList entry.
        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName = DataObjectName & "Master"
        End If

        If Not LocalDatabase.ValidatedObjectList.Contains(DataObjectName) Then

            ' This schema level is compared with the version stored for the table. Raising it
            ' makes every local copy drop and rebuild on its next validation, which discards its
            ' local rows.
            Dim iSchemaLevel = 9
            ' The code below treats -1 as meaning tblSyncTables has no row for this table yet, and
            ' so chooses an insert over an update.
            Dim VersionResponse = LocalDatabase.GetLocalObjectVersionNo(DataObjectName)
            If Not VersionResponse.Success Then
                ReplyContext = VersionResponse.asServerObjectReplyContext(False)
                Return ReplyContext
            End If

            Dim TableResponse = LocalDatabase.TableExists(DataObjectName)
            If Not TableResponse.Success Then
                Return TableResponse
            End If

            ' A rebuild happens when either the stored version differs or the table is missing.
            ' For example, stored 8 with the table present drops and recreates it, while stored 9
            ' with the table missing only creates it.
            If VersionResponse.ReplyObject <> iSchemaLevel OrElse Not TableResponse.ReplyObject Then
                If TableResponse.ReplyObject Then
                    ' Dropping removes every row held locally for this table, whether or not it
                    ' had been synced.
                    Dim sResponse = LocalDatabase.ExecuteLocalSQL($"Drop table {DataObjectName}")
                    If Not sResponse.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = sResponse.ErrorContext
                        Return ReplyContext
                    End If
                End If

                Dim s As New Text.StringBuilder
                ' These column names must match the ones bound by the insert and update in
                ' UpdateUserListToSyncAsync. The lookups also read Email, Title, FirstName and the
                ' other contact columns, which come from tblContact through the join and are not
                ' defined here.
                s.AppendLine($"CREATE TABLE {DataObjectName}(")
                s.AppendLine("  [UserID] [text]  Not NULL Primary Key, ")
                s.AppendLine("  [Theme] [nvarchar]  Not NULL, ")
                s.AppendLine("  [EmailSignature] [nvarchar]  Not NULL, ")
                s.AppendLine("  [LicenceAllocated] [bit]  Not NULL, ")
                s.AppendLine("  [Archive] [bit]  Not NULL, ")
                s.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                s.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                s.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                s.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim sCreateResponse = LocalDatabase.ExecuteLocalSQL(s.ToString)
                If Not sCreateResponse.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = sCreateResponse.ErrorContext
                    Return ReplyContext
                End If

                s = New Text.StringBuilder
                ' The index is on UserID, the column that every local select, update and delete
                ' below filters on.
                s.AppendLine($"CREATE INDEX {DataObjectName}_UserID On {DataObjectName} (UserID)")
                sCreateResponse = LocalDatabase.ExecuteLocalSQL(s.ToString)
                If Not sCreateResponse.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = sCreateResponse.ErrorContext
                    Return ReplyContext
                End If

                ' Writing the current level back means the next validation finds a matching
                ' version and skips the rebuild.
                If VersionResponse.ReplyObject = -1 Then
                    sCreateResponse = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{DataObjectName}',{iSchemaLevel})")
                    If Not sCreateResponse.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = sCreateResponse.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    sCreateResponse = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={iSchemaLevel} where TableName = '{DataObjectName}'")
                    If Not sCreateResponse.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = sCreateResponse.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' False tells callers such as GetUserToSyncAsync that the table was created empty
                ' in this call.
                ReplyContext.ReplyObject = False
            End If

            ' Reached only when every step above finished without an early return, so a failed
            ' version check, existence check, drop or create is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(DataObjectName)
        End If

        ' True here means the table was valid on entry or validated earlier; False means it was
        ' just rebuilt.
        Return ReplyContext

    End Function

#End Region

#Region " Read "

    ''' <summary>
    ''' Maps the current reader row to an LKUserModel. The reader must come from SQL built on
    ''' LookupSQL, because it reads columns from both tblUser and tblContact by name. UserID is
    ''' stored as text, so it is parsed back with Guid.Parse. The other columns rely on Visual
    ''' Basic's implicit conversion of the returned object.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKUserModel
        Dim lk As New LKUserModel
        lk.UserID = Guid.Parse(sdr.Item("UserID"))
        lk.EmailSignature = sdr.Item("EmailSignature")
        lk.LicenceAllocated = sdr.Item("LicenceAllocated")
        lk.Theme = sdr.Item("Theme")
        lk.WorkEmail = sdr.Item("WorkEmail")
        lk.Email = sdr.Item("Email")

        lk.Title = sdr.Item("Title")
        lk.FirstName = sdr.Item("FirstName")
        lk.LastName = sdr.Item("LastName")
        lk.Mobile1 = sdr.Item("Mobile1")
        ' ZendevioContactID is read through ReadSQLiteNullable, unlike the other columns, which
        ' are assigned directly.
        lk.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("ZendevioContactID"), "Guid")
        lk.BlockAllCommunication = sdr.Item("BlockAllCommunication")
        lk.Archive = sdr.Item("Archive")
        Return lk
    End Function

    ''' <summary>
    ''' Builds the select shared by all local lookups. Because of the inner join, a user appears
    ''' only when tblContact has a row whose ContactID equals the UserID. The text ends after the
    ''' join, so each caller appends its own where and order by.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim Sql As String = "select" & ControlChars.Tab & "UserID," & ControlChars.NewLine &
            "EmailSignature," & ControlChars.NewLine &
            "LicenceAllocated," & ControlChars.NewLine &
            "Theme," & ControlChars.NewLine &
            "WorkEmail," & ControlChars.NewLine &
            "Email," & ControlChars.NewLine &
            "Title," & ControlChars.NewLine &
            "FirstName," & ControlChars.NewLine &
            "LastName," & ControlChars.NewLine &
            "Mobile1," & ControlChars.NewLine &
            "ZendevioContactID," & ControlChars.NewLine &
            "BlockAllCommunication," & ControlChars.NewLine &
            "tblUser.Archive" & ControlChars.NewLine &
            "from tblUser" & ControlChars.NewLine &
            "inner join tblContact On tblContact.ContactID=UserID"

        ' The SQL names tblUser. The master flag is passed with it to TransformLookupSQL, and that
        ' result is returned as is.
        Return TransformLookupSQL(Sql, UseMasterDatabase)
    End Function


#End Region

#Region " UserList "
    ''' <summary>
    ''' This is a paged server list with values placed straight into the query string. For example,
    ''' IncludeArchive True, Offset 50 and Take 25 give
    ''' "IncludeArchive=True&amp;Offset=50&amp;Take=25".
    ''' </summary>
    Public Async Function GetUserListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserListAsync", URL, UseMaster).ConfigureAwait(False)
    End Function
#End Region
#Region " User "

    ''' <summary>
    ''' Fetches one user through the plain "User" route, while the other reads name an action route.
    ''' Both flags and the mask are formatted as plain text, such as "IncludeContact=False".
    ''' </summary>
    Public Async Function GetUserAsync(ByVal UserID As Guid, ByVal UserDependantsMask As Integer, ByVal IncludeContact As Boolean, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of UserModel))
        Dim URL = String.Format("UserID={0}&UserDependantsMask={1}&IncludeContact={2}", UserID, UserDependantsMask, IncludeContact)
        Return Await Me.GetAsync(Of UserModel)("User", URL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Asks for the same UserID through a list route, so the reply is a model list even though a
    ''' single Guid is given.
    ''' </summary>
    Public Async Function GetUserByUserIDAsync(ByVal UserID As Guid, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("UserID={0}&UserDependantsMask={1}", UserID, UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByUserIDAsync", URL, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' The name is escaped with Uri.EscapeDataString, and Nothing is sent as an empty value. For
    ''' example, "Smith &amp; Co" becomes "Smith%20%26%20Co", so the ampersand cannot split the
    ''' query string. The Guid text holds only hex digits and hyphens, so it goes in unescaped.
    ''' </summary>
    Public Async Function GetUserByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("ContactName={0}&ContactID={1}&UserDependantsMask={2}", Uri.EscapeDataString(If(ContactName, "")), ContactID, UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByContactNameContactIDAsync", URL, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Escaping keeps spaces in a postcode from breaking the query; a Nothing postcode is sent as
    ''' "PostCode=".
    ''' </summary>
    Public Async Function GetUserByPostCodeAsync(ByVal PostCode As String, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("PostCode={0}&UserDependantsMask={1}", Uri.EscapeDataString(If(PostCode, "")), UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByPostCodeAsync", URL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Only the Guid and the mask are sent, so nothing needs escaping here.
    ''' </summary>
    Public Async Function GetUserByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("ZendevioContactID={0}&UserDependantsMask={1}", ZendevioContactID, UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByZendevioContactIDAsync", URL, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' The town is escaped like the other free-text values. For example, "St Ives" gives
    ''' "Town=St%20Ives&amp;UserDependantsMask=0" for a mask of 0.
    ''' </summary>
    Public Async Function GetUserByTownAsync(ByVal Town As String, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("Town={0}&UserDependantsMask={1}", Uri.EscapeDataString(If(Town, "")), UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByTownAsync", URL, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' An email's "@" and "+" are percent-encoded by EscapeDataString, so a "+" reaches the server
    ''' as a plus and not as a space.
    ''' </summary>
    Public Async Function GetUserByEmailAsync(ByVal Email As String, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("Email={0}&UserDependantsMask={1}", Uri.EscapeDataString(If(Email, "")), UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByEmailAsync", URL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Works the same way as GetUserByEmailAsync, but sends the work-email field name.
    ''' </summary>
    Public Async Function GetUserByWorkEmailAsync(ByVal WorkEmail As String, ByVal UserDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserModel))
        Dim URL = String.Format("WorkEmail={0}&UserDependantsMask={1}", Uri.EscapeDataString(If(WorkEmail, "")), UserDependantsMask)
        Return Await Me.GetListAsync(Of UserModel)("User/GetUserByWorkEmailAsync", URL, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns only the signature string, through GetObjectAsync, and not a model. The Guid is
    ''' appended in its default hyphenated form.
    ''' </summary>
    Public Async Function GetUserEmailSignatureAsync(ByVal UserID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim URL = "UserID=" & UserID.ToString
        Return Await Me.GetObjectAsync(Of String)("User/GetUserEmailSignatureAsync", URL, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success. On failure the model keeps its
    ''' pending changes and can be sent again unchanged.
    ''' </summary>
    Public Async Function UpdateUserAsync(ByVal UserModel As UserModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc = Await Me.UpdateAsync("User", UserModel, UseMaster).ConfigureAwait(False)
        If rc.Success Then
            UserModel.AcceptAllChanges()
        End If
        Return rc
    End Function

#End Region

#Region " SYNC "
    ''' <summary>
    ''' Validates the local table first so its result can be forwarded. rc.ReplyObject is False when
    ''' the table was just rebuilt, and that flag goes to GetToSyncAsync together with
    ''' LastSyncDateTime and the Offset/Take page. A validation failure is copied into an empty list
    ''' reply, and the server is not contacted.
    ''' </summary>
    Public Async Function GetUserToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncUserModel))

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        If rc.Success Then
            Return Await Me.GetToSyncAsync(Of syncUserModel)("User", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReplyContext As New ServerLKModelListReplyContext(Of syncUserModel)
            ReplyContext.SetError(rc.ErrorContext, "")
            Return ReplyContext
        End If

    End Function

    ''' <summary>
    ''' Wraps one model in a list so single and batch writes share the same
    ''' select-then-update-or-insert code.
    ''' </summary>
    Public Async Function UpdateUserToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserModel As syncUserModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncUserModels As New List(Of syncUserModel)
        syncUserModels.Add(syncUserModel)
        Return Await Me.UpdateUserListToSyncAsync(RecordInSync, syncUserModels, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. RecordInSync True marks data as matching the
    ''' server: ModifiedDateTime is cleared and LastSyncDateTime is set to now. False marks a local
    ''' change: ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept. The two
    ''' timestamps therefore show which side the last write came from.
    ''' </summary>
    Public Async Function UpdateUserListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserModels As List(Of syncUserModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rc.Success Then
            Return rc.ToServerReplyContext
        End If

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        ' The three commands are built once and reused for every model. Their parameters are
        ' cleared before each use, so values from the previous model never carry over.
        Dim sSelectSQL = $"Select [UserID] from {DataObjectName} where UserID = @UserID"
        Dim selcmd As New SqliteCommand(sSelectSQL, LocalDatabase.LocalDatabaseConnection)
        selcmd.CommandType = CommandType.Text

        ' RecordDeleted is not part of this update, so a row already flagged deleted keeps its
        ' flag when it is written again and stays out of the lookups.
        Dim sUpdateSQL = $"Update {DataObjectName} Set [UserID] = @UserID,[Theme] = @Theme,[EmailSignature] = @EmailSignature,[LicenceAllocated] = @LicenceAllocated,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
               " Where  [UserID]= @UserID"

        Dim updCmd As New SqliteCommand(sUpdateSQL, LocalDatabase.LocalDatabaseConnection)
        updCmd.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted 0, so the lookups, which filter on that column,
        ' return them at once.
        Dim sInsertSQL = $"Insert into {DataObjectName}([UserID],[Theme],[EmailSignature],[LicenceAllocated],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" &
               " values (@UserID,@Theme,@EmailSignature,@LicenceAllocated,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)"

        Dim insCmd As New SqliteCommand(sInsertSQL, LocalDatabase.LocalDatabaseConnection)
        insCmd.CommandType = CommandType.Text

        Dim ReplyContext As New ServerReplyContext
        Try
            For Each syncUserModel In syncUserModels
                Dim RecordExists = False
                ' When the database is flagged as new, the existence check is skipped and every
                ' model goes to the insert. Two models with the same UserID in one list would then
                ' collide on the primary key.
                If Not LocalDatabase.IsNewDatabase Then
                    selcmd.Parameters.Clear()
                    ' UserID is bound as Guid text. This matches the text primary key and the
                    ' ToString form used by the delete and lookup SQL.
                    selcmd.Parameters.AddWithValue("@UserID", syncUserModel.UserID.ToString)

                    Using sdr = Await selcmd.ExecuteReaderAsync
                        ' Any returned row marks the user as present. The loop drains the reader
                        ' before it is disposed.
                        While sdr.Read()
                            RecordExists = True
                        End While
                    End Using
                End If

                If RecordExists Then
                    updCmd.Parameters.Clear()

                    updCmd.Parameters.AddWithValue("@UserID", syncUserModel.UserID.ToString)
                    updCmd.Parameters.AddWithValue("@Theme", syncUserModel.Theme)
                    updCmd.Parameters.AddWithValue("@EmailSignature", syncUserModel.EmailSignature)
                    updCmd.Parameters.AddWithValue("@LicenceAllocated", syncUserModel.LicenceAllocated)
                    updCmd.Parameters.AddWithValue("@Archive", syncUserModel.Archive)
                    ' ArchivedDate goes through SetSQLiteNullable because this column, unlike
                    ' Theme or Archive, allows NULL.
                    updCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncUserModel.ArchivedDate, "DateTime"))

                    If RecordInSync Then
                        updCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Timestamps are stored as text to the minute. A write at 14:05:59 stores
                        ' 14:05, so two writes in the same minute carry the same value.
                        updCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        updCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        ' The model's LastSyncDateTime is formatted in the same pattern, so every
                        ' stored timestamp has one text shape.
                        updCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncUserModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Await updCmd.ExecuteNonQueryAsync()
                Else
                    ' The insert binds the same values as the update, with RecordDeleted fixed at
                    ' 0 in the SQL itself.
                    insCmd.Parameters.Clear()

                    insCmd.Parameters.AddWithValue("@UserID", syncUserModel.UserID.ToString)
                    insCmd.Parameters.AddWithValue("@Theme", syncUserModel.Theme)
                    insCmd.Parameters.AddWithValue("@EmailSignature", syncUserModel.EmailSignature)
                    insCmd.Parameters.AddWithValue("@LicenceAllocated", syncUserModel.LicenceAllocated)
                    insCmd.Parameters.AddWithValue("@Archive", syncUserModel.Archive)

                    insCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncUserModel.ArchivedDate, "DateTime"))
                    If RecordInSync Then
                        insCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' The insert applies the same RecordInSync rule as the update, so a row's
                        ' timestamps do not depend on whether it already existed.
                        insCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        insCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        insCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{syncUserModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Await insCmd.ExecuteNonQueryAsync()
                End If
            Next
        Catch ex As Exception
            ' The first failure ends the loop. No transaction wraps the loop, so models written
            ' before the failure stay written and the rest are not attempted. The connection
            ' string is added to help identify which database file failed.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            ReplyContext.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            ' These run on success and failure alike. Disposing a command does not close
            ' LocalDatabaseConnection, which stays available to the other methods.
            selcmd.Dispose()
            updCmd.Dispose()
            insCmd.Dispose()
        End Try


        Return ReplyContext

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, so the row
    ''' stays in the table while the lookups, which require RecordDeleted=0, stop returning it.
    ''' </summary>
    Public Async Function DeleteUserToSyncAsync(ByVal RecordInSync As Boolean, ByVal UserID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rc.Success Then
            Return rc.ToServerReplyContext
        End If

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        Dim ReplyContext As New ServerReplyContext

        If RecordInSync Then
            ' The Guid is bound as a parameter in its ToString form, matching how UserListToSync
            ' stores the key.
            Dim sSQL = "Delete from " & DataObjectName &
             " where [UserID] = @UserID"

            Using cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@UserID", UserID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ' The command text and its parameters are attached so the failing statement
                    ' can be seen in the error.
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' Deleting a UserID with no local row affects nothing and still reports success.
            Dim sSQL = "Update " & DataObjectName & " Set RecordDeleted = 1" &
                       " where [UserID] = @UserID"

            Using cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@UserID", UserID.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' This is the batch form of DeleteUserToSyncAsync with the same hard-versus-flag rule. It
    ''' sends all IDs in one statement through an IN list instead of running one command per ID.
    ''' </summary>
    Public Async Function DeleteUserListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncUserIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If Not rc.Success Then
            Return rc.ToServerReplyContext
        End If

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        ' Construct List of GUIDS 
        Dim sGUIDS As String = ""
        ' Each Guid becomes a quoted literal, separated by commas, so two IDs give 'id1','id2'.
        ' Guid text holds only hex digits and hyphens, so no quote can appear inside a literal.
        For Each ID In syncUserIDGuids
            If sGUIDS <> "" Then
                sGUIDS &= ","
            End If
            sGUIDS &= $"'{ID.ToString}'"
        Next

        Dim ReplyContext As New ServerReplyContext

        If RecordInSync Then
            ' One statement covers every listed ID. IDs with no local row are simply not matched.
            Dim sSQL = $"Delete from {DataObjectName} where [UserID] In ({sGUIDS})"

            Using cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' This applies the same soft flag as the single delete. Rows already flagged are set
            ' to 1 again with no change.
            Dim sSQL = $"Update {DataObjectName} Set RecordDeleted = 1 where [UserID] In ({sGUIDS})"
            Using cmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function

#End Region

#Region " Lookups "

    ''' <summary>
    ''' Returns every non-deleted local user, optionally narrowed by a caller-supplied SQL
    ''' condition. Predicate is raw SQL text that may refer to any column exposed by the tblUser and
    ''' tblContact join.
    ''' </summary>
    Public Async Function UserLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            ' A sort order from the base class takes priority. Only an empty result falls back to
            ' sorting by Theme.
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                ' This default is qualified with the table name, while the lookups below use bare
                ' Theme.
                SortOrder = "order by " & DataObjectName & ".Theme"
            End If
            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                WorkSQL &= " where " & DataObjectName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. "A or B" gives "where (A or B) and tblUser.RecordDeleted =
                ' 0 order by tblUser.Theme".
                WorkSQL &= " where (" & Predicate & ") and " & DataObjectName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(WorkSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ' Every row is mapped through ReadLookup, so the column set must stay
                            ' aligned with LookupSQL.
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' On a validation failure the list stays empty and the validation error is returned
            ' unchanged.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Returns a single user by Guid, or no model when none matches or the row is flagged deleted.
    ''' </summary>
    Public Async Function UserLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKUserModel))

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        If Not rc.Success Then
            Return New ServerLKModelReplyContext(Of LKUserModel) With {.Success = False, .ErrorContext = rc.ErrorContext}
        End If

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKUserModel)
        ' String.Format embeds the Guid as quoted text. ToString gives the same lowercase
        ' hyphenated form that the sync writes store, so the text comparison matches.
        Using cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where UserID = '{0}' and " & DataObjectName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    While sdr.Read()
                        ' Each row overwrites Model, so with several rows the last one wins. With
                        ' no match, Model is left as the new reply had it.
                        ReplyContext.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return ReplyContext

    End Function


    ''' <summary>
    ''' Like UserLookupItemAsync, but it returns a list and applies a sort order.
    ''' </summary>
    Public Async Function UserLookupByUserIDAsync(ByVal UserID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' {0} is a placeholder that String.Format fills below with the Guid text, quoted in
            ' the SQL.
            WorkSQL &= " where UserID = '{0}' and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(String.Format(WorkSQL, UserID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Matches on both the contact name and the ContactID. Because of the join, that ContactID is
    ''' the same value as the UserID.
    ''' </summary>
    Public Async Function UserLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' The name is bound as a parameter, while the ContactID reaches the SQL through the
            ' {0} placeholder.
            WorkSQL &= " where (ContactName = @ContactName and ContactID = '{0}') and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(String.Format(WorkSQL, ContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Nothing is bound as an empty string, which matches only contacts whose name
                    ' is an empty string.
                    cmd.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function


    ''' <summary>
    ''' PostCode is a tblContact column, reachable only through the join in LookupSQL.
    ''' </summary>
    Public Async Function UserLookupByPostCodeAsync(ByVal PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            WorkSQL &= " where (PostCode = @PostCode) and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(WorkSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' The comparison is exact, so differences in case or spacing in the postcode
                    ' make it fail to match.
                    cmd.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' The contact Guid is embedded as quoted text through the {0} placeholder. Its ToString form
    ''' is compared with the stored text.
    ''' </summary>
    Public Async Function UserLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' This reads the same contact-Guid column that ReadLookup passes through
            ' ReadSQLiteNullable. Rows where that column is NULL never match the equality test.
            WorkSQL &= " where (ZendevioContactID = '{0}') and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(String.Format(WorkSQL, ZendevioContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Town comes from tblContact through the join. A Nothing town is bound as an empty string.
    ''' </summary>
    Public Async Function UserLookupByTownAsync(ByVal Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' The town is bound as @Town and compared exactly against the stored text.
            WorkSQL &= " where (Town = @Town) and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(WorkSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@Town", If(Town, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function


    ''' <summary>
    ''' Email is bound as a parameter and compared with an exact equality test.
    ''' </summary>
    Public Async Function UserLookupByEmailAsync(ByVal Email As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' Users whose contact row holds a different Email are excluded even when their
            ' WorkEmail matches; UserLookupByWorkEmailAsync covers that column.
            WorkSQL &= " where (Email = @Email) and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(WorkSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@Email", If(Email, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' This is the WorkEmail counterpart of UserLookupByEmailAsync. It uses the same parameter
    ''' binding and the same RecordDeleted filter.
    ''' </summary>
    Public Async Function UserLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKUserModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKUserModel)

        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)

        Dim DataObjectName = "tblUser"
        If UseMasterDatabase Then
            DataObjectName &= "Master"
        End If

        If rc.Success Then

            Dim WorkSQL As String = ""
            Dim SortOrder = Me.GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by Theme"
            End If

            WorkSQL = Me.LookupSQL(UseMasterDatabase)
            ' Every by-field lookup shares the default Theme sort, so several users with one work
            ' email come back in Theme order unless the base class supplies another order.
            WorkSQL &= " where (WorkEmail = @WorkEmail) and " & DataObjectName & ".RecordDeleted=0 " & SortOrder

            Using cmd As New SqliteCommand(WorkSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            ReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = rc.ErrorContext
        End If

        Return ReplyContext

    End Function
#End Region

End Class
