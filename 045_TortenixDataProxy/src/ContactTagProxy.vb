' Keeps a local SQLite table of contact tags, or its "Master" twin, and hands server-side list,
' get and update requests for the same records to inherited helpers. Each local operation first
' calls ValidateLocalTable. That call builds or rebuilds the table when its recorded version
' differs from the target, then adds the name to LocalDatabase.ValidatedObjectList so later calls
' skip the check. The sync methods upsert rows, delete them outright or flag them RecordDeleted,
' and set ModifiedDateTime and LastSyncDateTime according to whether the change already matches
' the server. The lookup methods read rows that are not flagged deleted and turn them into
' LKContactTagModel objects through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Takes its local connection, error helpers and server calls from TortenixBaseProxy and declares
''' no fields of its own.
''' </summary>
Public Class ContactTagProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Sets the inherited APIKey member after base construction; the parameterless constructor
    ''' leaves it unset.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
#Region "Local Table"
    ''' <summary>
    ''' Sets ReplyObject True when the table was already current and False when it had to be created
    ''' or rebuilt, which tells callers the table is newly empty. A failure in the version lookup,
    ''' existence check, drop, create or version write returns early with Success False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim vReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim vTableName As String = "tblContactTag"
        ' With UseMasterDatabase the name becomes "tblContactTagMaster"; every method below
        ' repeats this so both tables are handled alike.
        If UseMasterDatabase = True Then vTableName += "Master"

        ' A name already in the list skips the whole check, so the version query and any rebuild
        ' run once per name for as long as the list holds it.
        If Not LocalDatabase.ValidatedObjectList.Contains(vTableName) Then
            ' Changing the column layout below needs this number raised; the mismatch with
            ' tblSyncTables then drops and rebuilds the table, and the local rows in it are lost.
            Dim vTargetVersion As Integer = 1 'Set the Target Version
            ' A ReplyObject of -1 later decides between inserting and updating the tblSyncTables
            ' row.
            Dim vResult = LocalDatabase.GetLocalObjectVersionNo(vTableName)
            If Not vResult.Success Then
                ' Turns the failed version reply into a Boolean reply whose value is False.
                Return vResult.asServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim vResult2 = LocalDatabase.TableExists(vTableName)
            If Not vResult2.Success Then
                Return vResult2
            End If
            'if versionNo does not exist (-1), differs from the target version or the table is missing
            If vResult.ReplyObject <> vTargetVersion OrElse Not vResult2.ReplyObject Then
                'Drop the existing table
                If vResult2.ReplyObject = True Then
                    ' For example, a recorded version of 0 with the table present leads to a drop
                    ' and then a create, while -1 with no table skips the drop.
                    Dim vDropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & vTableName & "")
                    If Not vDropReply.Success Then
                        vReply.Success = False
                        vReply.ErrorContext = vDropReply.ErrorContext
                        Return vReply
                    End If
                End If
                'Create the table
                Dim vSB As New Text.StringBuilder
                ' ContactTagID holds the Guid as text, matching the ToString values every query
                ' binds or embeds. RecordDeleted and the two timestamps are local bookkeeping that
                ' ReadLookup does not read.
                vSB.AppendLine("CREATE TABLE " & vTableName & "(")
                vSB.AppendLine("  [ContactTagID] [text]  Not NULL Primary Key, ")
                vSB.AppendLine("  [ContactTagDsc] [nvarchar]  Not NULL, ")
                vSB.AppendLine("  [ContactTag] [nvarchar]  Not NULL, ")
                vSB.AppendLine("  [ContactTagColour] [nvarchar]  Not NULL, ")
                vSB.AppendLine("  [ContactTagType] [tinyint]  Not NULL, ")
                vSB.AppendLine("  [Archive] [bit]  Not NULL, ")
                vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim vCreateReply = LocalDatabase.ExecuteLocalSQL(vSB.ToString)
                If Not vCreateReply.Success Then
                    vReply.Success = False
                    vReply.ErrorContext = vCreateReply.ErrorContext
                    Return vReply
                End If

                'Record the table version
                If vResult.ReplyObject = -1 Then 'if it is a new table add tableName to tblSyncTables
                    ' The insert is positional, so it depends on tblSyncTables having the table
                    ' name first and the version second.
                    vCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & vTableName & "'," & vTargetVersion & ")")
                    If Not vCreateReply.Success Then
                        vReply.Success = False
                        vReply.ErrorContext = vCreateReply.ErrorContext
                        Return vReply
                    End If
                Else 'Update the version No
                    ' Runs when a version row already existed but held a different number.
                    vCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & vTargetVersion & " where TableName = '" & vTableName & "'")
                    If Not vCreateReply.Success Then
                        vReply.Success = False
                        vReply.ErrorContext = vCreateReply.ErrorContext
                        Return vReply
                    End If
                End If
                ' False tells callers such as GetContactTagToSyncAsync that the table was just
                ' created and holds no rows.
                vReply.ReplyObject = False
            End If

            ' Reached both when the table was current and after a successful rebuild; every
            ' failure path returns first, so a failed name is checked again on the next call.
            LocalDatabase.ValidatedObjectList.Add(vTableName)
        End If

        Return vReply
    End Function

    ''' <summary>
    ''' Reads six columns by name, so any select passed in must include them. Guid.Parse throws if
    ''' the stored text is not a Guid. The other values depend on implicit conversion from the
    ''' reader's Object values into the model's property types.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactTagModel
        Dim vReply As New LKContactTagModel With {.ContactTagID = Guid.Parse(sdr("ContactTagID")), .ContactTagDsc = sdr("ContactTagDsc"), .ContactTag = sdr("ContactTag"), .ContactTagColour = sdr("ContactTagColour"), .ContactTagType = sdr("ContactTagType"), .Archive = sdr("Archive")}
        Return vReply
    End Function

    ''' <summary>
    ''' Returns the statement without a where clause because the lookup methods append their own
    ''' filter and sort.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"
        Return "Select * from " & vTableName & ""
    End Function
#End Region
#Region "Get Contact Tags"
    ''' <summary>
    ''' With IncludeArchive True, Offset 0 and Take 50 the arguments read
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50". ConfigureAwait(False) lets the continuation
    ''' run without returning to the caller's context.
    ''' </summary>
    Public Async Function GetContactTagListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactTagModel))
        Dim vArgs As String
        vArgs = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ContactTagModel)("ContactTag/GetContactTagListAsync", vArgs, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form inside the "ContactTagID=" argument.
    ''' </summary>
    Public Async Function GetContactTagAsync(ContactTagID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactTagModel))
        Dim vArgs As String = String.Format("ContactTagID={0}", ContactTagID)
        Return Await GetAsync(Of ContactTagModel)("ContactTag", vArgs, UseMaster).ConfigureAwait(False)
    End Function

#End Region
#Region "Update Contact Tags"
    Public Async Function UpdateContactTagAsync(ContactTagModel As ContactTagModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vReply = Await UpdateAsync("ContactTag", ContactTagModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply, so a failed update leaves the
        ' model's pending changes in place for a retry.
        If vReply.Success Then ContactTagModel.AcceptAllChanges()
        Return vReply
    End Function
#End Region
#Region "Contact Tag Sync"
    Public Async Function GetContactTagToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactTagModel))
        'Make sure the local table is validated
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        If vValidateResult.Success Then
            ' The validator's Boolean goes on to GetToSyncAsync, so a table rebuilt during this
            ' call is reported as False.
            Return Await GetToSyncAsync(Of syncContactTagModel)("ContactTag", vValidateResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim vReply As New ServerLKModelListReplyContext(Of syncContactTagModel)
            ' A validation failure is wrapped into the list reply without contacting
            ' GetToSyncAsync.
            vReply.SetError(vValidateResult.ErrorContext, "")
            Return vReply
        End If
    End Function

    Public Async Function UpdateContactTagToSyncAsync(RecordInSync As Boolean, syncContactTagModel As syncContactTagModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that both entry points share one upsert
        ' path.
        Return Await UpdateContactTagListToSyncAsync(RecordInSync, New List(Of syncContactTagModel) From {syncContactTagModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' For each model the code checks whether the ID exists, then updates or inserts it.
    ''' RecordInSync True writes ModifiedDateTime as NULL and LastSyncDateTime as now; False writes
    ''' ModifiedDateTime as now and keeps the model's LastSyncDateTime. Stamps use "yyyy-MM-dd
    ''' HH:mm", so two writes within the same minute get equal values.
    ''' </summary>
    Public Async Function UpdateContactTagListToSyncAsync(RecordInSync As Boolean, syncContactTagModels As List(Of syncContactTagModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not vValidateResult.Success Then Return vValidateResult.ToServerReplyContext

        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"

        ' The three commands are built once and reused for every model, which is why each use
        ' clears its parameters before binding new ones.
        Dim vSQLSelect As New SqliteCommand("Select [ContactTagID] from " & vTableName & " where ContactTagID = @ContactTagID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim vSQLUpdate As New SqliteCommand("Update " & vTableName & " Set [ContactTagID] = @ContactTagID,[ContactTagDsc] = @ContactTagDsc,[ContactTag] = @ContactTag,[ContactTagColour] = @ContactTagColour,[ContactTagType] = @ContactTagType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactTagID]= @ContactTagID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' An insert always sets RecordDeleted to 0, while the update statement leaves that column
        ' alone, so a row already flagged deleted stays flagged when it is updated.
        Dim vSQLInsert As New SqliteCommand("Insert into " & vTableName & "([ContactTagID],[ContactTagDsc],[ContactTag],[ContactTagColour],[ContactTagType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactTagID,@ContactTagDsc,@ContactTag,@ContactTagColour,@ContactTagType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

        Dim vReply As New ServerReplyContext
        Try
            For Each vModel In syncContactTagModels
                Dim vIsInDatabase As Boolean = False
                ' On a database flagged as new, every model is treated as absent and goes straight
                ' to the insert without a select.
                If LocalDatabase.IsNewDatabase Then
                    vIsInDatabase = False
                Else
                    vSQLSelect.Parameters.Clear()
                    vSQLSelect.Parameters.AddWithValue("@ContactTagID", vModel.ContactTagID.ToString)
                    Try
                        ' Any returned row marks the ID as present; the primary key allows at most
                        ' one.
                        Using vsdr = Await vSQLSelect.ExecuteReaderAsync()
                            While vsdr.Read
                                vIsInDatabase = True
                            End While
                        End Using
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQLSelect)
                        ' Returns immediately; models earlier in the list stay written because
                        ' each command runs on its own, and Finally still disposes the commands.
                        Return vReply
                    End Try
                End If

                If vIsInDatabase Then
                    vSQLUpdate.Parameters.Clear()
                    Try
                        vSQLUpdate.Parameters.AddWithValue("@ContactTagID", vModel.ContactTagID.ToString)
                        vSQLUpdate.Parameters.AddWithValue("@ContactTagDsc", vModel.ContactTagDsc)
                        vSQLUpdate.Parameters.AddWithValue("@ContactTag", vModel.ContactTag)
                        vSQLUpdate.Parameters.AddWithValue("@ContactTagColour", vModel.ContactTagColour)
                        vSQLUpdate.Parameters.AddWithValue("@ContactTagType", vModel.ContactTagType)
                        vSQLUpdate.Parameters.AddWithValue("@Archive", vModel.Archive)
                        ' In sync, the row counts as unmodified since the last sync, so
                        ' ModifiedDateTime is cleared and the sync time becomes the current
                        ' minute.
                        If RecordInSync = True Then
                            vSQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            vSQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            vSQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            vSQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", vModel.LastSyncDateTime))
                        End If

                        ' The update matches on ContactTagID and also sets it to the same value,
                        ' so the key never changes.
                        Await vSQLUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQLUpdate)
                        Return vReply
                    End Try
                Else
                    Try
                        vSQLInsert.Parameters.Clear()
                        vSQLInsert.Parameters.AddWithValue("@ContactTagID", vModel.ContactTagID.ToString)
                        vSQLInsert.Parameters.AddWithValue("@ContactTagDsc", vModel.ContactTagDsc)
                        vSQLInsert.Parameters.AddWithValue("@ContactTag", vModel.ContactTag)
                        vSQLInsert.Parameters.AddWithValue("@ContactTagColour", vModel.ContactTagColour)
                        vSQLInsert.Parameters.AddWithValue("@ContactTagType", vModel.ContactTagType)
                        vSQLInsert.Parameters.AddWithValue("@Archive", vModel.Archive)
                        ' Uses the same timestamp rule as the update branch, so a row gets the
                        ' same stamps whether it is new or existing.
                        If RecordInSync = True Then
                            vSQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            vSQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            vSQLInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            vSQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", vModel.LastSyncDateTime))
                        End If
                        Await vSQLInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQLInsert)
                        ' Exit For ends the loop at the first failed insert, and the reply carries
                        ' that error after Finally runs.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything outside the per-command handlers and records the connection string
            ' in place of a command text.
            vReply.Success = False
            vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            vReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the reused
            ' commands are always disposed.
            vSQLSelect.Dispose()
            vSQLUpdate.Dispose()
            vSQLInsert.Dispose()
        End Try

        Return vReply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row. False only sets RecordDeleted = 1, which keeps the row
    ''' but hides it from both lookups, since they filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteContactTagToSyncAsync(RecordInSync As Boolean, ContactTagID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not vValidateResult.Success Then Return vValidateResult.ToServerReplyContext

        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"
        Dim vReply As New ServerReplyContext
        If RecordInSync Then
            Using vSQL As New SqliteCommand("Delete from " & vTableName & " where [ContactTagID] = @ContactTagID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    vSQL.Parameters.AddWithValue("@ContactTagID", ContactTagID.ToString)
                    Await vSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' Errors are recorded in the reply and not thrown, so callers must check
                    ' Success.
                    vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
                End Try
            End Using
        Else
            Using vSQL As New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [ContactTagID] = @ContactTagID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try

                    vSQL.Parameters.AddWithValue("@ContactTagID", ContactTagID.ToString)
                    Await vSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
                End Try
            End Using
        End If

        Return vReply
    End Function

    ''' <summary>
    ''' Builds a list of quoted IDs, such as two Guids becoming 'g1','g2', and applies one delete or
    ''' flag statement to all of them at once. An empty list produces "In ()", which SQLite accepts
    ''' and which matches no rows.
    ''' </summary>
    Public Async Function DeleteContactTagListToSyncAsync(RecordInSync As Boolean, syncContactTagIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not vValidateResult.Success Then Return vValidateResult.ToServerReplyContext

        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"
        Dim vIDList As String = ""
        For Each vID In syncContactTagIDGuids
            ' A comma goes before every ID except the first, so the list never starts or ends with
            ' one.
            If vIDList <> "" Then vIDList += ","
            vIDList += "'" & vID.ToString & "'"
        Next

        Dim vReply As New ServerReplyContext
        If RecordInSync Then
            Using vSQL As New SqliteCommand("Delete from " & vTableName & " where [ContactTagID] In (" & vIDList & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await vSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
                End Try
            End Using
        Else
            Using vSQL As New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [ContactTagID] In (" & vIDList & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
                Try
                    Await vSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
                End Try
            End Using
        End If

        Return vReply
    End Function

    ''' <summary>
    ''' Predicate must be an SQL condition on this table's columns. It is wrapped in parentheses so
    ''' that an OR inside it cannot bypass the RecordDeleted filter.
    ''' </summary>
    Public Async Function ContactTagLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactTagModel))
        Dim vReply As New ServerLKModelListReplyContext(Of LKContactTagModel)
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"
        If vValidateResult.Success Then
            Dim vSQLFragment As String = ""
            ' A non-empty sort order from the base class must be a complete "order by" clause,
            ' because it is appended verbatim.
            Dim vSortOrder As String = GetLookupListSortOrder()
            If (vSortOrder = "") Then vSortOrder = "order by " & vTableName & ".ContactTagDsc"
            vSQLFragment = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate on the master table this gives "Select * from
                ' tblContactTagMaster where tblContactTagMaster.RecordDeleted = 0 order by
                ' tblContactTagMaster.ContactTagDsc".
                vSQLFragment += " where " & vTableName & ".RecordDeleted = 0 " & vSortOrder
            Else
                vSQLFragment += " where (" & Predicate & ") and " & vTableName & ".RecordDeleted = 0 " & vSortOrder
            End If
            Using vSQL As New SqliteCommand(vSQLFragment, LocalDatabase.LocalDatabaseConnection)
                Try
                    vSQL.CommandType = CommandType.Text
                    Using vsdr = Await vSQL.ExecuteReaderAsync()
                        While vsdr.Read
                            ' Each row becomes a model through ReadLookup, so a row with non-Guid
                            ' ID text throws and ends the read inside the catch.
                            vReply.ModelList.Add(ReadLookup(vsdr))
                        End While
                    End Using
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
                End Try
            End Using
        Else
            ' A validation failure skips the query and returns an empty list with the validator's
            ' error.
            vReply.Success = False
            vReply.ErrorContext = vValidateResult.ErrorContext
        End If

        Return vReply

    End Function

    ''' <summary>
    ''' Model stays unset when no row with RecordDeleted 0 matches the ID, so callers must check it
    ''' as well as Success.
    ''' </summary>
    Public Async Function ContactTagLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactTagModel))
        Dim vValidateResult = ValidateLocalTable(UseMasterDatabase)
        If Not vValidateResult.Success Then
            Return New ServerLKModelReplyContext(Of LKContactTagModel) With {.Success = False, .ErrorContext = vValidateResult.ErrorContext}
        End If

        Dim vTableName As String = "tblContactTag"
        If UseMasterDatabase = True Then vTableName += "Master"
        Dim vReply As New ServerLKModelReplyContext(Of LKContactTagModel)
        ' String.Format puts the Guid text into the quoted '{0}' slot, and the table-qualified
        ' RecordDeleted filter follows it.
        Using vSQL As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactTagID = '{0}' and " & vTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
            Try
                Using vSDR = Await vSQL.ExecuteReaderAsync()
                    While vSDR.Read
                        ' The loop keeps the last row read, but the primary key allows only one.
                        vReply.Model = ReadLookup(vSDR)
                    End While
                End Using
            Catch ex As Exception
                vReply.Success = False
                vReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                vReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(vSQL)
            End Try
        End Using
        Return vReply
    End Function
#End Region
End Class
