' Keeps a local SQLite table of pupil-school records in step with a remote service and reads it
' back as lookup models. ValidateLocalTable must run first: it rebuilds the table when the stored
' object version is not 2 or the table is missing. The ToSync methods then upsert or delete rows
' inside one transaction, stamping modification and sync times. The lookup methods build a SELECT
' from LookupSQL plus a predicate and map each row through ReadLookup. The model methods pass
' route names and query strings to the inherited service helpers. Every method recomputes the
' table name, adding the "Master" suffix when UseMasterDatabase is set, so the constructor's
' choice decides which table each call touches.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class PupilSchoolProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets the three inherited settings. Here UseUnauthorisedAPIService defaults to True, while
    ''' the overload below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Leaves APIKey unset, so only the inherited value, if any, applies to later service calls.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns True when the table already existed at the expected version. Returns False after
    ''' dropping and recreating it, which means any local rows are gone. Any failed step comes back
    ''' with Success False and its error context.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"

        Using conn As New DatabaseConnection
            ' The schema version this code expects; it is compared with the version recorded for
            ' the table in the local database.
            Dim ObjectVersionNo As Integer = 2
            Dim ReplyObjectVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If Not ReplyObjectVersionNo.Success Then
                Return (ReplyObjectVersionNo.AsServerObjectReplyContext(Of Boolean)(False))
            End If
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, conn.Connection)
            If Not TableExists.Success Then Return TableExists
            ' A version mismatch or a missing table leads to a rebuild. With version 1 stored and
            ' the table present, the table is dropped and recreated; with no table, only the
            ' create statements run.
            If ReplyObjectVersionNo.ReplyObject <> ObjectVersionNo OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject = True Then
                    ' The existing table is dropped so the create statements below never meet an
                    ' older definition of the same name.
                    Dim srcx As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, conn.Connection)
                    If Not srcx.Success Then
                        ret.Success = srcx.Success
                        ret.ErrorContext = srcx.ErrorContext
                        Return ret
                    End If
                End If
                ' The model supplies a list of statements for the chosen table. They run in order
                ' and stop at the first failure, so a failure can leave some statements applied.
                Dim PupilSchoolSQL As List(Of String) = PupilSchoolModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In PupilSchoolSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
                    If Not createReply.Success Then
                        ret.Success = createReply.Success
                        ret.ErrorContext = createReply.ErrorContext
                        Return ret
                    End If
                Next
                ' False tells the caller the table was recreated, not that validation failed;
                ' failures are signalled through Success.
                ret.ReplyObject = False
            End If
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Maps the reader's current row into a lookup model. PupilSchool and PupilID are parsed from
    ''' their text form, so these columns must hold GUID strings. SchoolID and EndDate go through
    ''' the nullable helper with a type name, so a NULL there is allowed.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPupilSchoolModel
        Return New LKPupilSchoolModel With {
                        .PupilSchool = Guid.Parse(sdr.Item("PupilSchool")),
                        .SchoolID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("SchoolID"), "Guid"),
                        .PupilID = Guid.Parse(sdr.Item("PupilID")),
                        .EducationEstablishment = CStr(sdr.Item("EducationEstablishment")),
                        .StartDate = CDate(sdr.Item("StartDate")),
                        .EndDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr.Item("EndDate"), "DateTime")}
    End Function
    ''' <summary>
    ''' Returns the bare SELECT with no WHERE or ORDER BY; PupilSchoolLookupAsync appends both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Hands the "PupilSchool" entity name and paging arguments to the inherited sync fetch.
    ''' </summary>
    Public Async Function GetPupilSchoolToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PupilSchoolModel))
        Return (Await GetToSyncAsync(Of PupilSchoolModel)("PupilSchool", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False))
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and batch updates share one code path
    ''' and one transaction.
    ''' </summary>
    Public Async Function UpdatePupilSchoolToSyncAsync(RecordInSync As Boolean, PupilSchoolModel As PupilSchoolModel) As Task(Of ServerReplyContext)
        Return Await UpdatePupilSchoolListToSyncAsync(RecordInSync, New List(Of PupilSchoolModel) From {PupilSchoolModel})

    End Function
    ''' <summary>
    ''' Upserts every model in one transaction. Each model is probed by its PupilSchool key and then
    ''' updated or inserted. Commit is reached only after every row succeeds. Any early return skips
    ''' Commit, and the Using block disposes the transaction without committing it, so none of the
    ''' batch is kept.
    ''' </summary>
    Public Async Function UpdatePupilSchoolListToSyncAsync(RecordInSync As Boolean, PupilSchoolModels As List(Of PupilSchoolModel)) As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext

        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"

        Using conn As New DatabaseConnection
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model; their
                    ' parameters are cleared each iteration so no value carries over to the next
                    ' row.
                    Using sqlCheck As New SqliteCommand("Select [PupilSchool] from " & TableName & " where PupilSchool = @PupilSchool", conn.Connection, trans)
                        sqlCheck.CommandType = CommandType.Text
                        Using sqlupdate As New SqliteCommand(String.Concat("Update ", TableName, " Set [PupilSchool] = @PupilSchool,[SchoolID] = @SchoolID,[PupilID] = @PupilID,[EducationEstablishment] = @EducationEstablishment,[StartDate] = @StartDate,[EndDate] = @EndDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PupilSchool]= @PupilSchool"), conn.Connection, trans)
                            sqlupdate.CommandType = CommandType.Text
                            ' Inserts always write RecordDeleted as 0. The update statement does
                            ' not touch that column, so a soft-deleted row stays deleted when it
                            ' is updated.
                            Using sqlInsert As New SqliteCommand(String.Concat("Insert into ", TableName, "([PupilSchool],[SchoolID],[PupilID],[EducationEstablishment],[StartDate],[EndDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PupilSchool,@SchoolID,@PupilID,@EducationEstablishment,@StartDate,@EndDate,@ModifiedDateTime,@LastSyncDateTime,0)"), conn.Connection, trans)
                                sqlInsert.CommandType = CommandType.Text
                                For Each PupilSchoolModel As PupilSchoolModel In PupilSchoolModels
                                    Dim Exists As Boolean = False
                                    ' The key is bound as the Guid's text form, matching how it is
                                    ' written on insert.
                                    sqlCheck.Parameters.Clear()
                                    sqlCheck.Parameters.AddWithValue("@PupilSchool", PupilSchoolModel.PupilSchool.ToString)
                                    Try
                                        ' Exists becomes True if the probe returns any row;
                                        ' reading to the end also closes the reader before the
                                        ' next command runs on the connection.
                                        Using sdr As SqliteDataReader = Await sqlCheck.ExecuteReaderAsync()
                                            While sdr.Read()
                                                Exists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        ret.Success = False
                                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCheck)
                                        Return ret
                                    End Try
                                    ' The probe result decides between the update and the insert,
                                    ' so a model whose key is already present is never inserted a
                                    ' second time.
                                    If Exists = True Then
                                        sqlupdate.Parameters.Clear()
                                        Try
                                            sqlupdate.Parameters.AddWithValue("@PupilSchool", PupilSchoolModel.PupilSchool.ToString)
                                            sqlupdate.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(PupilSchoolModel.SchoolID, "Guid"))
                                            sqlupdate.Parameters.AddWithValue("@PupilID", PupilSchoolModel.PupilID.ToString)
                                            sqlupdate.Parameters.AddWithValue("@EducationEstablishment", PupilSchoolModel.EducationEstablishment)
                                            ' StartDate is converted to local time and stored as
                                            ' text in the pattern year-month-day
                                            ' hour:minute:second.milliseconds. A Utc-kind value is
                                            ' shifted by the local offset first; a Local-kind
                                            ' value is stored as given.
                                            sqlupdate.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PupilSchoolModel.StartDate.ToLocalTime))
                                            sqlupdate.Parameters.AddWithValue("@EndDate", CoreFunctions.SetSQLiteNullable(PupilSchoolModel.EndDate, "DateTime"))
                                            ' When RecordInSync is True, the row matches the
                                            ' server: ModifiedDateTime is cleared and
                                            ' LastSyncDateTime becomes now. When it is False, the
                                            ' row carries a pending local change: ModifiedDateTime
                                            ' becomes now and the model's own LastSyncDateTime is
                                            ' kept.
                                            If RecordInSync Then
                                                sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                sqlupdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                sqlupdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PupilSchoolModel.LastSyncDateTime))
                                            End If
                                            Await sqlupdate.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            ret.Success = False
                                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlupdate)
                                            Return ret
                                        End Try

                                    Else
                                        Try
                                            sqlInsert.Parameters.Clear()
                                            sqlInsert.Parameters.AddWithValue("@PupilSchool", PupilSchoolModel.PupilSchool.ToString)
                                            sqlInsert.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(PupilSchoolModel.SchoolID, "Guid"))
                                            sqlInsert.Parameters.AddWithValue("@PupilID", PupilSchoolModel.PupilID.ToString)
                                            sqlInsert.Parameters.AddWithValue("@EducationEstablishment", PupilSchoolModel.EducationEstablishment)
                                            ' The same local-time text conversion as the update
                                            ' path, so rows written either way compare equal as
                                            ' strings.
                                            sqlInsert.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PupilSchoolModel.StartDate.ToLocalTime))
                                            sqlInsert.Parameters.AddWithValue("@EndDate", CoreFunctions.SetSQLiteNullable(PupilSchoolModel.EndDate, "DateTime"))
                                            ' The same sync-stamp rule as the update branch: in
                                            ' sync clears ModifiedDateTime, otherwise it marks the
                                            ' row as locally modified now.
                                            If RecordInSync Then
                                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PupilSchoolModel.LastSyncDateTime))
                                            End If
                                            Await sqlInsert.ExecuteNonQueryAsync()


                                        Catch ex As Exception
                                            ret.Success = False
                                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                            Return ret
                                        End Try
                                    End If
                                Next

                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ret.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return ret
                End Try
                ' Runs only after the loop has finished without an early return.
                trans.Commit()

            End Using
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. Otherwise it is only flagged
    ''' RecordDeleted = 1, so the row survives while the lookup queries, which filter on
    ''' RecordDeleted = 0, stop returning it.
    ''' </summary>
    Public Async Function DeletePupilSchoolToSyncAsync(RecordInSync As Boolean, PupilSchool As Guid) As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext

        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"

        Using conn As New DatabaseConnection
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using sqlCmd As New SqliteCommand("Delete from " & TableName & " where [PupilSchool] = @PupilSchool", conn.Connection, trans)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound in the same text form used on insert, so the WHERE
                            ' clause matches.
                            sqlCmd.Parameters.AddWithValue("@PupilSchool", PupilSchool.ToString)
                            Await sqlCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                Else
                    ' A soft delete keeps every other column, including the sync timestamps,
                    ' unchanged.
                    Using sqlCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PupilSchool] = @PupilSchool", conn.Connection, trans)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            sqlCmd.Parameters.AddWithValue("@PupilSchool", PupilSchool.ToString)
                            Await sqlCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                End If
                ' Any failure caught above is reported through ret; it does not stop Commit.
                trans.Commit()
            End Using
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Does the same as DeletePupilSchoolToSyncAsync for many keys in one statement, using an IN
    ''' list built from the GUIDs.
    ''' </summary>
    Public Async Function DeletePupilSchoolListToSyncAsync(RecordInSync As Boolean, syncPupilSchoolGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext

        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"

        ' Builds a quoted, comma-separated list. Keys g1 and g2 give 'g1','g2'; an empty list
        ' leaves the string empty.
        Dim DeleteIDString As String = ""
        For Each Delete As Guid In syncPupilSchoolGuids
            If DeleteIDString <> "" Then DeleteIDString &= ","
            DeleteIDString &= "'" & Delete.ToString & "'"
        Next

        Using conn As New DatabaseConnection
            Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using sqlCmd As New SqliteCommand("Delete from " & TableName & " where [PupilSchool] In (" & DeleteIDString & ")", conn.Connection, trans)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                Else
                    ' Flags every listed row as deleted in one statement, so either all of them
                    ' change or none do.
                    Using sqlCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PupilSchool] In (" & DeleteIDString & ")", conn.Connection, trans)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                End If
                ' The hard-delete or soft-delete statement runs in this single transaction.
                trans.Commit()
            End Using
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Returns active rows, optionally filtered by a raw SQL predicate. Rows are ordered by the
    ''' inherited sort order, or by SchoolID when that is empty.
    ''' </summary>
    Public Async Function PupilSchoolLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPupilSchoolModel))
        Dim ServerReturn As New ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        Dim ModelList As New List(Of LKPupilSchoolModel)


        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        Dim OrderBy As String = ""
        OrderBy = GetLookupListSortOrder()
        ' The SchoolID order is qualified with the table name so it also names the Master table
        ' when that one is in use.
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".SchoolID"

        Dim Whereclause As String = ""
        Whereclause = LookupSQL()

        If Predicate = "" Then
            Whereclause = Whereclause & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the filter.
            ' "A or B" becomes "where (A or B) and tbl.RecordDeleted = 0", not "A or (B and ...)".
            Whereclause = Whereclause & " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using conn As New DatabaseConnection
            Using sqlLookupGet As New SqliteCommand(Whereclause, conn.Connection)
                Try
                    sqlLookupGet.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlLookupGet.ExecuteReaderAsync()
                        While sdr.Read()
                            ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row is read; on failure it stays at
                    ' whatever the reply object starts with.
                    ServerReturn.ModelList = ModelList
                Catch ex As Exception
                    ServerReturn.Success = False
                    ServerReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupGet)
                End Try
            End Using
        End Using
        Return ServerReturn
    End Function
    ''' <summary>
    ''' Finds one row by key through the list lookup. It gives Nothing when the key is absent or the
    ''' row is soft-deleted; a failed query copies its error instead.
    ''' </summary>
    Public Async Function PupilSchoolLookupItemAsync(PupilSchool As Guid) As Task(Of ServerLKModelReplyContext(Of LKPupilSchoolModel))
        Dim ServerReturn As New ServerLKModelReplyContext(Of LKPupilSchoolModel)


        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        ' A Guid formats in the same hyphenated form that ToString wrote on insert, so the text
        ' comparison in SQL matches.
        Dim pred As String = String.Format(TableName & ".PupilSchool = '{0}'", PupilSchool)

        Dim LookupListReply As ServerLKModelListReplyContext(Of LKPupilSchoolModel) = Await PupilSchoolLookupAsync(pred)
        If LookupListReply.Success Then
            ServerReturn.Model = LookupListReply.ModelList.FirstOrDefault
        Else
            ServerReturn.SetError(LookupListReply.ErrorContext)
        End If

        Return ServerReturn
    End Function
    Public Async Function PupilSchoolLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilSchoolModel))
        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        ' Returns every active placement for the pupil, in the lookup order.
        Dim pred As String = String.Format("{0}.PupilID = '{1}'", TableName, PupilID)
        Return Await PupilSchoolLookupAsync(pred)
    End Function
    Public Async Function PupilSchoolLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilSchoolModel))
        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        ' Returns every active row for the school, in the lookup order.
        Dim pred As String = String.Format("{0}.SchoolID = '{1}'", TableName, SchoolID)
        Return Await PupilSchoolLookupAsync(pred)
    End Function
    Public Async Function PupilSchoolLookupByPupilIDStartDateAsync(PupilID As Guid, StartDate As Date) As Task(Of ServerLKModelListReplyContext(Of LKPupilSchoolModel))
        Dim TableName As String = "tblPupilSchool"
        If UseMasterDatabase = True Then TableName &= "Master"
        ' StartDate is formatted in the stored text pattern but without the ToLocalTime step used
        ' on write. A match therefore needs the argument to equal the stored local value to the
        ' millisecond.
        Dim pred As String = String.Format(TableName & ".PupilID = '{0}' And " & TableName & ".StartDate = '{1:yyyy-MM-dd HH:mm:ss.fff}'", PupilID, StartDate)
        Return Await PupilSchoolLookupAsync(pred)
    End Function

    ''' <summary>
    ''' The defaults produce the query "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because
    ''' the Boolean formats as False/True.
    ''' </summary>
    Public Async Function GetPupilSchoolModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Dim query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolModelList", query).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches one model from the base "PupilSchool" route, keyed by a query parameter.
    ''' </summary>
    Public Async Function GetPupilSchoolModelAsync(PupilSchool As Guid) As Task(Of ServerModelReplyContext(Of PupilSchoolModel))
        Dim query As String = String.Format("PupilSchool={0}", PupilSchool)
        Return Await GetModelAsync(Of PupilSchoolModel)("PupilSchool", query).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        ' Sends the pupil key as a query parameter to the by-pupil list route.
        Dim query As String = String.Format("PupilID={0}", PupilID)
        Return Await GetModelListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolModelListByPupilID", query).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        ' Sends the school key as a query parameter to the by-school list route.
        Dim query As String = String.Format("SchoolID={0}", SchoolID)
        Return Await GetModelListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolModelListBySchoolID", query).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolModelListByPupilIDStartDateAsync(PupilID As Guid, StartDate As Date) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        ' The date goes into the query in ISO form with millisecond precision and a literal Z
        ' suffix, after conversion to UTC as the other date queries do.
        Dim query As String = String.Format("PupilID={0}&StartDate={1}", PupilID, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        ' Passes the pupil key and the UTC start date to the matching list route.
        Return Await GetModelListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolModelListByPupilIDStartDate", query).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success, so a failed save leaves the
    ''' model's pending state intact.
    ''' </summary>
    Public Async Function UpdatePupilSchoolModelAsync(PupilSchoolModel As PupilSchoolModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of PupilSchoolModel)("PupilSchool", PupilSchoolModel).ConfigureAwait(False)
        If reply.Success = True Then
            PupilSchoolModel.AcceptAllChanges()
        End If
        Return reply
    End Function
    ''' <summary>
    ''' An empty input returns a fresh reply without calling the service. Otherwise only added,
    ''' modified or deleted models are sent, so a list with no changes still makes one call with an
    ''' empty list.
    ''' </summary>
    Public Async Function UpdatePupilSchoolModelListAsync(PupilSchoolModels As List(Of PupilSchoolModel)) As Task(Of ServerReplyContext)
        If PupilSchoolModels.Count > 0 Then
            ' The non-short-circuit Or evaluates both state checks for every model; the result is
            ' the same as OrElse.
            Dim Updates As List(Of PupilSchoolModel) = PupilSchoolModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of PupilSchoolModel)("PupilSchool", Updates).ConfigureAwait(False)
            If reply.Success = True Then
                ' Only the models actually sent are marked as accepted; unchanged ones are left as
                ' they were.
                For Each m As PupilSchoolModel In Updates
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If
    End Function
End Class
