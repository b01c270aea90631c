' Keeps a local SQLite copy of package records in step with a remote service, and answers lookups
' from that copy. Remote reads and writes go through inherited helpers that take a route and a
' query string. The *ToSyncAsync methods upsert, hard-delete or soft-delete rows in tblPackage or
' tblPackageMaster. Every local method first calls ValidateLocalTable, which creates or rebuilds
' the table and its indexes when the version stored in tblSyncTables is not 2, and then caches the
' table name. Lookups read only rows with RecordDeleted = 0 and turn each into an LKPackageModel
' through ReadLookup, while errors from the local SQLite commands are caught and reported through
' the reply's Success and ErrorContext.
Imports System.Reflection
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models

Imports Microsoft.Data.Sqlite

''' <summary>
''' The UseMaster and UseMasterDatabase flags are passed through to the inherited helpers for remote
''' calls. For local work they switch the table from tblPackage to tblPackageMaster, and every
''' method that builds a table name appends "Master" in the same way.
''' </summary>
Public Class PackageProxy
	Inherits TortenixBaseProxy


    ''' <summary>
    ''' Creates a proxy without setting APIKey.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the given key in the inherited APIKey member when the proxy is created.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local package table exists at schema version 2 and reports in ReplyObject
    ''' whether it was already current. The result is True when the name was cached or the table was
    ''' found valid, and False when the table had to be created or rebuilt. On failure Success is
    ''' False and the name is not cached, so the next call tries again. GetPackageToSyncAsync passes
    ''' this flag on to GetToSyncAsync.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, and only the rebuild branch below sets it to False.
        Dim lvrReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim lvrVResult As ServerObjectReplyContext(Of Boolean)

        Dim lvTableName = "tblPackage"
        ' Example: UseMasterDatabase True gives tblPackageMaster, so the indexes become
        ' tblPackageMaster_Debtor and so on, and the tblSyncTables row is keyed by that name.
        If UseMasterDatabase Then lvTableName &= "Master"

        ' Once a name is in ValidatedObjectList this returns True at once, without reading
        ' tblSyncTables or checking that the table exists, so the full check runs only once per
        ' name for as long as that list holds it.
        If LocalDatabase.ValidatedObjectList.Contains(lvTableName) Then
            Return lvrReply
        End If

        ' This is the schema version built below. A table whose stored version is any other value
        ' is dropped and rebuilt on its next validation.
        Dim lvTargetVersionNo As Integer = 2
        Dim lvVersionNoResult = LocalDatabase.GetLocalObjectVersionNo(lvTableName)
        If lvVersionNoResult.Success = False Then
            ' Turns the failed version lookup into a Boolean reply carrying False, keeping its
            ' error details.
            lvrReply = lvVersionNoResult.asServerObjectReplyContext(Of Boolean)(False)
            Return lvrReply
        End If

        lvrVResult = LocalDatabase.TableExists(lvTableName)
        If lvrVResult.Success = False Then Return lvrVResult

        ' Rebuilds when the stored version differs or the table is missing. Example: stored 1 with
        ' the table present means drop, create, then update tblSyncTables to 2. Stored 2 with the
        ' table missing means create, then update. Stored -1 with the table missing means create,
        ' then insert the tblSyncTables row.
        If lvVersionNoResult.ReplyObject <> lvTargetVersionNo OrElse lvrVResult.ReplyObject = False Then
            Dim lvSQL As StringBuilder
            Dim lvrResult As ServerReplyContext

            If lvrVResult.ReplyObject = True Then
                ' The drop discards every local row along with the old schema. Without it, the
                ' CREATE TABLE below would fail because the table already exists.
                lvrResult = LocalDatabase.ExecuteLocalSQL("Drop table " & lvTableName & "")
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If
            End If

            lvSQL = New StringBuilder
                ' Guids are kept as text, so writes use Guid.ToString, reads use Guid.Parse, and
                ' lookups compare against that same text form. Package is the primary key, so the
                ' select in UpdatePackageListToSyncAsync finds at most one row per package.
                lvSQL.AppendLine("CREATE TABLE " & lvTableName & "(")
                lvSQL.AppendLine("  [Package] [text]  Not NULL Primary Key, ")
                lvSQL.AppendLine("  [PackageDsc] [nvarchar]  Not NULL, ")
                lvSQL.AppendLine("  [Debtor] [text]  Not NULL, ")
                lvSQL.AppendLine("  [PupilID] [text]  Not NULL, ")
                lvSQL.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                lvSQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                ' RecordDeleted is NOT NULL with no default, so every insert must supply it; the
                ' sync insert writes 0.
                lvSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                lvSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                lvSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' If this step or any index step below fails, the method returns at once, leaving
                ' tblSyncTables unchanged and the name uncached.
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

                lvSQL = New StringBuilder
                ' The single-column indexes serve the LookupBy queries that filter on Debtor,
                ' PupilID, AcademicYear and InvoiceTransID.
                lvSQL.AppendLine("CREATE INDEX " & lvTableName & "_Debtor On " & lvTableName & " (Debtor)")
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

                lvSQL = New StringBuilder
                lvSQL.AppendLine("CREATE INDEX " & lvTableName & "_PupilID On " & lvTableName & " (PupilID)")
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

                lvSQL = New StringBuilder
                lvSQL.AppendLine("CREATE INDEX " & lvTableName & "_AcademicYear On " & lvTableName & " (AcademicYear)")
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

                lvSQL = New StringBuilder
                lvSQL.AppendLine("CREATE INDEX " & lvTableName & "_InvoiceTransID On " & lvTableName & " (InvoiceTransID)")
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

                lvSQL = New StringBuilder
                ' This composite index matches PackageLookupByPupilIDAcademicYearAsync, which
                ' filters on both columns together.
                lvSQL.AppendLine("CREATE INDEX " & lvTableName & "_PupilIDAcademicYear On " & lvTableName & " (PupilID,AcademicYear)")
                lvrResult = LocalDatabase.ExecuteLocalSQL(lvSQL.ToString)
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If

            ' A version of -1 is treated as having no tblSyncTables row yet, so one is inserted.
            ' Any other value means a row exists and its VersionNo is updated.
            If lvVersionNoResult.ReplyObject = -1 Then
                lvrResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & lvTableName & "'," & lvTargetVersionNo & ")")
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If
            Else
                lvrResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & lvTargetVersionNo & " where TableName = '" & lvTableName & "'")
                If lvrResult.Success = False Then
                    lvrReply.Success = False
                    lvrReply.ErrorContext = lvrResult.ErrorContext
                    Return lvrReply
                End If
            End If
            ' Tells callers that the table was just built and holds no rows.
            lvrReply.ReplyObject = False
        End If

        ' Reached both when the table was already current and after a successful rebuild.
        LocalDatabase.ValidatedObjectList.Add(lvTableName)
        Return lvrReply

    End Function

    ''' <summary>
    ''' Maps the current reader row to an LKPackageModel. Guid.Parse throws on text that is not a
    ''' Guid, and because callers run this inside their Try, such a row fails the whole lookup.
    ''' InvoiceTransID may be NULL, so it goes through ReadSQLiteNullable instead. RecordDeleted and
    ''' the two date columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPackageModel

        Dim lvRecord As New LKPackageModel()
        lvRecord.Package = Guid.Parse(sdr("Package"))
        lvRecord.PackageDsc = sdr("PackageDsc")
        lvRecord.Debtor = Guid.Parse(sdr("Debtor"))
        lvRecord.PupilID = Guid.Parse(sdr("PupilID"))
        lvRecord.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        lvRecord.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
        Return lvRecord

    End Function

    ''' <summary>
    ''' Returns the bare select, for example "Select * from tblPackage". Every caller appends its
    ''' own where clause, RecordDeleted filter and order by, so this string must not end in a clause
    ''' of its own.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        Return "Select * from " & lvTableName & ""

    End Function

    ''' <summary>
    ''' Fetches one page of packages from the service. Example: IncludeArchive True, Offset 40 and
    ''' Take 20 give IncludeArchive=True&amp;Offset=40&amp;Take=20, because String.Format writes a
    ''' Boolean as True or False.
    ''' </summary>
    Public Async Function GetPackageListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageListAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Unlike the list calls, this uses GetAsync with the bare "Package" route and a single Package
    ''' parameter holding the Guid in its default hyphenated text.
    ''' </summary>
    Public Async Function GetPackageAsync(Package As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("Package={0}", Package)
        Return Await GetAsync(Of PackageModel)("Package", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The By-methods differ only in route and parameter names. Each Guid goes into the query
    ''' string through its default ToString form.
    ''' </summary>
    Public Async Function GetPackageByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("Debtor={0}", Debtor)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageByDebtorAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetPackageByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("PupilID={0}", PupilID)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageByPupilIDAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetPackageByAcademicYearAsync(AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageByAcademicYearAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetPackageByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageByInvoiceTransIDAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends both keys in one query string, as PupilID first and AcademicYear second.
    ''' </summary>
    Public Async Function GetPackageByPupilIDAcademicYearAsync(PupilID As Guid, AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PackageModel))

        Dim lvURLParameters As String = String.Format("PupilID={0}&AcademicYear={1}", PupilID, AcademicYear)
        Return Await GetListAsync(Of PackageModel)("Package/GetPackageByPupilIDAcademicYearAsync", lvURLParameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends one model. AcceptAllChanges runs only after success, so a failed update leaves the
    ''' model's change state as it was.
    ''' </summary>
    Public Async Function UpdatePackageAsync(PackageModel As PackageModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim lvrReply As ServerReplyContext = Await UpdateAsync(Of PackageModel)("Package", PackageModel, UseMaster).ConfigureAwait(False)
        If lvrReply.Success Then PackageModel.AcceptAllChanges()
        Return lvrReply

    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent, and only those have their changes
    ''' accepted after success. An empty input list returns a new ServerReplyContext without
    ''' contacting the service. A non-empty list with no changed models still calls UpdateListAsync,
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdatePackageListAsync(PackageModels As List(Of PackageModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        If PackageModels.Count > 0 Then
            Dim lvModelList = PackageModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim lvrResult = Await UpdateListAsync(Of PackageModel)("Package", lvModelList, UseMaster).ConfigureAwait(False)
            If lvrResult.Success Then
                For Each lvModel In lvModelList
                    lvModel.AcceptAllChanges()
                Next
            End If
            Return lvrResult
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Validates the local table first, then passes its ReplyObject to GetToSyncAsync together with
    ''' the last sync time and the paging values; that flag is False when the table was just created
    ''' or rebuilt. On a validation failure the service is not called, and a new reply carrying the
    ''' validation error is returned.
    ''' </summary>
    Public Async Function GetPackageToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPackageModel))

        Dim lvVResult As ServerObjectReplyContext(Of Boolean)

        lvVResult = ValidateLocalTable(UseMasterDatabase)
        If lvVResult.Success Then
            Return Await GetToSyncAsync(Of syncPackageModel)("Package", lvVResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim lvrReply As New ServerLKModelListReplyContext(Of syncPackageModel)
            lvrReply.SetError(lvVResult.ErrorContext, "")
            Return lvrReply
        End If

    End Function
    ''' <summary>
    ''' Wraps one model in a list so a single record takes exactly the same upsert path as a batch.
    ''' </summary>
    Public Async Function UpdatePackageToSyncAsync(RecordInSync As Boolean, syncPackageModel As syncPackageModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lvModels = New List(Of syncPackageModel)
            lvModels.Add(syncPackageModel)
        Return Await UpdatePackageListToSyncAsync(RecordInSync, lvModels, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts sync records into the local table one at a time: a select by Package decides between
    ''' UPDATE and INSERT. RecordInSync decides which time stamps are written. A failure stops the
    ''' loop, but rows already written are not undone by this method.
    ''' </summary>
    Public Async Function UpdatePackageListToSyncAsync(RecordInSync As Boolean, syncPackageModels As List(Of syncPackageModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lvVResult As ServerObjectReplyContext(Of Boolean)

        lvVResult = ValidateLocalTable(UseMasterDatabase)
        If lvVResult.Success Then
            Dim lvTableName = "tblPackage"
            If UseMasterDatabase Then lvTableName &= "Master"

            ' The three commands are built once and reused for every record; only their parameters
            ' are cleared and refilled per record.
            Dim lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [Package] " & _
                                                                       "from " & lvTableName & " " & _
                                                                       "where Package = @Package", LocalDatabaseConnection)
            lvSelectCommand.CommandType = CommandType.Text

            ' The update sets Package to the same value it matches on and never touches
            ' RecordDeleted. A row soft-deleted locally therefore stays hidden from lookups after
            ' it is updated.
            Dim lvUpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & lvTableName & " " & _
                                               "Set [Package] = @Package" & _
                                               ",[PackageDsc] = @PackageDsc" & _
                                               ",[Debtor] = @Debtor" & _
                                               ",[PupilID] = @PupilID" & _
                                               ",[AcademicYear] = @AcademicYear" & _
                                               ",[InvoiceTransID] = @InvoiceTransID" & _
                                               ",[ModifiedDateTime] = @ModifiedDateTime, " & _
                                               "[LastSyncDateTime] = @LastSyncDateTime " & _
                                               "Where  [Package]= @Package", LocalDatabaseConnection)
            lvUpdateCommand.CommandType = CommandType.Text

            ' New rows always start with RecordDeleted 0, so the lookups can see them.
            Dim lvInsertCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & lvTableName & "([Package]" & _
                                                ",[PackageDsc]" & _
                                                ",[Debtor]" & _
                                                ",[PupilID]" & _
                                                ",[AcademicYear]" & _
                                                ",[InvoiceTransID]" & _
                                                ",[ModifiedDateTime]" & _
                                                ",[LastSyncDateTime]" & _
                                                ",[RecordDeleted]) " & _
                                                "values (@Package,@PackageDsc,@Debtor,@PupilID,@AcademicYear,@InvoiceTransID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabaseConnection)
            lvInsertCommand.CommandType = CommandType.Text

            Dim lvrReply As New ServerReplyContext
            Try
                Dim lvExeReader As Boolean
                Dim lvReader As SqliteDataReader

                For Each syncPackageModel In syncPackageModels
                    ' Reset for each record. True means a row with this Package already exists and
                    ' the update path is taken.
                    lvExeReader = False

                    ' For a database flagged as new the select is skipped, so every record goes
                    ' down the insert path. A Package already in the table would then fail the
                    ' insert on the primary key and end the loop.
                    If LocalDatabase.IsNewDatabase Then
                        lvExeReader = False
                    Else
                        lvSelectCommand.Parameters.Clear()
                        ' Clearing first matters because the command is reused. Adding @Package
                        ' again without clearing would leave duplicate parameters from the
                        ' previous record.
                        lvSelectCommand.Parameters.AddWithValue("@Package", syncPackageModel.Package.ToString)

                        Try
                            lvReader = Await lvSelectCommand.ExecuteReaderAsync

                            Using lvReader
                                ' Any row returned marks the record as existing. Package is the
                                ' primary key, so at most one row comes back.
                                While lvReader.Read
                                    lvExeReader = True
                                End While
                            End Using
                        Catch ex As Exception
                            lvrReply.Success = False
                            lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                            ' Returns at once; the Finally block below still disposes all three
                            ' commands.
                            Return lvrReply
                        End Try
                    End If

                    If lvExeReader Then

                        lvUpdateCommand.Parameters.Clear()
                        Try
                            lvUpdateCommand.Parameters.AddWithValue("@Package", syncPackageModel.Package.ToString)
                            lvUpdateCommand.Parameters.AddWithValue("@PackageDsc", syncPackageModel.PackageDsc)
                            lvUpdateCommand.Parameters.AddWithValue("@Debtor", syncPackageModel.Debtor.ToString)
                            lvUpdateCommand.Parameters.AddWithValue("@PupilID", syncPackageModel.PupilID.ToString)
                            lvUpdateCommand.Parameters.AddWithValue("@AcademicYear", syncPackageModel.AcademicYear.ToString)
                            lvUpdateCommand.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(syncPackageModel.InvoiceTransID, "Guid"))

                            ' Example: RecordInSync True writes ModifiedDateTime as NULL and
                            ' LastSyncDateTime as the local time now. False writes now to
                            ' ModifiedDateTime and keeps the model's own LastSyncDateTime. Both
                            ' are text in yyyy-MM-dd HH:mm form, so seconds are dropped.
                            If RecordInSync Then
                                lvUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                lvUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                lvUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                lvUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncPackageModel.LastSyncDateTime))
                            End If

                            Await lvUpdateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lvrReply.Success = False
                            lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvUpdateCommand)
                            ' An update failure returns immediately. The command text and its
                            ' parameters are recorded in AdditionalInformation.
                            Return lvrReply
                        End Try

                    Else

                        Try
                            lvInsertCommand.Parameters.Clear()
                            lvInsertCommand.Parameters.AddWithValue("@Package", syncPackageModel.Package.ToString)
                            lvInsertCommand.Parameters.AddWithValue("@PackageDsc", syncPackageModel.PackageDsc)
                            lvInsertCommand.Parameters.AddWithValue("@Debtor", syncPackageModel.Debtor.ToString)
                            lvInsertCommand.Parameters.AddWithValue("@PupilID", syncPackageModel.PupilID.ToString)
                            lvInsertCommand.Parameters.AddWithValue("@AcademicYear", syncPackageModel.AcademicYear.ToString)
                            ' ProxyHelper.SetSQLiteNullable supplies the value for InvoiceTransID,
                            ' the only nullable Guid column, mirroring the ReadSQLiteNullable call
                            ' in ReadLookup.
                            lvInsertCommand.Parameters.AddWithValue("@InvoiceTransID", ProxyHelper.SetSQLiteNullable(syncPackageModel.InvoiceTransID, "Guid"))

                            If RecordInSync Then
                                lvInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                lvInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                lvInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                lvInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncPackageModel.LastSyncDateTime))
                            End If

                            Await lvInsertCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            lvrReply.Success = False
                            lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvInsertCommand)
                            ' An insert failure leaves the loop with Exit For rather than Return.
                            ' The remaining records are skipped, and the same error reply is
                            ' returned after the Finally block.
                            Exit For
                        End Try

                    End If

                Next

            Catch ex As Exception
                ' Catches anything outside the per-command handlers and records the connection
                ' string, rather than a command, as context.
                lvrReply.Success = False
                lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                lvrReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabaseConnection.ConnectionString
            Finally
                ' The commands are disposed here whatever the outcome, including after the early
                ' Returns above.
                lvSelectCommand.Dispose()
                lvUpdateCommand.Dispose()
                lvInsertCommand.Dispose()
            End Try

            Return lvrReply

        Else
            ' A failed validation is converted into a plain ServerReplyContext, and nothing is
            ' written.
            Return lvVResult.ToServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Removes one package locally. With RecordInSync True the row is physically deleted; otherwise
    ''' RecordDeleted is set to 1, so the row stays in the table but the lookups skip it. A Package
    ''' with no matching row affects nothing and is not treated as an error here.
    ''' </summary>
    Public Async Function DeletePackageToSyncAsync(RecordInSync As Boolean, Package As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lvVResult As ServerObjectReplyContext(Of Boolean)

        lvVResult = ValidateLocalTable(UseMasterDatabase)
        If lvVResult.Success Then
            Dim lvTableName = "tblPackage"
            If UseMasterDatabase Then lvTableName &= "Master"

            Dim lvrReply As New ServerReplyContext
            If RecordInSync Then
                Using lvDeleteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & lvTableName & " where [Package] = @Package", LocalDatabaseConnection)
                    lvDeleteCommand.CommandType = CommandType.Text
                    Try
                        ' Package is compared in its default Guid text, the same form the upsert
                        ' stores.
                        lvDeleteCommand.Parameters.AddWithValue("@Package", Package.ToString)
                        Await lvDeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvrReply.Success = False
                        lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvDeleteCommand)
                    End Try
                End Using
            Else
                Using lvDeleteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & lvTableName & " Set RecordDeleted = 1 where [Package] = @Package", LocalDatabaseConnection)
                    lvDeleteCommand.CommandType = CommandType.Text
                    Try
                        lvDeleteCommand.Parameters.AddWithValue("@Package", Package.ToString)
                        Await lvDeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvrReply.Success = False
                        lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvDeleteCommand)
                    End Try
                End Using
            End If
            Return lvrReply

        Else
            Return lvVResult.ToServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Batch form of DeletePackageToSyncAsync, with the same choice between a hard delete and a
    ''' soft delete. The Guids are joined into a literal IN list rather than passed as parameters.
    ''' Example: two Guids a and b give where [Package] In ('a','b').
    ''' </summary>
    Public Async Function DeletePackageListToSyncAsync(RecordInSync As Boolean, syncPackageGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim lvVResult As ServerObjectReplyContext(Of Boolean)

        lvVResult = ValidateLocalTable(UseMasterDatabase)
        If lvVResult.Success Then
            Dim lvTableName = "tblPackage"
            If UseMasterDatabase Then lvTableName &= "Master"

            Dim lvDeleteList = ""
            For Each syncPackageGuid In syncPackageGuids
                ' A comma goes before every item except the first.
                If lvDeleteList <> "" Then lvDeleteList &= ","
                lvDeleteList &= "'" & syncPackageGuid.ToString & "'"
            Next

            Dim lvrReply As New ServerReplyContext
            If RecordInSync Then
                Using lvDeleteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & lvTableName & " where [Package] In (" & lvDeleteList & ")", LocalDatabaseConnection)
                    lvDeleteCommand.CommandType = CommandType.Text
                    Try
                        Await lvDeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvrReply.Success = False
                        lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvDeleteCommand)
                    End Try
                End Using
            Else
                Using lvDeleteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & lvTableName & " Set RecordDeleted = 1 where [Package] In (" & lvDeleteList & ")", LocalDatabaseConnection)
                    lvDeleteCommand.CommandType = CommandType.Text
                    Try
                        Await lvDeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvrReply.Success = False
                        lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvDeleteCommand)
                    End Try
                End Using
            End If
            Return lvrReply

        Else
            Return lvVResult.ToServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Returns all live rows, optionally narrowed by Predicate, a raw SQL condition on the table's
    ''' columns. The predicate is wrapped in parentheses so an OR inside it cannot escape the
    ''' RecordDeleted = 0 filter. Example: "Debtor = 'x' or PupilID = 'y'" gives "where (Debtor =
    ''' 'x' or PupilID = 'y') and tblPackage.RecordDeleted = 0 order by tblPackage.PackageDsc".
    ''' </summary>
    Public Async Function PackageLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerLKModelListReplyContext(Of LKPackageModel)
        Dim lvVResult As ServerObjectReplyContext(Of Boolean)

        lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Create sort order
            Dim lvSortOrder = ""
                ' An empty string from GetLookupListSortOrder falls back to sorting by PackageDsc,
                ' qualified with the table name.
                lvSortOrder = GetLookupListSortOrder()
                If lvSortOrder = "" Then
                    lvSortOrder = "order by " & lvTableName & ".PackageDsc"
                End If

            'Create SQL command
            Dim lvSQL As String = ""
            lvSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                lvSQL &= " where " & lvTableName & ".RecordDeleted = 0 " & lvSortOrder
            Else
                lvSQL &= " where (" & Predicate & ") and " & lvTableName & ".RecordDeleted = 0 " & lvSortOrder
            End If

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(lvSQL, LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    ' Returns the list filled with every live row. If ReadLookup throws part way,
                    ' the Catch returns the same reply with the rows read so far still in
                    ' ModelList.
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If


    End Function
    ''' <summary>
    ''' Reads one live row by primary key. When no row matches, Model is left as the new reply set
    ''' it and Success is not changed, so callers must check Model themselves.
    ''' </summary>
    Public Async Function PackageLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPackageModel))
        Dim lvVResult As ServerObjectReplyContext(Of Boolean)
        Dim lvrReply As ServerLKModelReplyContext(Of LKPackageModel)
        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        lvVResult = ValidateLocalTable(UseMasterDatabase)
        ' A validation failure is returned before any query is built.
        If lvVResult.Success = False Then Return New ServerLKModelReplyContext(Of LKPackageModel) With {.Success = False, .ErrorContext = lvVResult.ErrorContext}
        lvrReply = New ServerLKModelReplyContext(Of LKPackageModel)
        ' The ID is inserted in its default Guid text, which matches how the sync methods store
        ' Package.
        Using lvCommand As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Package = '{0}' and " & lvTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabaseConnection)
            Try
                lvCommand.CommandType = CommandType.Text
                Dim lvReader = Await lvCommand.ExecuteReaderAsync
                Using lvReader
                    While lvReader.Read
                        ' Package is the primary key, so this loop assigns Model at most once.
                        lvrReply.Model = ReadLookup(lvReader)
                    End While
                End Using
                Return lvrReply
            Catch ex As Exception
                lvrReply.Success = False
                lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCommand)
                Return lvrReply
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists live packages for one debtor. The query is built with a {0} placeholder and
    ''' String.Format inserts the Guid. Because the sort order is appended before Format runs, it
    ''' must not contain { or }, or Format throws.
    ''' </summary>
    Public Async Function PackageLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerModelListReplyContext(Of LKPackageModel)
        Dim lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Determine sort and predicate
            Dim lvPredicate = ""
            Dim lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then lvSortOrder = "order by PackageDsc"

            lvPredicate = LookupSQL(UseMasterDatabase)
            ' Example: Debtor d gives "Select * from tblPackage where Debtor = 'd' and
            ' tblPackage.RecordDeleted=0 order by PackageDsc".
            lvPredicate &= " where Debtor = '{0}' and " & lvTableName & ".RecordDeleted=0 " & lvSortOrder

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(lvPredicate, Debtor), LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    ' An empty list with no error means the debtor has no live packages.
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If

    End Function

    ''' <summary>
    ''' Same flow as PackageLookupByDebtorAsync, filtering on PupilID; an empty list means the pupil
    ''' has no live packages.
    ''' </summary>
    Public Async Function PackageLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerModelListReplyContext(Of LKPackageModel)
        Dim lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Determine sort and predicate
            Dim lvPredicate = ""
            Dim lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then lvSortOrder = "order by PackageDsc"

            lvPredicate = LookupSQL(UseMasterDatabase)
            ' The Guid is matched as text, so it must be in the same default form the sync writes
            ' use.
            lvPredicate &= " where PupilID = '{0}' and " & lvTableName & ".RecordDeleted=0 " & lvSortOrder

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(lvPredicate, PupilID), LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If

    End Function

    ''' <summary>
    ''' Same flow as the other LookupBy methods, filtering on AcademicYear.
    ''' </summary>
    Public Async Function PackageLookupByAcademicYearAsync(AcademicYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerModelListReplyContext(Of LKPackageModel)
        Dim lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Determine sort and predicate
            Dim lvPredicate = ""
            Dim lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then lvSortOrder = "order by PackageDsc"

            lvPredicate = LookupSQL(UseMasterDatabase)
            ' Soft-deleted rows are excluded, so a package deleted with RecordInSync False
            ' disappears here even though its row remains.
            lvPredicate &= " where AcademicYear = '{0}' and " & lvTableName & ".RecordDeleted=0 " & lvSortOrder

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(lvPredicate, AcademicYear), LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If

    End Function

    ''' <summary>
    ''' Matches on the InvoiceTransID text. Rows where that column is NULL never match, because
    ''' comparing NULL in SQL yields unknown.
    ''' </summary>
    Public Async Function PackageLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerModelListReplyContext(Of LKPackageModel)
        Dim lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Determine sort and predicate
            Dim lvPredicate = ""
            Dim lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then lvSortOrder = "order by PackageDsc"

            lvPredicate = LookupSQL(UseMasterDatabase)
            lvPredicate &= " where InvoiceTransID = '{0}' and " & lvTableName & ".RecordDeleted=0 " & lvSortOrder

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(lvPredicate, InvoiceTransID), LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If

    End Function

    ''' <summary>
    ''' Both Guids must match on the same row. {0} takes PupilID and {1} takes AcademicYear, so the
    ''' arguments to String.Format must stay in that order.
    ''' </summary>
    Public Async Function PackageLookupByPupilIDAcademicYearAsync(PupilID As Guid, AcademicYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPackageModel))

        Dim lvrReply As New ServerModelListReplyContext(Of LKPackageModel)
        Dim lvVResult = ValidateLocalTable(UseMasterDatabase)

        Dim lvTableName = "tblPackage"
        If UseMasterDatabase Then lvTableName &= "Master"

        If lvVResult.Success Then

            'Determine sort and predicate
            Dim lvPredicate = ""
            Dim lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then lvSortOrder = "order by PackageDsc"

            lvPredicate = LookupSQL(UseMasterDatabase)
            ' Example: pupil p and year y give "where (PupilID = 'p'and AcademicYear = 'y') and
            ' tblPackage.RecordDeleted=0 order by PackageDsc".
            lvPredicate &= " where (PupilID = '{0}'and AcademicYear = '{1}') and " & lvTableName & ".RecordDeleted=0 " & lvSortOrder

            Using lvSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(lvPredicate, PupilID, AcademicYear), LocalDatabaseConnection)
                Try
                    lvSelectCommand.CommandType = CommandType.Text
                    Dim lvReader = Await lvSelectCommand.ExecuteReaderAsync
                    Using lvReader
                        While lvReader.Read
                            lvrReply.ModelList.Add(ReadLookup(lvReader))
                        End While
                    End Using
                    Return lvrReply
                Catch ex As Exception
                    lvrReply.Success = False
                    lvrReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    lvrReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCommand)
                    Return lvrReply
                End Try
            End Using

        Else
            ' A validation failure returns a reply with an empty list and the validation error.
            lvrReply.Success = False
            lvrReply.ErrorContext = lvVResult.ErrorContext
            Return lvrReply
        End If

    End Function

End Class
