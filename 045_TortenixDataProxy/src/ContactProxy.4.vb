' Writes contact records received during a sync into the local SQLite contact table, or its Master
' counterpart, and removes or flags contacts for deletion. UpdateContactListToSyncAsync builds one
' select, one update and one insert command up front. It then looks up each contact by ContactID
' and either updates the existing row or inserts a new one. DeleteContactToSyncAsync either
' removes the row or marks it with RecordDeleted = 1. Both methods run ValidateLocalTable first
' and choose the table name the same way, and in both the RecordInSync flag decides whether a
' change counts as already synced or as a pending local change, with SQL errors reported in the
' returned ServerReplyContext rather than thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

#Region "Sync"

    ''' <summary>
    ''' Upserts each contact in syncContactModels in list order and stops at the first failure. With
    ''' RecordInSync True a row is stamped as synced now and its ModifiedDateTime is cleared. With
    ''' False it is stamped as modified now and keeps the model's LastSyncDateTime. An empty list
    ''' runs no SQL and returns the new, untouched ServerReplyContext. Rows written before a failure
    ''' stay written, because no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateContactListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncContactModels As List(Of syncContactModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' If the local table check fails, its result is converted with ToServerReplyContext and
        ' returned before any command is built.
        Dim rtnServerReplyContext = Me.ValidateLocalTable(UseMasterDatabase)
        If rtnServerReplyContext.Success = False Then Return rtnServerReplyContext.ToServerReplyContext()
        ' The table name is joined into the SQL text, not passed as a parameter: UseMasterDatabase
        ' True gives "tblContactMaster" and False gives "tblContact".
        Dim SQLTableToUse As String = "tblContact"
        If UseMasterDatabase = True Then
            SQLTableToUse = SQLTableToUse & "Master"
        End If

        ' The three commands are created once and reused for every contact, so each branch must
        ' clear the previous contact's parameters before binding new values.
        Dim SqliteCommandSelect As SqliteCommand = New SqliteCommand("Select [ContactID] from " & SQLTableToUse & " where ContactID = @ContactID", LocalDatabase.LocalDatabaseConnection)
        SqliteCommandSelect.CommandType = Data.CommandType.Text

        ' The update sets every column except RecordDeleted, so an existing row keeps its deletion
        ' flag; the WHERE clause matches on the same @ContactID text that the SET binds.
        Dim SqliteCommandUpdate As SqliteCommand = New SqliteCommand("Update " & SQLTableToUse & " Set [ContactID] = @ContactID,[ContactName] = @ContactName,[Individual] = @Individual,[Title] = @Title,[FirstName] = @FirstName,[MiddleName] = @MiddleName,[LastName] = @LastName,[KnownAs] = @KnownAs,[Email] = @Email,[WorkEmail] = @WorkEmail,[WebSiteURL] = @WebSiteURL,[LandLine1] = @LandLine1,[LandLine2] = @LandLine2,[Mobile1] = @Mobile1,[Mobile2] = @Mobile2,[AddressLine1] = @AddressLine1,[AddressLine2] = @AddressLine2,[Town] = @Town,[County] = @County,[PostCode] = @PostCode,[CountryCode] = @CountryCode,[CreatedDate] = @CreatedDate,[ActiveToDate] = @ActiveToDate,[ContactCategory] = @ContactCategory,[Notes] = @Notes,[ZendevioContactID] = @ZendevioContactID,[BusinessType] = @BusinessType,[Longitude] = @Longitude,[Latitude] = @Latitude,[BlockAllCommunication] = @BlockAllCommunication,[Tags] = @Tags,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[AnonymisedDate] = @AnonymisedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactID]= @ContactID", LocalDatabase.LocalDatabaseConnection)
        SqliteCommandUpdate.CommandType = Data.CommandType.Text

        ' The insert writes a literal 0 for RecordDeleted, so a newly inserted contact starts
        ' undeleted. The column list and the values list must stay in the same order when a column
        ' is added.
        Dim SqliteCommandInsert As SqliteCommand = New SqliteCommand("Insert into " & SQLTableToUse & "([ContactID],[ContactName],[Individual],[Title],[FirstName],[MiddleName],[LastName],[KnownAs],[Email],[WorkEmail],[WebSiteURL],[LandLine1],[LandLine2],[Mobile1],[Mobile2],[AddressLine1],[AddressLine2],[Town],[County],[PostCode],[CountryCode],[CreatedDate],[ActiveToDate],[ContactCategory],[Notes],[ZendevioContactID],[BusinessType],[Longitude],[Latitude],[BlockAllCommunication],[Tags],[Archive],[ArchivedDate],[AnonymisedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactID,@ContactName,@Individual,@Title,@FirstName,@MiddleName,@LastName,@KnownAs,@Email,@WorkEmail,@WebSiteURL,@LandLine1,@LandLine2,@Mobile1,@Mobile2,@AddressLine1,@AddressLine2,@Town,@County,@PostCode,@CountryCode,@CreatedDate,@ActiveToDate,@ContactCategory,@Notes,@ZendevioContactID,@BusinessType,@Longitude,@Latitude,@BlockAllCommunication,@Tags,@Archive,@ArchivedDate,@AnonymisedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        SqliteCommandInsert.CommandType = Data.CommandType.Text

        ' One reply object serves the whole loop. On success it is returned untouched; on the
        ' first error it gets Success = False and the error details.
        Dim ReturnServerReplyContext As ServerReplyContext = New ServerReplyContext

        Try
            ' ContactToUpdate takes the list's element type, syncContactModel. A Nothing list
            ' throws here and is handled by the outer Catch.
            For Each ContactToUpdate In syncContactModels
                ' ContactUpdated means the row already exists: it starts False and becomes True
                ' only when the select returns a row, which sends the contact to the update branch
                ' instead of the insert.
                Dim ContactUpdated As Boolean = False
                ' When the database is flagged as new, the lookup is skipped and every contact
                ' goes to the insert branch.
                If LocalDatabase.IsNewDatabase = True Then
                    ContactUpdated = False
                Else
                    SqliteCommandSelect.Parameters.Clear()
                    ' The Guid is bound in its string form, as in the update, insert and delete,
                    ' so lookups compare the same text representation that was stored.
                    SqliteCommandSelect.Parameters.AddWithValue("@ContactID", ContactToUpdate.ContactID.ToString)

                    Try
                        ' Any returned row sets the flag, even when the table holds the ContactID
                        ' more than once. The Using closes the reader before the update or insert
                        ' runs.
                        Using SqliteDataReader As SqliteDataReader = Await SqliteCommandSelect.ExecuteReaderAsync()
                            Do While SqliteDataReader.Read
                                ContactUpdated = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed lookup returns at once, and the Finally block still disposes
                        ' all three commands. The error carries DocumentSQLiteCommand's
                        ' description of the select.
                        ReturnServerReplyContext.Success = False
                        ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommandSelect)
                        Return ReturnServerReplyContext
                    End Try
                End If

                If ContactUpdated = True Then
                    ' Here Clear runs outside the Try, unlike in the insert branch, so an
                    ' exception from it is handled by the outer Catch.
                    SqliteCommandUpdate.Parameters.Clear()
                    Try
                        SqliteCommandUpdate.Parameters.AddWithValue("@ContactID", ContactToUpdate.ContactID.ToString)
                        SqliteCommandUpdate.Parameters.AddWithValue("@ContactName", ContactToUpdate.ContactName)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Individual", ContactToUpdate.Individual)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Title", ContactToUpdate.Title)
                        SqliteCommandUpdate.Parameters.AddWithValue("@FirstName", ContactToUpdate.FirstName)
                        SqliteCommandUpdate.Parameters.AddWithValue("@MiddleName", ContactToUpdate.MiddleName)
                        SqliteCommandUpdate.Parameters.AddWithValue("@LastName", ContactToUpdate.LastName)
                        SqliteCommandUpdate.Parameters.AddWithValue("@KnownAs", ContactToUpdate.KnownAs)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Email", ContactToUpdate.Email)
                        SqliteCommandUpdate.Parameters.AddWithValue("@WorkEmail", ContactToUpdate.WorkEmail)
                        SqliteCommandUpdate.Parameters.AddWithValue("@WebSiteURL", ContactToUpdate.WebSiteURL)
                        SqliteCommandUpdate.Parameters.AddWithValue("@LandLine1", ContactToUpdate.LandLine1)
                        SqliteCommandUpdate.Parameters.AddWithValue("@LandLine2", ContactToUpdate.LandLine2)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Mobile1", ContactToUpdate.Mobile1)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Mobile2", ContactToUpdate.Mobile2)
                        SqliteCommandUpdate.Parameters.AddWithValue("@AddressLine1", ContactToUpdate.AddressLine1)
                        SqliteCommandUpdate.Parameters.AddWithValue("@AddressLine2", ContactToUpdate.AddressLine2)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Town", ContactToUpdate.Town)
                        SqliteCommandUpdate.Parameters.AddWithValue("@County", ContactToUpdate.County)
                        SqliteCommandUpdate.Parameters.AddWithValue("@PostCode", ContactToUpdate.PostCode)
                        SqliteCommandUpdate.Parameters.AddWithValue("@CountryCode", ContactToUpdate.CountryCode)
                        ' Dates are stored as text to the minute, so a time of 14:05:59 is written
                        ' as 14:05 and the seconds are lost.
                        SqliteCommandUpdate.Parameters.AddWithValue("@CreatedDate", String.Format("{0:yyyy-MM-dd HH:mm}", ContactToUpdate.CreatedDate))
                        ' Nullable fields go through ProxyHelper.SetSQLiteNullable with a type
                        ' name, "DateTime" or "Guid"; all other fields are bound directly from the
                        ' model.
                        SqliteCommandUpdate.Parameters.AddWithValue("@ActiveToDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ActiveToDate, "DateTime"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@ContactCategory", ContactToUpdate.ContactCategory)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Notes", ContactToUpdate.Notes)
                        SqliteCommandUpdate.Parameters.AddWithValue("@ZendevioContactID", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ZendevioContactID, "Guid"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@BusinessType", ProxyHelper.SetSQLiteNullable(ContactToUpdate.BusinessType, "Guid"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@Longitude", ContactToUpdate.Longitude)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Latitude", ContactToUpdate.Latitude)
                        SqliteCommandUpdate.Parameters.AddWithValue("@BlockAllCommunication", ContactToUpdate.BlockAllCommunication)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Tags", ContactToUpdate.Tags)
                        SqliteCommandUpdate.Parameters.AddWithValue("@Archive", ContactToUpdate.Archive)
                        SqliteCommandUpdate.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ArchivedDate, "DateTime"))
                        SqliteCommandUpdate.Parameters.AddWithValue("@AnonymisedDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.AnonymisedDate, "DateTime"))
                        ' RecordInSync True records the row as matching the server:
                        ' ModifiedDateTime becomes NULL and LastSyncDateTime becomes the current
                        ' local time. False records a pending local change: ModifiedDateTime
                        ' becomes now and the model's LastSyncDateTime is kept, formatted the same
                        ' way.
                        If RecordInSync = True Then
                            SqliteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqliteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            SqliteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            SqliteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ContactToUpdate.LastSyncDateTime))
                        End If
                        ' The affected-row count is not checked.
                        Await SqliteCommandUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns at once with the update command described in
                        ' the error, and the remaining contacts in the list are not processed.
                        ReturnServerReplyContext.Success = False
                        ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommandUpdate)
                        Return ReturnServerReplyContext
                    End Try
                Else
                    Try
                        ' Because Clear runs inside the Try, a failure here is reported with the
                        ' insert command described, the same as a failure in the execute.
                        SqliteCommandInsert.Parameters.Clear()
                        SqliteCommandInsert.Parameters.AddWithValue("@ContactID", ContactToUpdate.ContactID.ToString)
                        SqliteCommandInsert.Parameters.AddWithValue("@ContactName", ContactToUpdate.ContactName)
                        SqliteCommandInsert.Parameters.AddWithValue("@Individual", ContactToUpdate.Individual)
                        SqliteCommandInsert.Parameters.AddWithValue("@Title", ContactToUpdate.Title)
                        SqliteCommandInsert.Parameters.AddWithValue("@FirstName", ContactToUpdate.FirstName)
                        SqliteCommandInsert.Parameters.AddWithValue("@MiddleName", ContactToUpdate.MiddleName)
                        SqliteCommandInsert.Parameters.AddWithValue("@LastName", ContactToUpdate.LastName)
                        SqliteCommandInsert.Parameters.AddWithValue("@KnownAs", ContactToUpdate.KnownAs)
                        SqliteCommandInsert.Parameters.AddWithValue("@Email", ContactToUpdate.Email)
                        SqliteCommandInsert.Parameters.AddWithValue("@WorkEmail", ContactToUpdate.WorkEmail)
                        SqliteCommandInsert.Parameters.AddWithValue("@WebSiteURL", ContactToUpdate.WebSiteURL)
                        SqliteCommandInsert.Parameters.AddWithValue("@LandLine1", ContactToUpdate.LandLine1)
                        SqliteCommandInsert.Parameters.AddWithValue("@LandLine2", ContactToUpdate.LandLine2)
                        SqliteCommandInsert.Parameters.AddWithValue("@Mobile1", ContactToUpdate.Mobile1)
                        SqliteCommandInsert.Parameters.AddWithValue("@Mobile2", ContactToUpdate.Mobile2)
                        SqliteCommandInsert.Parameters.AddWithValue("@AddressLine1", ContactToUpdate.AddressLine1)
                        SqliteCommandInsert.Parameters.AddWithValue("@AddressLine2", ContactToUpdate.AddressLine2)
                        SqliteCommandInsert.Parameters.AddWithValue("@Town", ContactToUpdate.Town)
                        SqliteCommandInsert.Parameters.AddWithValue("@County", ContactToUpdate.County)
                        SqliteCommandInsert.Parameters.AddWithValue("@PostCode", ContactToUpdate.PostCode)
                        SqliteCommandInsert.Parameters.AddWithValue("@CountryCode", ContactToUpdate.CountryCode)
                        SqliteCommandInsert.Parameters.AddWithValue("@CreatedDate", String.Format("{0:yyyy-MM-dd HH:mm}", ContactToUpdate.CreatedDate))
                        SqliteCommandInsert.Parameters.AddWithValue("@ActiveToDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ActiveToDate, "DateTime"))
                        SqliteCommandInsert.Parameters.AddWithValue("@ContactCategory", ContactToUpdate.ContactCategory)
                        SqliteCommandInsert.Parameters.AddWithValue("@Notes", ContactToUpdate.Notes)
                        SqliteCommandInsert.Parameters.AddWithValue("@ZendevioContactID", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ZendevioContactID, "Guid"))
                        SqliteCommandInsert.Parameters.AddWithValue("@BusinessType", ProxyHelper.SetSQLiteNullable(ContactToUpdate.BusinessType, "Guid"))
                        SqliteCommandInsert.Parameters.AddWithValue("@Longitude", ContactToUpdate.Longitude)
                        SqliteCommandInsert.Parameters.AddWithValue("@Latitude", ContactToUpdate.Latitude)
                        SqliteCommandInsert.Parameters.AddWithValue("@BlockAllCommunication", ContactToUpdate.BlockAllCommunication)
                        SqliteCommandInsert.Parameters.AddWithValue("@Tags", ContactToUpdate.Tags)
                        SqliteCommandInsert.Parameters.AddWithValue("@Archive", ContactToUpdate.Archive)
                        SqliteCommandInsert.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.ArchivedDate, "DateTime"))
                        SqliteCommandInsert.Parameters.AddWithValue("@AnonymisedDate", ProxyHelper.SetSQLiteNullable(ContactToUpdate.AnonymisedDate, "DateTime"))
                        ' Follows the same timestamp rule as the update branch; keep the two
                        ' blocks in step when either one changes.
                        If RecordInSync = True Then
                            SqliteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqliteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            SqliteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            SqliteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", ContactToUpdate.LastSyncDateTime))
                        End If
                        Await SqliteCommandInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An insert failure leaves the loop with Exit For rather than Return, but
                        ' the result is the same: the Finally disposes the commands and the filled
                        ' reply is returned below.
                        ReturnServerReplyContext.Success = False
                        ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReturnServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommandInsert)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Handles failures outside the per-command Try blocks, such as enumerating the list.
            ' It records the connection string instead of a command description.
            ReturnServerReplyContext.Success = False
            ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            ReturnServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop, so each
            ' prepared command is disposed exactly once.
            SqliteCommandSelect.Dispose()
            SqliteCommandUpdate.Dispose()
            SqliteCommandInsert.Dispose()
        End Try
        ' The reply comes back unchanged when every contact was written, or carrying the first
        ' error recorded above.
        Return ReturnServerReplyContext
    End Function

    ''' <summary>
    ''' Removes one contact by ID. RecordInSync True deletes the row outright; False keeps the row
    ''' and sets RecordDeleted = 1. An ID with no matching row changes nothing and is not reported
    ''' as an error.
    ''' </summary>
    Public Async Function DeleteContactToSyncAsync(ByVal RecordInSync As Boolean, ByVal ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtnServerReplyContext = Me.ValidateLocalTable(UseMasterDatabase)
        If rtnServerReplyContext.Success = False Then Return rtnServerReplyContext.ToServerReplyContext()
        Dim SQLTableToUse As String = "tblContact"
        If UseMasterDatabase = True Then
            SQLTableToUse = SQLTableToUse & "Master"
        End If

        ' Stays untouched unless the chosen delete command throws.
        Dim ReturnServerReplyContext As ServerReplyContext = New ServerReplyContext

        ' The flag picks between two commands; each is built, run and disposed only on its own
        ' branch.
        If RecordInSync = True Then
            ' The Using disposes the command whether or not the execute throws. The exception is
            ' caught inside, so it is recorded in the reply instead of escaping.
            Using SqliteCommandDelete As SqliteCommand = New SqliteCommand("Delete from " & SQLTableToUse & " where [ContactID] = @ContactID", LocalDatabase.LocalDatabaseConnection)
                SqliteCommandDelete.CommandType = Data.CommandType.Text

                Try
                    ' The ID is bound as its string form, matching how the upsert stores
                    ' ContactID.
                    SqliteCommandDelete.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                    Await SqliteCommandDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReturnServerReplyContext.Success = False
                    ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommandDelete)
                End Try
            End Using
        Else
            ' The soft delete changes only RecordDeleted and leaves ModifiedDateTime and
            ' LastSyncDateTime as they were.
            Using SqliteCommandDelete As SqliteCommand = New SqliteCommand("Update " & SQLTableToUse & " Set RecordDeleted = 1 where [ContactID] = @ContactID", LocalDatabase.LocalDatabaseConnection)
                SqliteCommandDelete.CommandType = Data.CommandType.Text

                Try
                    SqliteCommandDelete.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                    Await SqliteCommandDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ' Records the failure of the flagging update along with a description of that
                    ' command.
                    ReturnServerReplyContext.Success = False
                    ReturnServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCommandDelete)
                End Try
            End Using
        End If

        ' Returns the reply unchanged on success, or with Success = False and the error details
        ' from whichever branch failed.
        Return ReturnServerReplyContext

    End Function

#End Region

End Class
