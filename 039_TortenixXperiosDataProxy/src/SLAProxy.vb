' Gives SLA records two data paths: remote calls through the base proxy's generic helpers, which
' take a route such as "SLA/GetSLAModelList" and a query-string predicate, and local SQLite work
' on tblSLA or tblSLAMaster, chosen by UseMasterDatabase. ValidateLocalTable makes sure the local
' table exists at schema version 3, rebuilding it otherwise. The sync methods then upsert,
' hard-delete or soft-delete local rows inside a transaction. The lookup methods join tblContact
' and turn each row into an LKSLAModel through ReadLookup. Remote update methods call
' AcceptAllChanges on the models only after the server reports success.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports System.Text.Json
Imports Tortenix.Xperios.Core

''' <summary>
''' Local methods read UseMasterDatabase each time they run, so changing it on an existing instance
''' switches later calls between tblSLA and tblSLAMaster.
''' </summary>
Public Class SLAProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, APIKey and UseUnauthorisedAPIService keep the base class
    ''' defaults.
    ''' </summary>
    Public Sub New()
    End Sub

    'The APIKey can be omitted here as this should in theory only be called by an authorised service so will have the APIKey set
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only
        ' overload below, so the two constructors differ when called with just their first
        ' argument.
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any key comes from the base class.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Replies True when the table already exists at the current version. It replies False after
    ''' dropping and recreating the table, and sets Success False on the first failing step. For
    ''' example, with a stored version of 2 and the table present, the table is dropped, each create
    ''' statement runs, and the reply is False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Resolves to "tblSLA", or to "tblSLAMaster" when UseMasterDatabase is set; the local
        ' methods below repeat this pattern.
        Dim TableName As String =
            "tblSLA" &
            If(UseMasterDatabase, "Master", "")

        Using conn As New DatabaseConnection
            ' Changing this number makes every local copy whose stored version differs get dropped
            ' and recreated on its next validation, which discards its local rows.
            Dim cVersionNo As Integer = 3
            Dim lvn = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If Not lvn.Success Then
                ' A failed version lookup ends validation at once, converted to this reply type
                ' with False as the reply object.
                Return lvn.AsServerObjectReplyContext(False)
            End If

            Dim rcTableExists = LocalDatabase.TableExists(TableName, conn.Connection)
            If Not rcTableExists.Success Then
                ' Already a Boolean reply, so its failure is passed back unchanged.
                Return rcTableExists
            End If

            ' Rebuilds when either check fails: a version mismatch triggers it even if the table
            ' exists, and a missing table triggers it even if the version matches.
            If lvn.ReplyObject <> cVersionNo OrElse Not rcTableExists.ReplyObject Then
                ' Drop only when the table is present, so a missing table goes straight to
                ' creation.
                If rcTableExists.ReplyObject Then
                    Dim SQLDrop = "Drop table " & TableName & ""
                    Dim dropResult = LocalDatabase.ExecuteLocalSQL(SQLDrop, conn.Connection)
                    If Not dropResult.Success Then
                        rc.Success = False
                        rc.ErrorContext = dropResult.ErrorContext
                        Return rc
                    End If
                End If

                ' Runs the create statements in the order returned and stops at the first one that
                ' fails, returning its error context.
                Dim SQLs = SLAModel.GetCreateSQLite(UseMasterDatabase)
                For Each SQL In SQLs
                    Dim createResult = LocalDatabase.ExecuteLocalSQL(SQL, conn.Connection)
                    If Not createResult.Success Then
                        rc.Success = False
                        rc.ErrorContext = createResult.ErrorContext
                        Return rc
                    End If
                Next

                ' False tells the caller the table was just created rather than found current.
                rc.ReplyObject = False
            End If
        End Using

        Return rc

    End Function

    ''' <summary>
    ''' Reads columns by name, so every name here must appear in the LookupSQL select list. Guid
    ''' columns are stored as text and parsed, so a malformed value throws to the caller's catch
    ''' block. Nullable columns go through ReadSQLiteNullable with a type name; the remaining fields
    ''' are assigned straight from the reader's object values by implicit conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSLAModel
        Dim m As New LKSLAModel With {
                            .SLA = Guid.Parse(sdr("SLA")),
                            .ContactID = Guid.Parse(sdr("ContactID")),
                            .AcademicYear = Guid.Parse(sdr("AcademicYear")),
                            .AgreementDate = sdr("AgreementDate"),
                            .AgreementSigned = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("AgreementSigned"), "DateTime"),
                            .SignedBy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SignedBy"), "Guid"),
                            .PONumber = sdr("PONumber"),
                            .Status = sdr("Status"),
                            .LastEmailNotification = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastEmailNotification"), "DateTime"),
                            .Archive = sdr("Archive"),
                            .ContactName = sdr("ContactName")
            }
        Return m
    End Function

    ''' <summary>
    ''' Has no where or order clause, so callers append their own. The inner join leaves out SLA
    ''' rows whose ContactID has no matching tblContact row. The tblSLA text is passed to
    ''' TransformLookupSQL together with UseMasterDatabase.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim SQL = "select tblSLA.SLA,
			tblSLA.ContactID,
			tblSLA.AcademicYear,
			tblSLA.AgreementDate,
			tblSLA.AgreementSigned,
			tblSLA.SignedBy,
			tblSLA.PONumber,
			tblSLA.Status,
			tblSLA.LastEmailNotification,
			tblSLA.Archive,
			tblContact.ContactName
			from tblSLA
			inner join tblContact on tblContact.ContactID=tblSLA.ContactID
		"
        Return TransformLookupSQL(SQL, UseMasterDatabase)
    End Function


    ''' <summary>
    ''' The predicate becomes a query string such as "SLA=" followed by the Guid in its default
    ''' hyphenated form; the route names the server endpoint.
    ''' </summary>
    Public Async Function CreateHistoryBySLAAsync(ByVal SLA As Guid) As Task(Of ServerModelListReplyContext(Of SLA_CreateHistoryBySLAModel))
        Dim Predicate As String = $"SLA={SLA}"
        Return Await GetModelListAsync(Of SLA_CreateHistoryBySLAModel)("SLA/CreateHistoryBySLA", Predicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern as the other remote list calls: one Guid key becomes the query string for its
    ''' own endpoint.
    ''' </summary>
    Public Async Function GetSLAModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of SLAModel))

        Dim Predicate As String = $"AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of SLAModel)("SLA/GetSLAModelListByAcademicYear", Predicate).ConfigureAwait(False)

    End Function


    Public Async Function GetSLAModelListByContactIDAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SLAModel))

        Dim Predicate As String = $"ContactID={ContactID}"
        Return Await GetModelListAsync(Of SLAModel)("SLA/GetSLAModelListByContactID", Predicate).ConfigureAwait(False)

    End Function


    Public Async Function GetSLAModelListBySignedByAsync(ByVal SignedBy As Guid) As Task(Of ServerModelListReplyContext(Of SLAModel))

        Dim Predicate As String = $"SignedBy={SignedBy}"
        Return Await GetModelListAsync(Of SLAModel)("SLA/GetSLAModelListBySignedBy", Predicate).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only on success, so after a failed call the model keeps its change
    ''' tracking and can be sent again.
    ''' </summary>
    Public Async Function UpdateSLAModelAsync(ByVal SLAModel As SLAModel) As Task(Of ServerReplyContext)

        Dim rc = Await UpdateModelAsync(Of SLAModel)("SLA", SLAModel).ConfigureAwait(False)
        If rc.Success Then
            SLAModel.AcceptAllChanges()
        End If

        Return rc

    End Function


    ''' <summary>
    ''' An empty list returns a fresh reply without any call, and a Nothing list throws at Count.
    ''' Only added, modified or deleted models are sent, so if none changed an empty list still goes
    ''' to the server. Or evaluates both conditions for every model.
    ''' </summary>
    Public Async Function UpdateSLAModelListAsync(ByVal SLAModels As List(Of SLAModel)) As Task(Of ServerReplyContext)
        If SLAModels.Count > 0 Then
            Dim tl = SLAModels.Where(Function(m) m.IsAddedOrModified() = True Or m.IsDeleted = True).ToList()
            Dim rc = Await UpdateModelListAsync(Of SLAModel)("SLA", tl).ConfigureAwait(False)
            If rc.Success Then
                For Each m In tl
                    m.AcceptAllChanges()
                Next
            End If
            Return rc
        End If
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Passes the paging window (Offset, Take) and the sync scoping values straight to the base
    ''' helper for the "SLA" route.
    ''' </summary>
    Public Async Function GetSLAToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SLAModel))
        Dim rc = Await GetToSyncAsync(Of SLAModel)("SLA", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return rc
    End Function


    ''' <summary>
    ''' Wraps the single model in a list so both entry points share the one transactional upsert
    ''' path.
    ''' </summary>
    Public Async Function UpdateSLAToSyncAsync(RecordInSync As Boolean, SLAModel As SLAModel) As Task(Of ServerReplyContext)
        Return Await UpdateSLAListToSyncAsync(RecordInSync, New List(Of SLAModel) From {SLAModel})

    End Function


    ''' <summary>
    ''' Upserts each model into the local table. An existing SLA key is updated, and anything else
    ''' is inserted with RecordDeleted 0. With RecordInSync, ModifiedDateTime is cleared and
    ''' LastSyncDateTime set to now. Without it, ModifiedDateTime is set to now and the model's own
    ''' LastSyncDateTime is kept, marking the row as locally changed.
    ''' </summary>
    Public Async Function UpdateSLAListToSyncAsync(RecordInSync As Boolean, SLAModels As List(Of SLAModel)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext
        Dim TableName As String =
            "tblSLA" &
            If(UseMasterDatabase, "Master", "")

        Using conn As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so locks are
            ' taken at the first read or write rather than at the start.
            Using ts = conn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, which is why each
                ' iteration clears parameters before adding them again.
                Dim cmdSelect As New SqliteCommand("Select [SLA] from " & TableName & " where SLA = @SLA", conn.Connection, ts)
                cmdSelect.CommandType = CommandType.Text
                ' RecordDeleted is not in the set list, so updating a soft-deleted row leaves it
                ' flagged as deleted.
                Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [SLA] = @SLA,[ContactID] = @ContactID,[AcademicYear] = @AcademicYear,[AgreementDate] = @AgreementDate,[AgreementSigned] = @AgreementSigned,[SignedBy] = @SignedBy,[PONumber] = @PONumber,[Status] = @Status,[LastEmailNotification] = @LastEmailNotification,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SLA]= @SLA", conn.Connection, ts)
                cmdUpdate.CommandType = CommandType.Text
                ' RecordDeleted is written as a literal 0, so a newly inserted row is always
                ' visible to the lookups.
                Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([SLA],[ContactID],[AcademicYear],[AgreementDate],[AgreementSigned],[SignedBy],[PONumber],[Status],[LastEmailNotification],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SLA,@ContactID,@AcademicYear,@AgreementDate,@AgreementSigned,@SignedBy,@PONumber,@Status,@LastEmailNotification,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, ts)
                cmdInsert.CommandType = CommandType.Text

                Try
                    For Each m In SLAModels
                        Dim Exists As Boolean = False
                        cmdSelect.Parameters.Clear()
                        ' Guids are bound as text to match how they are stored and how ReadLookup
                        ' parses them back.
                        cmdSelect.Parameters.AddWithValue("@SLA", m.SLA.ToString)
                        Try
                            Using sdr = Await cmdSelect.ExecuteReaderAsync
                                ' Any returned row sets Exists; the loop also drains the reader
                                ' before it is disposed.
                                Do While sdr.Read
                                    Exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return rc
                        End Try
                        If Exists Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@SLA", m.SLA.ToString)
                                cmdUpdate.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                                cmdUpdate.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                                ' ToLocalTime treats an Unspecified-kind value as UTC and leaves a
                                ' Local-kind value as is. The fixed "yyyy-MM-dd HH:mm:ss.fff" text
                                ' sorts in the same order as the times it holds.
                                cmdUpdate.Parameters.AddWithValue("@AgreementDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AgreementDate.ToLocalTime))
                                cmdUpdate.Parameters.AddWithValue("@AgreementSigned", CoreFunctions.SetSQLiteNullable(m.AgreementSigned, "DateTime"))
                                cmdUpdate.Parameters.AddWithValue("@SignedBy", CoreFunctions.SetSQLiteNullable(m.SignedBy, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@PONumber", m.PONumber)
                                cmdUpdate.Parameters.AddWithValue("@Status", m.Status)
                                cmdUpdate.Parameters.AddWithValue("@LastEmailNotification", CoreFunctions.SetSQLiteNullable(m.LastEmailNotification, "DateTime"))
                                cmdUpdate.Parameters.AddWithValue("@Archive", m.Archive)
                                ' This choice decides whether the row is recorded as matching the
                                ' server or as carrying a local change.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's LastSyncDateTime is formatted as is, without the
                                    ' ToLocalTime conversion applied to AgreementDate.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return rc
                            End Try
                        Else
                            ' Mirrors the update branch parameter for parameter, so a column
                            ' change must be made in both.
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@SLA", m.SLA.ToString)
                                cmdInsert.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)
                                cmdInsert.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                                cmdInsert.Parameters.AddWithValue("@AgreementDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AgreementDate.ToLocalTime))
                                cmdInsert.Parameters.AddWithValue("@AgreementSigned", CoreFunctions.SetSQLiteNullable(m.AgreementSigned, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@SignedBy", CoreFunctions.SetSQLiteNullable(m.SignedBy, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@PONumber", m.PONumber)
                                cmdInsert.Parameters.AddWithValue("@Status", m.Status)
                                cmdInsert.Parameters.AddWithValue("@LastEmailNotification", CoreFunctions.SetSQLiteNullable(m.LastEmailNotification, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@Archive", m.Archive)
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return rc
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers and records the connection
                    ' string instead of a command.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return rc
                End Try
                ' The commit is reached only after a full pass; every failure returns before it,
                ' so the uncommitted transaction rolls back.
                ts.Commit()
            End Using
        End Using
        Return rc
    End Function


    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise RecordDeleted is set to 1, which
    ''' hides the row from the lookups because they all filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteSLAToSyncAsync(RecordInSync As Boolean, SLA As Guid) As Task(Of ServerReplyContext)

        'For sync only
        Dim rc As New ServerReplyContext
        Dim TableName As String =
            "tblSLA" &
            If(UseMasterDatabase, "Master", "")
        Using conn As New DatabaseConnection
            Using ts = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [SLA] = @SLA", conn.Connection, ts)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@SLA", SLA.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [SLA] = @SLA", conn.Connection, ts)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@SLA", SLA.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ts.Commit()
            End Using
        End Using
        Return rc
    End Function


    ''' <summary>
    ''' Joins the two keys with an ampersand into one query string for the endpoint.
    ''' </summary>
    Public Async Function SelectLatestReleaseBySchoolAsync(ByVal SchoolID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of SLA_SelectLatestReleaseBySchoolModel))
        Dim Predicate As String = $"SchoolID={SchoolID}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of SLA_SelectLatestReleaseBySchoolModel)("SLA/SelectLatestReleaseBySchool", Predicate).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Handles many keys in one statement, choosing a hard delete or a soft delete the same way as
    ''' DeleteSLAToSyncAsync.
    ''' </summary>
    Public Async Function DeleteSLAListToSyncAsync(RecordInSync As Boolean, syncSLAGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext
        Dim TableName As String =
            "tblSLA" &
            If(UseMasterDatabase, "Master", "")
        Dim Guider = ""

        ' Builds a quoted, comma-separated list; two Guids give 'g1','g2'. Guid.ToString yields
        ' only hex digits and hyphens, so the hand-added quotes need no escaping. An empty list
        ' gives In (), which SQLite accepts and which matches no rows.
        For Each g In syncSLAGuids
            If Guider <> "" Then Guider += ","
            Guider += "'" & g.ToString & "'"
        Next

        Using conn As New DatabaseConnection
            Using ts = conn.Connection.BeginTransaction(True)

                'For sync only, will hard delete the records
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [SLA] In (" & Guider & ")", conn.Connection, ts)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [SLA] In (" & Guider & ")", conn.Connection, ts)
                        cmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If

                ts.Commit()
            End Using
        End Using
        Return rc
    End Function


    ''' <summary>
    ''' Predicate is raw SQL. It is wrapped in parentheses so that an OR inside it cannot escape the
    ''' RecordDeleted filter appended after it.
    ''' </summary>
    Public Async Function SLALookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSLAModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKSLAModel)
        Dim returnList As New List(Of LKSLAModel)
        Dim SQL As String
        Dim TableName As String =
            "tblSLA" &
            If(UseMasterDatabase, "Master", "")
        SQL = ""
        ' A sort order returned by GetLookupListSortOrder takes priority over the ContactID
        ' default.
        Dim Sort As String = GetLookupListSortOrder()
        If Sort = "" Then Sort = "order by " + TableName + ".ContactID" 'If no sort field is specified then use the first primary field

        SQL = LookupSQL()

        If Predicate = "" Then
            SQL += " where " & TableName & ".RecordDeleted = 0 " & Sort 'Lookup lists do not recurse into the nested items
        Else
            SQL += " where (" + Predicate + ") and " & TableName & ".RecordDeleted = 0 " & Sort 'Lookup lists do not recurse into the nested items
        End If

        Using conn As New DatabaseConnection
            ' A read-only query, so it runs without a transaction.
            Using cmd As New SqliteCommand(SQL, conn.Connection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            returnList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is assigned only after every row is read, so a failure part way
                    ' through leaves it unassigned.
                    rc.ModelList = returnList
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return rc
    End Function


    ''' <summary>
    ''' Replies with Success and a Nothing model when no row matches; the reply fails only when the
    ''' underlying lookup fails.
    ''' </summary>
    Public Async Function SLALookupItemAsync(SLA As Guid) As Task(Of ServerLKModelReplyContext(Of LKSLAModel))
        Dim rc As New ServerLKModelReplyContext(Of LKSLAModel)
        Dim TableName As String = If(UseMasterDatabase, "tblSLAMaster", "tblSLA")
        Dim reply = Await SLALookupAsync(String.Format(TableName & ".SLA = '{0}'", SLA))
        If reply.Success Then
            rc.Model = reply.ModelList.FirstOrDefault
        Else
            rc.SetError(reply.ErrorContext, "")
        End If
        Return rc
    End Function


    ''' <summary>
    ''' Qualifies the column with the table name, and the wrapper adds nothing beyond the predicate.
    ''' </summary>
    Public Async Function SLALookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLAModel))
        Dim TableName As String = If(UseMasterDatabase, "tblSLAMaster", "tblSLA")

        Return Await SLALookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))

    End Function


    ''' <summary>
    ''' Qualifying ContactID is required because tblContact, joined in LookupSQL, also has a
    ''' ContactID column and an unqualified name would be ambiguous.
    ''' </summary>
    Public Async Function SLALookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLAModel))
        Dim TableName As String = If(UseMasterDatabase, "tblSLAMaster", "tblSLA")

        Return Await SLALookupAsync(String.Format("{0}.ContactID = '{1}'", TableName, ContactID))

    End Function


    ''' <summary>
    ''' Rows with a null SignedBy never match an equality test, so unsigned SLAs are never returned
    ''' here.
    ''' </summary>
    Public Async Function SLALookupBySignedByAsync(SignedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSLAModel))
        Dim TableName As String = If(UseMasterDatabase, "tblSLAMaster", "tblSLA")

        Return Await SLALookupAsync(String.Format("{0}.SignedBy = '{1}'", TableName, SignedBy))

    End Function

    ''' <summary>
    ''' Unlike SLALookupByAcademicYearAsync, this applies no sort order and adds rows directly to
    ''' rc.ModelList. Rows read before a failure stay in the list next to the error.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of LKSLAModel))
        Dim rc As New ServerModelListReplyContext(Of LKSLAModel)
        Dim SQL As String

        SQL = LookupSQL()
        SQL += $" where AcademicYear='{AcademicYear}' and tblSLA.RecordDeleted=0 "

        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, conn.Connection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            rc.ModelList.Add(SLAProxy.ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                End Try
            End Using
        End Using
        Return rc
    End Function


    ''' <summary>
    ''' Status is URL-escaped and a Nothing value becomes an empty string; the Guid key needs no
    ''' escaping.
    ''' </summary>
    Public Async Function SelectSLAHistoryBySchoolAsync(ByVal SchoolID As Guid, ByVal Status As String) As Task(Of ServerModelListReplyContext(Of SLA_SelectSLAHistoryBySchoolModel))
        Dim Predicate As String = $"SchoolID={SchoolID}&Status={Uri.EscapeDataString(If(Status, String.Empty))}"
        Return Await GetModelListAsync(Of SLA_SelectSLAHistoryBySchoolModel)("SLA/SelectSLAHistoryBySchool", Predicate).ConfigureAwait(False)
    End Function


    Public Async Function SelectSLASignOffsBySchoolAsync(ByVal SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of SLA_SelectSLASignOffsBySchoolModel))
        Dim Predicate As String = $"SchoolID={SchoolID}"
        Return Await GetModelListAsync(Of SLA_SelectSLASignOffsBySchoolModel)("SLA/SelectSLASignOffsBySchool", Predicate).ConfigureAwait(False)
    End Function


    Public Async Function SelectUnsignedByContactAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SLA_SelectUnsignedByContactModel))
        Dim Predicate As String = $"ContactID={ContactID}"
        Return Await GetModelListAsync(Of SLA_SelectUnsignedByContactModel)("SLA/SelectUnsignedByContact", Predicate).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Booleans go into the query string as True or False. Without arguments, the request asks for
    ''' up to 10000 rows from offset 0, with archived rows excluded.
    ''' </summary>
    Public Async Function GetSLAModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SLAModel))

        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of SLAModel)("SLA/GetSLAModelList", Predicate).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' Fetches one model by key through the base helper for the "SLA" route.
    ''' </summary>
    Public Async Function GetSLAModelAsync(SLA As Guid) As Task(Of ServerModelReplyContext(Of SLAModel))

        Return Await GetModelAsync(Of SLAModel)("SLA", $"SLA={SLA}").ConfigureAwait(False)

    End Function


End Class
