' Reads and writes prospectus records along two paths: remote calls through the base class's
' GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync, and a local SQLite table named
' tblProspectus, or tblProspectusMaster when the master flag is set. Every local method first
' calls ValidateLocalTable, which rebuilds the table when its version in tblSyncTables is not 2.
' It records the validated name in LocalDatabase.ValidatedObjectList so later calls skip the
' check. The sync methods insert, update or delete rows, and RecordInSync chooses between marking
' a row as matching the server and recording a local change or soft delete. The lookup methods
' read rows with RecordDeleted = 0 through ReadLookup into LKProspectusModel.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic

Public Class ProspectusProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the base constructor first and then stores the key; the parameterless overload leaves
    ''' APIKey as the base class sets it.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already current and False when this call dropped and
    ''' recreated it; GetProspectusToSyncAsync passes that flag on to GetToSyncAsync. Success False
    ''' carries the failing step's error. Once the name is in ValidatedObjectList, the method
    ''' returns True without touching the database.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim replyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"
        If Not LocalDatabase.ValidatedObjectList.Contains(tn) Then
            ' The Insert and Update of tblSyncTables below also write the literal 2, so a schema
            ' change must raise this number and both statements together.
            Dim requiredVersion As Integer = 2

            Dim versionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tn)
            If Not versionNo.Success Then
                ' The integer reply is turned into a Boolean reply holding False, so its failure
                ' state passes through to the caller.
                replyContext = versionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return replyContext
            End If
            Dim tExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tn)
            ' tExists is already a Boolean reply context, so its failure is returned as it is.
            If Not tExists.Success Then Return tExists

            ' Either a version mismatch or a missing table forces a rebuild. For example, version
            ' 1 with the table present leads to drop, create, index and a version update. Version
            ' -1 with no table leads to create, index and a version insert. Version 2 with no
            ' table leads to create, index and an update that keeps 2.
            If versionNo.ReplyObject <> requiredVersion OrElse Not tExists.ReplyObject Then
                'Rebuild the table...

                If tExists.ReplyObject Then
                    ' Dropping the table discards every cached row, so after a rebuild the table
                    ' is empty.
                    Dim response As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tn & "")
                    If Not response.Success Then
                        replyContext.Success = False
                        replyContext.ErrorContext = response.ErrorContext
                        Return replyContext
                    End If
                End If

                Dim sb As New Global.System.Text.StringBuilder
                ' Prospectus and ServiceType hold Guids as text. The sync methods write them with
                ' Guid.ToString, and ReadLookup reads them back with Guid.Parse.
                sb.AppendLine("CREATE TABLE " & tn & "(")
                sb.AppendLine("  [Prospectus] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [ProspectusDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
                sb.AppendLine("  [Publish] [bit]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim createResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createResponse.Success Then
                    replyContext.Success = False
                    replyContext.ErrorContext = createResponse.ErrorContext
                    Return replyContext
                End If

                sb = New Global.System.Text.StringBuilder
                ' The index serves the ServiceType filter used by
                ' ProspectusLookupByServiceTypeAsync.
                sb.AppendLine("CREATE INDEX " & tn & "_ServiceType On " & tn & " (ServiceType)")
                createResponse = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not createResponse.Success Then
                    replyContext.Success = False
                    replyContext.ErrorContext = createResponse.ErrorContext
                    Return replyContext
                End If

                ' A version of -1 takes the insert branch, which adds a new tblSyncTables row; any
                ' other mismatched number takes the update branch, which changes the existing row.
                If versionNo.ReplyObject = -1 Then
                    createResponse = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tn & "',2)")
                    If Not createResponse.Success Then
                        replyContext.Success = False
                        replyContext.ErrorContext = createResponse.ErrorContext
                        Return replyContext
                    End If
                Else
                    createResponse = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=2 where TableName = '" & tn & "'")
                    If Not createResponse.Success Then
                        replyContext.Success = False
                        replyContext.ErrorContext = createResponse.ErrorContext
                        Return replyContext
                    End If
                End If

                ' Marks this call as having rebuilt the table, while Success stays True.
                replyContext.ReplyObject = False

            End If

            ' Reached only if every earlier step succeeded, because each failure returns before
            ' this point; a failed validation is therefore tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add(If(tn, ""))

        End If

        Return replyContext
    End Function

    ''' <summary>
    ''' Reads the current row of a reader positioned by the caller. Guid.Parse throws if a key
    ''' column does not hold Guid text, and CBool turns the stored bit values into Boolean.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKProspectusModel
        Dim record As New LKProspectusModel With {
            .Prospectus = Guid.Parse(CType(sdr("Prospectus"), String)),
            .ProspectusDsc = CType(sdr("ProspectusDsc"), String),
            .ServiceType = Guid.Parse(CType(sdr("ServiceType"), String)),
            .Publish = CBool(sdr("Publish")),
            .Archive = CBool(sdr("Archive"))}
        Return record
    End Function

    ''' <summary>
    ''' Returns a bare select with no where clause; every lookup method appends its own filter and
    ''' RecordDeleted test to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"
        Return "Select * from " & tn & ""
    End Function

    Public Async Function SelectItemsByCentreAsync(CentreID As Guid, LanguageCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectItemsByCentreModel))

        ' Guid interpolation uses the default hyphenated form. LanguageCode is URL-escaped, and
        ' Nothing is sent as an empty value.
        Dim cmd As String = $"CentreID={CentreID}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
        ' The base call receives the route, the query string and the UseMaster flag; how it builds
        ' the request is handled there.
        Return Await MyBase.GetListAsync(Of Prospectus_SelectItemsByCentreModel)("Prospectus/SelectItemsByCentreAsync", cmd, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function SelectItemsBySchoolAsync(SchoolID As Guid, LanguageCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectItemsBySchoolModel))

        Dim cmd As String = $"SchoolID={SchoolID}&LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}"
        Return Await MyBase.GetListAsync(Of Prospectus_SelectItemsBySchoolModel)("Prospectus/SelectItemsBySchoolAsync", cmd, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetProspectusListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

        ' Booleans interpolate as True or False and integers in plain digits, so the base call
        ' gets, for example, IncludeArchive=False&Offset=0&Take=50.
        Dim cmd As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of ProspectusModel)("Prospectus/GetProspectusListAsync", cmd, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetProspectusAsync(Prospectus As Guid, ProspectusDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ProspectusModel))

        Dim cmd As String = $"Prospectus={Prospectus}&ProspectusDependantsMask={ProspectusDependantsMask}"
        ' The single-item call uses the bare route Prospectus, while each list call names its
        ' action in the route.
        Return Await MyBase.GetAsync(Of ProspectusModel)("Prospectus", cmd, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetProspectusByServiceTypeAsync(ServiceType As Guid, ProspectusDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusModel))

        Dim cmd As String = $"ServiceType={ServiceType}&ProspectusDependantsMask={ProspectusDependantsMask}"
        Return Await MyBase.GetListAsync(Of ProspectusModel)("Prospectus/GetProspectusByServiceTypeAsync", cmd, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function UpdateProspectusAsync(ProspectusModel As ProspectusModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim response As ServerReplyContext = Await MyBase.UpdateAsync(Of ProspectusModel)("Prospectus", ProspectusModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges is called only after a successful server update; on failure this method
        ' returns the model without calling it.
        If response.Success Then ProspectusModel.AcceptAllChanges()
        Return response

    End Function

    Public Async Function GetProspectusToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncProspectusModel))

        Dim valResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If valResponse.Success Then
            ' valResponse.ReplyObject tells GetToSyncAsync whether the local table was already
            ' current (True) or has just been rebuilt (False).
            Return Await GetToSyncAsync(Of syncProspectusModel)("Prospectus", valResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim response As New ServerLKModelListReplyContext(Of syncProspectusModel)
            ' No sync request is made when validation fails; the empty list reply carries the
            ' validation error.
            response.SetError(valResponse.ErrorContext)
            Return response
        End If

    End Function

    Public Async Function UpdateProspectusToSyncAsync(RecordInSync As Boolean, syncProspectusModel As syncProspectusModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so that both entry points share the same
        ' upsert logic.
        Return Await UpdateProspectusListToSyncAsync(RecordInSync, New List(Of syncProspectusModel) From {syncProspectusModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model in list order, reusing the three commands built once below and clearing
    ''' their parameters for each row. Processing stops at the first failing row. No transaction is
    ''' opened here, so rows written before that failure stay in the table.
    ''' </summary>
    Public Async Function UpdateProspectusListToSyncAsync(RecordInSync As Boolean, syncProspectusModels As List(Of syncProspectusModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim valResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valResponse.Success Then Return valResponse.ToServerReplyContext

        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        Dim cmdCheckExists As New SqliteCommand("Select [Prospectus] from " & tn & " where Prospectus = @Prospectus", LocalDatabaseConnection)
        cmdCheckExists.CommandType = Data.CommandType.Text

        ' Every column but RecordDeleted is assigned, so an update keeps a row's current
        ' RecordDeleted value.
        Dim cmdUpdate As New SqliteCommand("Update " & tn & " Set [Prospectus] = @Prospectus,[ProspectusDsc] = @ProspectusDsc,[ServiceType] = @ServiceType,[Publish] = @Publish,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Prospectus]= @Prospectus", LocalDatabaseConnection)
        cmdUpdate.CommandType = Data.CommandType.Text

        ' New rows always start with RecordDeleted = 0.
        Dim cmdInsert As New SqliteCommand("Insert into " & tn & "([Prospectus],[ProspectusDsc],[ServiceType],[Publish],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Prospectus,@ProspectusDsc,@ServiceType,@Publish,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabaseConnection)
        cmdInsert.CommandType = Data.CommandType.Text

        Dim replyContext As New ServerReplyContext

        Try

            For Each syncProspectusModel As syncProspectusModel In syncProspectusModels

                Dim RecordExists As Boolean = False
                ' For a new database the existence check is skipped and every model goes to the
                ' insert branch, so a key that appears twice in the list fails on the primary key
                ' at its second insert.
                If Not LocalDatabase.IsNewDatabase Then

                    cmdCheckExists.Parameters.Clear()
                    cmdCheckExists.Parameters.AddWithValue("@Prospectus", syncProspectusModel.Prospectus.ToString)

                    Try
                        Using sdr As SqliteDataReader = Await cmdCheckExists.ExecuteReaderAsync()
                            ' Any returned row marks the record as existing; the primary key
                            ' allows at most one.
                            While sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' The command's text and parameters, as documented by
                        ' DocumentSQLiteCommand, are attached to the error for diagnosis.
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdCheckExists)
                        Return replyContext
                    End Try

                End If

                If RecordExists Then
                    'Update...
                    cmdUpdate.Parameters.Clear()
                    Try
                        cmdUpdate.Parameters.AddWithValue("@Prospectus", syncProspectusModel.Prospectus.ToString)
                        cmdUpdate.Parameters.AddWithValue("@ProspectusDsc", syncProspectusModel.ProspectusDsc)
                        cmdUpdate.Parameters.AddWithValue("@ServiceType", syncProspectusModel.ServiceType.ToString)
                        cmdUpdate.Parameters.AddWithValue("@Publish", syncProspectusModel.Publish)
                        cmdUpdate.Parameters.AddWithValue("@Archive", syncProspectusModel.Archive)
                        ' When RecordInSync is True, ModifiedDateTime is cleared and
                        ' LastSyncDateTime becomes the current time, marking the row as matching
                        ' the server. When it is False, ModifiedDateTime becomes the current time
                        ' to flag a local change, and the model's own LastSyncDateTime is kept.
                        ' Times are stored to the minute, so 14:05:59 is saved as 14:05.
                        If RecordInSync Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncProspectusModel.LastSyncDateTime))
                        End If
                        Await cmdUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        Return replyContext
                    End Try

                Else
                    'Insert...
                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@Prospectus", syncProspectusModel.Prospectus.ToString)
                        cmdInsert.Parameters.AddWithValue("@ProspectusDsc", syncProspectusModel.ProspectusDsc)
                        cmdInsert.Parameters.AddWithValue("@ServiceType", syncProspectusModel.ServiceType.ToString)
                        cmdInsert.Parameters.AddWithValue("@Publish", syncProspectusModel.Publish)
                        cmdInsert.Parameters.AddWithValue("@Archive", syncProspectusModel.Archive)
                        ' Follows the same RecordInSync rule as the update branch, so inserted and
                        ' updated rows carry the same timestamps.
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncProspectusModel.LastSyncDateTime))
                        End If
                        Await cmdInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                        ' Unlike the check and update branches, this leaves the loop rather than
                        ' returning; control reaches the Return at the end with the error already
                        ' set, so the caller sees the same result.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' Handles failures outside the inner Try blocks, such as enumerating a Nothing list.
            ' No single command applies here, so the connection's data source is recorded instead.
            replyContext.Success = False
            replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            replyContext.ErrorContext.AdditionalInformation = "Data Source : " & LocalDatabaseConnection.DataSource
        Finally
            ' Runs on every path out of the Try, including the early Returns inside the loop, so
            ' all three commands are disposed.
            cmdCheckExists.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        Return replyContext

    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed. Otherwise RecordDeleted is set to 1, which
    ''' keeps the row in the table but hides it from every lookup. A Guid with no matching row
    ''' changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteProspectusToSyncAsync(RecordInSync As Boolean, Prospectus As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim valResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valResponse.Success Then Return valResponse.ToServerReplyContext

        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        Dim replyContext As New ServerReplyContext

        If RecordInSync Then

            ' Disposal is handled by Using here, and an error is recorded in replyContext instead
            ' of being thrown.
            Using cmdDelete As New SqliteCommand("Delete from " & tn & " where [Prospectus] = @Prospectus", LocalDatabaseConnection)
                cmdDelete.CommandType = Data.CommandType.Text
                Try
                    cmdDelete.Parameters.AddWithValue("@Prospectus", Prospectus.ToString)
                    Await cmdDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        Else

            ' The soft delete leaves ModifiedDateTime and LastSyncDateTime as they are.
            Using cmdDelete As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [Prospectus] = @Prospectus", LocalDatabaseConnection)
                cmdDelete.CommandType = Data.CommandType.Text
                Try
                    cmdDelete.Parameters.AddWithValue("@Prospectus", Prospectus.ToString)
                    Await cmdDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Applies the same hard-or-soft delete rule as DeleteProspectusToSyncAsync, but to every Guid
    ''' in the list with a single statement.
    ''' </summary>
    Public Async Function DeleteProspectusListToSyncAsync(RecordInSync As Boolean, syncProspectusGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim valResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not valResponse.Success Then Return valResponse.ToServerReplyContext

        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        ' Builds a quoted, comma-separated list for the IN clause; two Guids a and b give 'a','b'.
        ' Guid.ToString uses the same hyphenated text the sync methods store, so the values match
        ' the key column.
        Dim guidSet As String = ""
        For Each gid As Guid In syncProspectusGuids
            If guidSet <> "" Then guidSet &= ","
            guidSet &= "'" & gid.ToString & "'"
        Next

        Dim replyContext As New ServerReplyContext

        If RecordInSync Then

            ' The Guids are already embedded in the statement text, so this command adds no
            ' parameters.
            Using cmdDelete As New SqliteCommand("Delete from " & tn & " where [Prospectus] In (" & guidSet & ")", LocalDatabaseConnection)
                cmdDelete.CommandType = Data.CommandType.Text
                Try
                    Await cmdDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        Else

            Using cmdDelete As New SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [Prospectus] In (" & guidSet & ")", LocalDatabaseConnection)
                cmdDelete.CommandType = Data.CommandType.Text
                Try
                    Await cmdDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Predicate is placed in the where clause as written, in parentheses, and combined with
    ''' RecordDeleted = 0. For example, Predicate "Publish = 1" produces Select * from tblProspectus
    ''' where (Publish = 1) and tblProspectus.RecordDeleted = 0 order by
    ''' tblProspectus.ProspectusDsc. On a read error the list holds the rows read before the
    ''' failure.
    ''' </summary>
    Public Async Function ProspectusLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKProspectusModel))

        Dim replyContext As New ServerLKModelListReplyContext(Of LKProspectusModel)
        Dim responseData As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        If responseData.Success Then

            Dim sql As String = ""
            Dim orderSQL As String = GetLookupListSortOrder()

            ' GetLookupListSortOrder must return a complete order by clause or an empty string,
            ' because its result is appended directly; empty falls back to sorting by description.
            If orderSQL = "" Then orderSQL = "order by " & tn & ".ProspectusDsc"

            sql = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                sql &= " where " & tn & ".RecordDeleted = 0 " & orderSQL
            Else
                sql &= " where (" & Predicate & ") and " & tn & ".RecordDeleted = 0 " & orderSQL
            End If

            Using cmd As New SqliteCommand(sql, LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            replyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
                ' Returns from inside the Using whether or not the read failed, so the Return at
                ' the end is reached only after a validation failure.
                Return replyContext
            End Using

        Else
            replyContext.Success = False
            replyContext.ErrorContext = responseData.ErrorContext
        End If

        Return replyContext

    End Function


    ''' <summary>
    ''' Model stays unset when no row matches the Guid or the row is soft-deleted, and Success is
    ''' still reported. The primary key means the loop assigns Model at most once.
    ''' </summary>
    Public Async Function ProspectusLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKProspectusModel))

        Dim replyContext As ServerLKModelReplyContext(Of LKProspectusModel)
        Dim responseData As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not responseData.Success Then Return New ServerLKModelReplyContext(Of LKProspectusModel) With {.Success = False, .ErrorContext = responseData.ErrorContext}

        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        replyContext = New ServerLKModelReplyContext(Of LKProspectusModel)

        ' LookupSQL contains no braces, so String.Format replaces only {0}, with the Guid in its
        ' hyphenated text form.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Prospectus = '{0}' and " & tn & ".RecordDeleted=0 ", ID.ToString), LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    While sdr.Read
                        replyContext.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                replyContext.Success = False
                replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return replyContext
            End Try
        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' Returns a ServerModelListReplyContext rather than the LK list reply used by
    ''' ProspectusLookupAsync. The default sort here is by ProspectusDsc without a table prefix.
    ''' </summary>
    Public Async Function ProspectusLookupByServiceTypeAsync(ServiceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusModel))

        Dim replyContext As New ServerModelListReplyContext(Of LKProspectusModel)
        Dim responseData As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim tn As String = "tblProspectus"
        If UseMasterDatabase Then tn &= "Master"

        If responseData.Success Then

            Dim sql As String = ""
            Dim OrderSQL As String = GetLookupListSortOrder()

            If OrderSQL = "" Then OrderSQL = "order by ProspectusDsc"
            sql = LookupSQL(UseMasterDatabase)
            sql &= " where ServiceType = '{0}' and " & tn & ".RecordDeleted=0 " & OrderSQL
            ' The whole statement, including any sort order text, passes through String.Format,
            ' and {0} becomes the ServiceType Guid in hyphenated form, matching the stored text.
            Using cmd As New SqliteCommand(String.Format(sql, ServiceType), LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            replyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return replyContext
                End Try
            End Using

        Else
            ' Validation failures are copied onto the reply, and no query is run.
            replyContext.Success = False
            replyContext.ErrorContext = responseData.ErrorContext
        End If

        Return replyContext

    End Function

End Class
