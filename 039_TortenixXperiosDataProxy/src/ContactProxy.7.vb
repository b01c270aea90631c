' Writes a batch of contact models into a local SQLite contact table as an upsert inside one
' transaction: for each model it probes by ContactID, then runs an UPDATE when a row is found or
' an INSERT when none is. The three commands are built once against the shared connection and
' transaction, then re-bound for each model after their parameters are cleared. The RecordInSync
' flag decides which of the two tracking timestamps gets the current time. Any caught failure
' returns a reply marked unsuccessful with error details at once, leaving Commit uncalled. Only a
' full pass over the list reaches the commit.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Failures caught inside the body come back as values on the reply, not as exceptions, so
    ''' callers must inspect Success and ErrorContext. Errors while opening the connection or
    ''' beginning the transaction sit outside every Try and still propagate as exceptions.
    ''' </summary>
    Public Async Function UpdateContactListToSyncAsync(RecordInSync As Boolean, ContactModels As List(Of ContactModel)) As Task(Of ServerReplyContext)

        ' Shared by every exit path: each catch fills Success and ErrorContext on this one object
        ' before returning it.
        Dim npReply As New ServerReplyContext
        Dim npTarget As String = "tblContact"
        Dim sqc_GetExisting As SqliteCommand
        Dim spInsertUpdateCommand As SqliteCommand
        Dim spInsertCommand As SqliteCommand
        ' Set True once the probe finds a row with the current ContactID, which selects the update
        ' branch over the insert branch.
        Dim bpCheck As Boolean
        ' Picks the table that all three SQL texts target: with UseMasterDatabase set,
        ' "tblContact" becomes "tblContactMaster".
        If Me.UseMasterDatabase = True Then
            npTarget += "Master"
        End If
        ' The transaction is disposed first by the inner Using, then the connection.
        ' BeginTransaction needs an open connection, so DatabaseConnection must hand one back
        ' already open.
        Using tmpConn As New DatabaseConnection
            ' Passing True requests a deferred SQLite transaction, so locks are taken when the
            ' first statement touches the database rather than here. Disposing an uncommitted
            ' SqliteTransaction rolls it back, and that is the mechanism behind every early Return
            ' below.
            Using stmTransaction As SqliteTransaction = tmpConn.Connection.BeginTransaction(True)
                ' The table name is spliced into the text because parameters can bind values but
                ' not identifiers; only npTarget, built from fixed strings, is concatenated. Every
                ' command is enlisted in stmTransaction, which Microsoft.Data.Sqlite requires
                ' while the connection has an open transaction.
                sqc_GetExisting = New SqliteCommand("Select [ContactID] from " & npTarget & " where ContactID = @ContactID", tmpConn.Connection, stmTransaction)
                sqc_GetExisting.CommandType = CommandType.Text
                ' Rewrites every data column of the matched row from the model, including
                ' ContactID with its own value. RecordDeleted is not in the SET list, so an update
                ' keeps whatever deletion flag the row already had.
                spInsertUpdateCommand = New SqliteCommand("Update " & npTarget & " Set [ContactID] = @ContactID,[ContactName] = @ContactName,[Individual] = @Individual,[Title] = @Title,[FirstName] = @FirstName,[MiddleName] = @MiddleName,[LastName] = @LastName,[KnownAs] = @KnownAs,[Email] = @Email,[WorkEmail] = @WorkEmail,[WebSiteURL] = @WebSiteURL,[FinanceEmail] = @FinanceEmail,[LandLine1] = @LandLine1,[LandLine2] = @LandLine2,[Mobile1] = @Mobile1,[Mobile2] = @Mobile2,[AddressLine1] = @AddressLine1,[AddressLine2] = @AddressLine2,[Town] = @Town,[County] = @County,[PostCode] = @PostCode,[CountryCode] = @CountryCode,[CreatedDate] = @CreatedDate,[ActiveToDate] = @ActiveToDate,[ContactCategory] = @ContactCategory,[ContactCategoryNonArchived] = @ContactCategoryNonArchived,[Notes] = @Notes,[ZendevioContactID] = @ZendevioContactID,[BusinessType] = @BusinessType,[Longitude] = @Longitude,[Latitude] = @Latitude,[BlockAllCommunication] = @BlockAllCommunication,[CardProviderAccountID] = @CardProviderAccountID,[Tags] = @Tags,[ExternalCalendarURL] = @ExternalCalendarURL,[DiaryExportIsValid] = @DiaryExportIsValid,[ConsentToMarketing] = @ConsentToMarketing,[ConsentToEmailGiven] = @ConsentToEmailGiven,[ConsentToSMSGiven] = @ConsentToSMSGiven,[ConsentToMailGiven] = @ConsentToMailGiven,[ConsentToPhoneGiven] = @ConsentToPhoneGiven,[ConsentToShareToPartners] = @ConsentToShareToPartners,[CommunicationsToken] = @CommunicationsToken,[Archive] = @Archive,[AnonymisedDate] = @AnonymisedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactID]= @ContactID", tmpConn.Connection, stmTransaction)
                spInsertUpdateCommand.CommandType = CommandType.Text
                ' Unlike the update, the insert writes RecordDeleted as the literal 0, so each
                ' newly added contact starts as not deleted. To add a column, change this text,
                ' the update text and both binding blocks, because parameters are matched by name
                ' and a missing one makes execution fail.
                spInsertCommand = New SqliteCommand("Insert into " & npTarget & "([ContactID],[ContactName],[Individual],[Title],[FirstName],[MiddleName],[LastName],[KnownAs],[Email],[WorkEmail],[WebSiteURL],[FinanceEmail],[LandLine1],[LandLine2],[Mobile1],[Mobile2],[AddressLine1],[AddressLine2],[Town],[County],[PostCode],[CountryCode],[CreatedDate],[ActiveToDate],[ContactCategory],[ContactCategoryNonArchived],[Notes],[ZendevioContactID],[BusinessType],[Longitude],[Latitude],[BlockAllCommunication],[CardProviderAccountID],[Tags],[ExternalCalendarURL],[DiaryExportIsValid],[ConsentToMarketing],[ConsentToEmailGiven],[ConsentToSMSGiven],[ConsentToMailGiven],[ConsentToPhoneGiven],[ConsentToShareToPartners],[CommunicationsToken],[Archive],[AnonymisedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                                "values (@ContactID,@ContactName,@Individual,@Title,@FirstName,@MiddleName,@LastName,@KnownAs,@Email,@WorkEmail,@WebSiteURL,@FinanceEmail,@LandLine1,@LandLine2,@Mobile1,@Mobile2,@AddressLine1,@AddressLine2,@Town,@County,@PostCode,@CountryCode,@CreatedDate,@ActiveToDate,@ContactCategory,@ContactCategoryNonArchived,@Notes,@ZendevioContactID,@BusinessType,@Longitude,@Latitude,@BlockAllCommunication,@CardProviderAccountID,@Tags,@ExternalCalendarURL,@DiaryExportIsValid,@ConsentToMarketing,@ConsentToEmailGiven,@ConsentToSMSGiven,@ConsentToMailGiven,@ConsentToPhoneGiven,@ConsentToShareToPartners,@CommunicationsToken,@Archive,@AnonymisedDate,@ModifiedDateTime,@LastSyncDateTime,0)", tmpConn.Connection, stmTransaction)
                spInsertCommand.CommandType = CommandType.Text
                Try
                    ' Models are processed in list order, each as probe then write, all on the one
                    ' transaction. If the list itself is Nothing, For Each throws and the outer
                    ' catch handles it.
                    For Each ContactModel In ContactModels
                        ' Reset for each model. Without it, a True left from the previous contact
                        ' would send a new contact down the update branch, where the UPDATE
                        ' matches no row and the contact is never stored.
                        bpCheck = False
                        ' The commands are reused across iterations, so the previous model's
                        ' parameters must go before new ones are added under the same names.
                        sqc_GetExisting.Parameters.Clear()
                        ' The ID is bound in its string form, as both writes bind it. A model that
                        ' is Nothing fails here, outside the inner Try, and reaches the outer
                        ' catch.
                        sqc_GetExisting.Parameters.AddWithValue("@ContactID", ContactModel.ContactID.ToString)
                        Try
                            ' A duplicate ID within the same list is caught by this probe. The
                            ' earlier occurrence was inserted on this connection and transaction,
                            ' which sees its own uncommitted writes, so the later occurrence takes
                            ' the update branch and its values win.
                            Using spDR As SqliteDataReader = Await sqc_GetExisting.ExecuteReaderAsync()
                                ' The loop only drains the reader. Any returned row sets the flag;
                                ' with no row it stays False.
                                Do While spDR.Read
                                    bpCheck = True
                                Loop
                            End Using
                        Catch ex As Exception
                            npReply.Success = False
                            ' GetErrorContext gets the exception and the current method's
                            ' description, and the failing probe command is handed to
                            ' DocumentSQLiteCommand for the additional information.
                            npReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            npReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc_GetExisting)
                            Return npReply
                        End Try
                        If bpCheck Then
                            ' This clear sits outside the Try, so an exception here bypasses this
                            ' branch's catch and is reported by the outer catch with the
                            ' connection string instead.
                            spInsertUpdateCommand.Parameters.Clear()
                            Try
                                spInsertUpdateCommand.Parameters.AddWithValue("@ContactID", ContactModel.ContactID.ToString)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ContactName", ContactModel.ContactName)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Individual", ContactModel.Individual)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Title", ContactModel.Title)
                                spInsertUpdateCommand.Parameters.AddWithValue("@FirstName", ContactModel.FirstName)
                                spInsertUpdateCommand.Parameters.AddWithValue("@MiddleName", ContactModel.MiddleName)
                                spInsertUpdateCommand.Parameters.AddWithValue("@LastName", ContactModel.LastName)
                                spInsertUpdateCommand.Parameters.AddWithValue("@KnownAs", ContactModel.KnownAs)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Email", ContactModel.Email)
                                spInsertUpdateCommand.Parameters.AddWithValue("@WorkEmail", ContactModel.WorkEmail)
                                spInsertUpdateCommand.Parameters.AddWithValue("@WebSiteURL", ContactModel.WebSiteURL)
                                spInsertUpdateCommand.Parameters.AddWithValue("@FinanceEmail", ContactModel.FinanceEmail)
                                spInsertUpdateCommand.Parameters.AddWithValue("@LandLine1", ContactModel.LandLine1)
                                spInsertUpdateCommand.Parameters.AddWithValue("@LandLine2", ContactModel.LandLine2)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Mobile1", ContactModel.Mobile1)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Mobile2", ContactModel.Mobile2)
                                spInsertUpdateCommand.Parameters.AddWithValue("@AddressLine1", ContactModel.AddressLine1)
                                spInsertUpdateCommand.Parameters.AddWithValue("@AddressLine2", ContactModel.AddressLine2)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Town", ContactModel.Town)
                                spInsertUpdateCommand.Parameters.AddWithValue("@County", ContactModel.County)
                                spInsertUpdateCommand.Parameters.AddWithValue("@PostCode", ContactModel.PostCode)
                                spInsertUpdateCommand.Parameters.AddWithValue("@CountryCode", ContactModel.CountryCode)
                                ' CreatedDate is converted to local time before formatting, so it
                                ' shares the local clock that Date.Now uses below. A local time of
                                ' 9:05:03 and 7 ms is written with the time part 09:05:03.007, and
                                ' fixed-width text in this pattern sorts in time order.
                                spInsertUpdateCommand.Parameters.AddWithValue("@CreatedDate", $"{ContactModel.CreatedDate.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                ' Nullable fields go through SetSQLiteNullable with a tag naming
                                ' the value kind, "DateTime" or "Guid"; all other fields are bound
                                ' as they stand.
                                spInsertUpdateCommand.Parameters.AddWithValue("@ActiveToDate", CoreFunctions.SetSQLiteNullable(ContactModel.ActiveToDate, "DateTime"))
                                spInsertUpdateCommand.Parameters.AddWithValue("@ContactCategory", ContactModel.ContactCategory)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ContactCategoryNonArchived", ContactModel.ContactCategoryNonArchived)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Notes", ContactModel.Notes)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ZendevioContactID", CoreFunctions.SetSQLiteNullable(ContactModel.ZendevioContactID, "Guid"))
                                spInsertUpdateCommand.Parameters.AddWithValue("@BusinessType", CoreFunctions.SetSQLiteNullable(ContactModel.BusinessType, "Guid"))
                                spInsertUpdateCommand.Parameters.AddWithValue("@Longitude", ContactModel.Longitude)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Latitude", ContactModel.Latitude)
                                spInsertUpdateCommand.Parameters.AddWithValue("@BlockAllCommunication", ContactModel.BlockAllCommunication)
                                spInsertUpdateCommand.Parameters.AddWithValue("@CardProviderAccountID", ContactModel.CardProviderAccountID)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Tags", ContactModel.Tags)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ExternalCalendarURL", ContactModel.ExternalCalendarURL)
                                spInsertUpdateCommand.Parameters.AddWithValue("@DiaryExportIsValid", ContactModel.DiaryExportIsValid)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToMarketing", CoreFunctions.SetSQLiteNullable(ContactModel.ConsentToMarketing, "DateTime"))
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToEmailGiven", ContactModel.ConsentToEmailGiven)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToSMSGiven", ContactModel.ConsentToSMSGiven)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToMailGiven", ContactModel.ConsentToMailGiven)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToPhoneGiven", ContactModel.ConsentToPhoneGiven)
                                spInsertUpdateCommand.Parameters.AddWithValue("@ConsentToShareToPartners", ContactModel.ConsentToShareToPartners)
                                spInsertUpdateCommand.Parameters.AddWithValue("@CommunicationsToken", ContactModel.CommunicationsToken)
                                spInsertUpdateCommand.Parameters.AddWithValue("@Archive", ContactModel.Archive)
                                spInsertUpdateCommand.Parameters.AddWithValue("@AnonymisedDate", CoreFunctions.SetSQLiteNullable(ContactModel.AnonymisedDate, "DateTime"))
                                ' With RecordInSync True, the row is marked as just synced:
                                ' ModifiedDateTime becomes NULL and LastSyncDateTime gets the
                                ' current time. With False, it is marked as locally changed:
                                ' ModifiedDateTime gets the current time and LastSyncDateTime
                                ' keeps the model's value.
                                If RecordInSync Then
                                    spInsertUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    spInsertUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    spInsertUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Formatted without ToLocalTime, unlike CreatedDate, so the
                                    ' model's value is written as it stands.
                                    spInsertUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{ContactModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' The affected-row count is discarded. The probe above, run in the
                                ' same transaction, is what establishes that a matching row
                                ' exists.
                                Await spInsertUpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' Stops at the first failing contact, so later contacts are never
                                ' attempted. The only per-contact detail in the reply comes from
                                ' the failing command passed to DocumentSQLiteCommand.
                                npReply.Success = False
                                npReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                npReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(spInsertUpdateCommand)
                                Return npReply
                            End Try
                        Else
                            'Insert
                            Try
                                ' Here the clear sits inside the Try, so a failure while preparing
                                ' an insert is reported with the insert command's details rather
                                ' than by the outer catch.
                                spInsertCommand.Parameters.Clear()
                                spInsertCommand.Parameters.AddWithValue("@ContactID", ContactModel.ContactID.ToString)
                                spInsertCommand.Parameters.AddWithValue("@ContactName", ContactModel.ContactName)
                                spInsertCommand.Parameters.AddWithValue("@Individual", ContactModel.Individual)
                                spInsertCommand.Parameters.AddWithValue("@Title", ContactModel.Title)
                                spInsertCommand.Parameters.AddWithValue("@FirstName", ContactModel.FirstName)
                                spInsertCommand.Parameters.AddWithValue("@MiddleName", ContactModel.MiddleName)
                                spInsertCommand.Parameters.AddWithValue("@LastName", ContactModel.LastName)
                                spInsertCommand.Parameters.AddWithValue("@KnownAs", ContactModel.KnownAs)
                                spInsertCommand.Parameters.AddWithValue("@Email", ContactModel.Email)
                                spInsertCommand.Parameters.AddWithValue("@WorkEmail", ContactModel.WorkEmail)
                                spInsertCommand.Parameters.AddWithValue("@WebSiteURL", ContactModel.WebSiteURL)
                                spInsertCommand.Parameters.AddWithValue("@FinanceEmail", ContactModel.FinanceEmail)
                                spInsertCommand.Parameters.AddWithValue("@LandLine1", ContactModel.LandLine1)
                                spInsertCommand.Parameters.AddWithValue("@LandLine2", ContactModel.LandLine2)
                                spInsertCommand.Parameters.AddWithValue("@Mobile1", ContactModel.Mobile1)
                                spInsertCommand.Parameters.AddWithValue("@Mobile2", ContactModel.Mobile2)
                                spInsertCommand.Parameters.AddWithValue("@AddressLine1", ContactModel.AddressLine1)
                                spInsertCommand.Parameters.AddWithValue("@AddressLine2", ContactModel.AddressLine2)
                                spInsertCommand.Parameters.AddWithValue("@Town", ContactModel.Town)
                                spInsertCommand.Parameters.AddWithValue("@County", ContactModel.County)
                                spInsertCommand.Parameters.AddWithValue("@PostCode", ContactModel.PostCode)
                                spInsertCommand.Parameters.AddWithValue("@CountryCode", ContactModel.CountryCode)
                                ' Same conversion and pattern as the update branch. Both binding
                                ' blocks must change together, or inserted and updated rows would
                                ' store differently formatted values.
                                spInsertCommand.Parameters.AddWithValue("@CreatedDate", $"{ContactModel.CreatedDate.ToLocalTime():yyyy-MM-dd HH:mm:ss.fff}")
                                spInsertCommand.Parameters.AddWithValue("@ActiveToDate", CoreFunctions.SetSQLiteNullable(ContactModel.ActiveToDate, "DateTime"))
                                spInsertCommand.Parameters.AddWithValue("@ContactCategory", ContactModel.ContactCategory)
                                spInsertCommand.Parameters.AddWithValue("@ContactCategoryNonArchived", ContactModel.ContactCategoryNonArchived)
                                spInsertCommand.Parameters.AddWithValue("@Notes", ContactModel.Notes)
                                spInsertCommand.Parameters.AddWithValue("@ZendevioContactID", CoreFunctions.SetSQLiteNullable(ContactModel.ZendevioContactID, "Guid"))
                                spInsertCommand.Parameters.AddWithValue("@BusinessType", CoreFunctions.SetSQLiteNullable(ContactModel.BusinessType, "Guid"))
                                spInsertCommand.Parameters.AddWithValue("@Longitude", ContactModel.Longitude)
                                spInsertCommand.Parameters.AddWithValue("@Latitude", ContactModel.Latitude)
                                spInsertCommand.Parameters.AddWithValue("@BlockAllCommunication", ContactModel.BlockAllCommunication)
                                spInsertCommand.Parameters.AddWithValue("@CardProviderAccountID", ContactModel.CardProviderAccountID)
                                spInsertCommand.Parameters.AddWithValue("@Tags", ContactModel.Tags)
                                spInsertCommand.Parameters.AddWithValue("@ExternalCalendarURL", ContactModel.ExternalCalendarURL)
                                spInsertCommand.Parameters.AddWithValue("@DiaryExportIsValid", ContactModel.DiaryExportIsValid)
                                spInsertCommand.Parameters.AddWithValue("@ConsentToMarketing", CoreFunctions.SetSQLiteNullable(ContactModel.ConsentToMarketing, "DateTime"))
                                spInsertCommand.Parameters.AddWithValue("@ConsentToEmailGiven", ContactModel.ConsentToEmailGiven)
                                spInsertCommand.Parameters.AddWithValue("@ConsentToSMSGiven", ContactModel.ConsentToSMSGiven)
                                spInsertCommand.Parameters.AddWithValue("@ConsentToMailGiven", ContactModel.ConsentToMailGiven)
                                spInsertCommand.Parameters.AddWithValue("@ConsentToPhoneGiven", ContactModel.ConsentToPhoneGiven)
                                spInsertCommand.Parameters.AddWithValue("@ConsentToShareToPartners", ContactModel.ConsentToShareToPartners)
                                spInsertCommand.Parameters.AddWithValue("@CommunicationsToken", ContactModel.CommunicationsToken)
                                spInsertCommand.Parameters.AddWithValue("@Archive", ContactModel.Archive)
                                spInsertCommand.Parameters.AddWithValue("@AnonymisedDate", CoreFunctions.SetSQLiteNullable(ContactModel.AnonymisedDate, "DateTime"))
                                ' Same timestamp rule as the update branch. A contact inserted
                                ' with RecordInSync False carries a non-null ModifiedDateTime from
                                ' the moment it is created.
                                If RecordInSync Then
                                    spInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    spInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    spInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    spInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{ContactModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' Runs only when the probe found no row with this ContactID. Any
                                ' SQLite error here, such as a constraint failure, lands in the
                                ' catch below.
                                Await spInsertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                npReply.Success = False
                                npReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                npReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(spInsertCommand)
                                ' As with the other failures, this return skips Commit, so the
                                ' whole batch is rolled back.
                                Return npReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches what the inner blocks leave uncovered: a list or list element that
                    ' is Nothing, the update branch's Parameters.Clear, and errors from the
                    ' enumeration itself, such as the list being modified while an await is
                    ' pending.
                    npReply.Success = False
                    npReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ' No single command is at fault here, so the connection string is recorded as
                    ' context instead.
                    npReply.ErrorContext.AdditionalInformation = "Connection String : " & tmpConn.Connection.ConnectionString
                    Return npReply
                End Try
                ' Reached when the loop completes, and the rows written are committed. An empty
                ' list also gets here, committing nothing and returning the reply untouched.
                stmTransaction.Commit()
            End Using
        End Using
        ' Reached only after Commit; every failure path has already returned from inside the Using
        ' blocks.
        Return npReply
    End Function
End Class
