' Keeps hire billing records in two places: a remote service reached through the base proxy's
' GetAsync, GetListAsync, UpdateAsync, UpdateListAsync and GetToSyncAsync calls, and a local
' SQLite table named tblHireBilling, or tblHireBillingMaster when the master flag is set. Every
' local operation first calls ValidateLocalTable, which creates or rebuilds that table when its
' version recorded in tblSyncTables differs from the current schema version, then caches the table
' name so later calls skip the check. The sync methods upsert, hard-delete or flag rows and stamp
' modified and last-sync times. The lookup methods run LookupSQL, joined to hire, academic year
' and invoice tables, and turn each row into an LKHireBillingModel through ReadLookup. Results and
' errors come back in reply-context objects, and the SQL steps catch their exceptions and record
' them there.
Imports System.Collections.Generic
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text


Public Class HireBillingProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey unassigned here.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey property.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Creation"

    ''' <summary>
    ''' Makes sure the local table exists at schema version LatestVersion. ReplyObject comes back
    ''' True when the table was already current, or was already in ValidatedObjectList, and False
    ''' when it was just created or rebuilt; GetHireBillingToSyncAsync passes this on. When any SQL
    ''' step fails, Success is False and the error is copied across, and the name is not cached, so
    ''' the next call runs the whole check again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        Dim src As New ServerObjectReplyContext(Of Boolean)
        src.ReplyObject = True

        ' The master flag selects a separate table, tblHireBillingMaster, with the same schema and
        ' indexes and its own version row in tblSyncTables.
        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        ' Once a name is added at the end of a successful pass, no later call reads tblSyncTables
        ' or checks the table for it.
        If LocalDatabase.ValidatedObjectList.Contains(ObjectName) Then
            'already validated by instance
            Return src
        End If

        'do we have the latest version ?
        Dim LatestVersion = 4

        ' The stored version read here is compared with LatestVersion. LatestVersion must be
        ' raised whenever the CREATE TABLE text below changes, and any client whose recorded
        ' number differs gets its table dropped and rebuilt on the next call. Example: stored 3,
        ' latest 4, table present gives drop, create, six indexes, VersionNo set to 4, and a reply
        ' of False.
        Dim rc = LocalDatabase.GetLocalObjectVersionNo(ObjectName)
        If rc.Success = False Then
            src = rc.asServerObjectReplyContext(Of Boolean)(False)
            Return src
        End If

        ' Existence is checked apart from the version so that a version row left behind after the
        ' table itself is gone still leads to a rebuild. A failed check is returned to the caller
        ' as it stands.
        Dim tabExists = LocalDatabase.TableExists(ObjectName)
        If tabExists.Success = False Then
            Return tabExists
        End If

        ' Rebuild when either the version differs or the table is missing. Example: version 4 with
        ' the table present skips this block and the reply stays True. Version 4 with no table
        ' recreates the table and rewrites the version row.
        If rc.ReplyObject <> LatestVersion OrElse tabExists.ReplyObject = False Then
            'rebuild 
            Dim LocalResult As ServerReplyContext

            ' Dropping is only tried when the table exists, because DROP TABLE without IF EXISTS
            ' fails on a missing table. Any rows held locally are discarded with it.
            If tabExists.ReplyObject = True Then
                'Drop the old version
                LocalResult = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "")
                If LocalResult.Success = False Then
                    src.Success = LocalResult.Success
                    src.ErrorContext = LocalResult.ErrorContext
                    Return src
                End If
            End If

            ' This column list is shared with the INSERT and UPDATE text in
            ' UpdateHireBillingListToSyncAsync, so a column added here must be added there too.
            ' SQLite accepts these bracketed SQL Server style type names and derives column
            ' affinity from them. Ids are stored as text, so Guids go in through ToString and come
            ' back through Guid.Parse. RecordDeleted is NOT NULL and only the sync insert sets it.
            Dim sb As New StringBuilder
            sb.AppendLine("CREATE TABLE " & ObjectName & "(")
            sb.AppendLine("  [HireBilling] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [HireID] [text]  Not NULL, ")
            sb.AppendLine("  [AcademicYear] [text]  NULL, ")
            sb.AppendLine("  [Cost] [money]  Not NULL, ")
            sb.AppendLine("  [Bursary1] [text]  NULL, ")
            sb.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
            sb.AppendLine("  [Bursary2] [text]  NULL, ")
            sb.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
            sb.AppendLine("  [Remission] [text]  NULL, ")
            sb.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
            sb.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [Discount] [money]  Not NULL, ")
            sb.AppendLine("  [GoodsValue] [money]  Not NULL, ")
            sb.AppendLine("  [VATRate] [real]  Not NULL, ")
            sb.AppendLine("  [VATValue] [money]  Not NULL, ")
            sb.AppendLine("  [Package] [text]  NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            ' Each index is created in its own statement, and the method stops at the first
            ' failure. Index names carry the ObjectName prefix because SQLite index names share
            ' one namespace per database, so the master and plain tables can both hold their
            ' indexes.
            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_HireID On " & ObjectName & " (HireID)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_AcademicYear On " & ObjectName & " (AcademicYear)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_Bursary1 On " & ObjectName & " (Bursary1)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_Bursary2 On " & ObjectName & " (Bursary2)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_Remission On " & ObjectName & " (Remission)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            sb = New StringBuilder()
            sb.AppendLine("CREATE INDEX " & ObjectName & "_Package On " & ObjectName & " (Package)")
            LocalResult = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If LocalResult.Success = False Then
                src.Success = LocalResult.Success
                src.ErrorContext = LocalResult.ErrorContext
                Return src
            End If

            ' A version of -1 from GetLocalObjectVersionNo leads to inserting the version row. Any
            ' other value leads to updating the row for this table name to LatestVersion.
            If rc.ReplyObject = -1 Then
                LocalResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjectName & "'," & LatestVersion & ")")
                If LocalResult.Success = False Then
                    src.Success = LocalResult.Success
                    src.ErrorContext = LocalResult.ErrorContext
                    Return src
                End If

            Else
                LocalResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & LatestVersion & " where TableName = '" & ObjectName & "'")
                If LocalResult.Success = False Then
                    src.Success = LocalResult.Success
                    src.ErrorContext = LocalResult.ErrorContext
                    Return src
                End If
            End If

            ' False tells callers the table was just built and holds no rows yet.
            src.ReplyObject = False

        End If


        ' Reached on both the already-current path and the rebuilt path, and never after a
        ' failure, because every failing step returns earlier.
        LocalDatabase.ValidatedObjectList.Add("" & ObjectName & "")

        Return src

    End Function

#End Region

#Region "Methods"

#Region "Transformations"

    ''' <summary>
    ''' Maps one row of the LookupSQL result. The column names read here must match that select
    ''' list, including HirerID, AcademicYearDsc, AcademicYearNo, TransNo and TransID from the
    ''' joined tables. HireBilling, HireID, HirerID and TransID go straight through Guid.Parse.
    ''' AcademicYear, both bursaries and Remission are nullable columns, so they go through
    ''' ProxyHelper.ReadSQLiteNullable with the type name "Guid" instead. Package and the timestamps
    ''' are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKHireBillingModel

        Dim row As New LKHireBillingModel

        row.HireBilling = Guid.Parse(sdr("HireBilling"))
        row.HireID = Guid.Parse(sdr("HireID"))
        row.AcademicYear = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid")
        row.HirerID = Guid.Parse(sdr("HirerID"))
        row.Cost = sdr("Cost")
        row.DiscountDsc = sdr("DiscountDsc")
        row.Discount = sdr("Discount")
        row.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        row.Bursary1Amt = sdr("Bursary1Amt")
        row.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        row.Bursary2Amt = sdr("Bursary2Amt")
        row.Remission = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
        row.RemissionAmt = sdr("RemissionAmt")
        row.GoodsValue = sdr("GoodsValue")
        row.VATRate = sdr("VATRate")
        row.VATValue = sdr("VATValue")
        row.AcademicYearDsc = sdr("AcademicYearDsc")
        row.AcademicYearNo = sdr("AcademicYearNo")
        row.TransNo = sdr("TransNo")
        row.TransID = Guid.Parse(sdr("TransID"))

        Return row

    End Function

    ''' <summary>
    ''' Inner joins mean a billing row appears only when it has a matching hire, a matching academic
    ''' year and an invoice line whose SourceID is the billing id. A billing with no such line is
    ''' left out, and one with several lines appears once per line. The text names tblHireBilling,
    ''' and the master flag goes to TransformLookupSQL along with it. The text ends without a where
    ''' clause, so every caller appends its own filter and RecordDeleted test.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String

        Return TransformLookupSQL("select tblHireBilling.HireBilling,
tblHireBilling.HireID,
tblHireBilling.AcademicYear,
tblHire.HirerID,
tblHireBilling.Cost,
tblHireBilling.DiscountDsc,
tblHireBilling.Discount,
tblHireBilling.Bursary1,
tblHireBilling.Bursary1Amt,
tblHireBilling.Bursary2,
tblHireBilling.Bursary2Amt,
tblHireBilling.Remission,
tblHireBilling.RemissionAmt,
tblHireBilling.GoodsValue,
tblHireBilling.VATRate,
tblHireBilling.VATValue,
tblAcademicYear.AcademicYearDsc,
tblAcademicYear.AcademicYearNo,
tblDLInvoice.TransNo,
tblDLInvoice.TransID
from tblHireBilling
inner join tblHire on tblHire.HireID=tblHireBilling.HireID
inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblHireBilling.AcademicYear
inner join tblDLInvoiceLine on SourceID=tblHireBilling.HireBilling
inner join tblDLInvoice on tblDLInvoice.TransID=tblDLInvoiceLine.TransID", UseMasterDatabase)

    End Function

#End Region

    ''' <summary>
    ''' Offset and Take page the server list, and the query string is built by interpolation.
    ''' Example: no archive, Offset 20 and Take 10 give
    ''' IncludeArchive=False&amp;Offset=20&amp;Take=10.
    ''' </summary>
    Public Async Function GetHireBillingListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingListAsync", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Fetches one record by id. The route here is just HireBilling, while the list routes also
    ''' name the action.
    ''' </summary>
    Public Async Function GetHireBillingAsync(ByVal HireBilling As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"HireBilling={HireBilling}"

        Dim rc = Await GetAsync(Of HireBillingModel)("HireBilling", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Each GetHireBillingByX method follows this pattern, changing only the route and the query
    ''' key. The Guid is written in its default hyphenated form.
    ''' </summary>
    Public Async Function GetHireBillingByHireIDAsync(ByVal HireID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"HireID={HireID}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByHireIDAsync", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Same pattern, keyed on AcademicYear.
    ''' </summary>
    Public Async Function GetHireBillingByAcademicYearAsync(ByVal AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"AcademicYear={AcademicYear}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByAcademicYearAsync", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Same pattern, keyed on the first bursary id.
    ''' </summary>
    Public Async Function GetHireBillingByBursary1Async(ByVal Bursary1 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"Bursary1={Bursary1}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByBursary1Async", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Same pattern, keyed on the second bursary id.
    ''' </summary>
    Public Async Function GetHireBillingByBursary2Async(ByVal Bursary2 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"Bursary2={Bursary2}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByBursary2Async", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Same pattern, keyed on Remission.
    ''' </summary>
    Public Async Function GetHireBillingByRemissionAsync(ByVal Remission As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"Remission={Remission}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByRemissionAsync", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function
    ''' <summary>
    ''' Same pattern, keyed on Package.
    ''' </summary>
    Public Async Function GetHireBillingByPackageAsync(ByVal Package As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireBillingModel))

        Dim QueryParams As String = $"Package={Package}"

        Dim rc = Await GetListAsync(Of HireBillingModel)("HireBilling/GetHireBillingByPackageAsync", QueryParams, UseMaster).ConfigureAwait(False)

        Return rc

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful save, so a failed save leaves the model's
    ''' change tracking in place for another attempt.
    ''' </summary>
    Public Async Function UpdateHireBillingAsync(ByVal HireBillingModel As HireBillingModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)


        Dim rc = Await UpdateAsync(Of HireBillingModel)("HireBilling", HireBillingModel, UseMaster).ConfigureAwait(False)
        Dim cmd = rc

        If cmd.Success Then HireBillingModel.AcceptAllChanges()

        Return cmd


    End Function


    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. An empty input list returns a
    ''' fresh ServerReplyContext without calling the server. A non-empty list in which nothing
    ''' changed still calls UpdateListAsync, with an empty list.
    ''' </summary>
    Public Async Function UpdateHireBillingListAsync(ByVal HireBillingModels As List(Of HireBillingModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        If HireBillingModels.Count > 0 Then

            Dim _List = (From m In HireBillingModels Where m.IsAddedOrModified Or m.IsDeleted).ToList()

            Dim rc = Await UpdateListAsync(Of HireBillingModel)("HireBilling", _List, UseMaster).ConfigureAwait(False)
            Dim cmd = rc

            ' Change flags are cleared only on the models actually sent, and only when the server
            ' reports success.
            If cmd.Success Then
                For Each m In _List
                    m.AcceptAllChanges()
                Next

            End If

            Return cmd

        Else
            Return New ServerReplyContext()
        End If

    End Function

#End Region

#Region "Local Database Sync"

    ''' <summary>
    ''' The local table is validated before the server is asked. Its ReplyObject, True when the
    ''' table was already current and False when it was just built, goes to GetToSyncAsync together
    ''' with the last sync time and the paging values.
    ''' </summary>
    Public Async Function GetHireBillingToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncHireBillingModel))

        Dim src = ValidateLocalTable(UseMasterDatabase)
        If src.Success = True Then
            Return Await GetToSyncAsync(Of syncHireBillingModel)("HireBilling", src.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is wrapped in the list reply through SetError with an empty
            ' message, and no server call is made.
            Dim rc As New ServerLKModelListReplyContext(Of syncHireBillingModel)
            rc.SetError(src.ErrorContext, "")
            Return rc
        End If

    End Function

    ''' <summary>
    ''' Wraps the model in a one-element list, so a single record follows the same upsert and
    ''' timestamp rules as a batch.
    ''' </summary>
    Public Async Function UpdateHireBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncHireBillingModel As syncHireBillingModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateHireBillingListToSyncAsync(RecordInSync, New List(Of syncHireBillingModel) From {syncHireBillingModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. A select by HireBilling decides between update and
    ''' insert. In a new database the select is skipped and every model is inserted. Duplicate ids
    ''' in one call are then handled differently: normally the second copy finds the first and
    ''' updates it, but in a new database both are inserted and the primary key rejects the second.
    ''' Models are written one at a time in list order.
    ''' </summary>
    Public Async Function UpdateHireBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncHireBillingModels As List(Of syncHireBillingModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim src = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Return src.ToServerReplyContext
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        'Do The Update
        Dim cmdSelect As New SqliteCommand("Select [HireBilling] from " & ObjectName & " where HireBilling = @HireBilling", LocalDatabase.LocalDatabaseConnection)
        ' The three commands are built once and reused for every model, with Parameters.Clear
        ' before each use. The Finally block disposes them on every exit, including the early
        ' Returns inside the loop.
        cmdSelect.CommandType = Data.CommandType.Text

        ' The UPDATE sets HireBilling to its own value and leaves RecordDeleted alone, so a row
        ' flagged as deleted stays flagged after an update. The INSERT always writes 0 there.
        Dim cmdUpdate As New SqliteCommand("Update " & ObjectName & " Set [HireBilling] = @HireBilling,[HireID] = @HireID,[AcademicYear] = @AcademicYear,[Cost] = @Cost,[Bursary1] = @Bursary1,[Bursary1Amt] = @Bursary1Amt,[Bursary2] = @Bursary2,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[GoodsValue] = @GoodsValue,[VATRate] = @VATRate,[VATValue] = @VATValue,[Package] = @Package,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HireBilling]= @HireBilling", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = Data.CommandType.Text

        Dim cmdInsert As New SqliteCommand("Insert into " & ObjectName & "([HireBilling],[HireID],[AcademicYear],[Cost],[Bursary1],[Bursary1Amt],[Bursary2],[Bursary2Amt],[Remission],[RemissionAmt],[DiscountDsc],[Discount],[GoodsValue],[VATRate],[VATValue],[Package],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HireBilling,@HireID,@AcademicYear,@Cost,@Bursary1,@Bursary1Amt,@Bursary2,@Bursary2Amt,@Remission,@RemissionAmt,@DiscountDsc,@Discount,@GoodsValue,@VATRate,@VATValue,@Package,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = Data.CommandType.Text


        Dim lcmd As New ServerReplyContext()

        Try
            For Each m In syncHireBillingModels

                Dim ChangeRecord As Boolean = False
                If LocalDatabase.IsNewDatabase = True Then
                    ChangeRecord = False
                Else


                    cmdSelect.Parameters.Clear()
                    cmdSelect.Parameters.AddWithValue("@HireBilling", m.HireBilling.ToString())

                    Try
                        ' The loop only drains the reader: any returned row means the id already
                        ' exists.
                        Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync

                            While sdr.Read
                                ChangeRecord = True
                            End While

                        End Using
                    Catch ex As Exception
                        ' A select failure returns at once, with the command documented in
                        ' AdditionalInformation. Models written earlier in the loop stay written.
                        lcmd.Success = False
                        lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                        Return lcmd
                    End Try

                End If


                If ChangeRecord = True Then


                    cmdUpdate.Parameters.Clear()
                    Try

                        cmdUpdate.Parameters.AddWithValue("@HireBilling", m.HireBilling.ToString())

                        cmdUpdate.Parameters.AddWithValue("@HireID", m.HireID.ToString())

                        cmdUpdate.Parameters.AddWithValue("@AcademicYear", ProxyHelper.SetSQLiteNullable(m.AcademicYear, "Guid"))

                        cmdUpdate.Parameters.AddWithValue("@Cost", m.Cost)

                        cmdUpdate.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(m.Bursary1, "Guid"))

                        cmdUpdate.Parameters.AddWithValue("@Bursary1Amt", m.Bursary1Amt)

                        cmdUpdate.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(m.Bursary2, "Guid"))

                        cmdUpdate.Parameters.AddWithValue("@Bursary2Amt", m.Bursary2Amt)

                        cmdUpdate.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(m.Remission, "Guid"))

                        cmdUpdate.Parameters.AddWithValue("@RemissionAmt", m.RemissionAmt)

                        cmdUpdate.Parameters.AddWithValue("@DiscountDsc", m.DiscountDsc)

                        cmdUpdate.Parameters.AddWithValue("@Discount", m.Discount)

                        cmdUpdate.Parameters.AddWithValue("@GoodsValue", m.GoodsValue)

                        cmdUpdate.Parameters.AddWithValue("@VATRate", m.VATRate)

                        cmdUpdate.Parameters.AddWithValue("@VATValue", m.VATValue)

                        cmdUpdate.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(m.Package, "Guid"))
                        ' RecordInSync True writes NULL to ModifiedDateTime and the current time
                        ' to LastSyncDateTime. False writes the current time to ModifiedDateTime
                        ' and keeps the model's own LastSyncDateTime. Times are stored as
                        ' local-time text with minute precision, so 14:05:59 is saved with the
                        ' time part 14:05.
                        If RecordInSync = True Then
                            'DON'T touch the Modified DateTime
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            'Update the modified datetime as a Change has been detected
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lcmd.Success = False
                        lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        ' An update failure returns immediately, with the update command text
                        ' attached.
                        Return lcmd
                    End Try


                Else

                    Try

                        cmdInsert.Parameters.Clear()

                        cmdInsert.Parameters.AddWithValue("@HireBilling", m.HireBilling.ToString())

                        cmdInsert.Parameters.AddWithValue("@HireID", m.HireID.ToString())

                        cmdInsert.Parameters.AddWithValue("@AcademicYear", ProxyHelper.SetSQLiteNullable(m.AcademicYear, "Guid"))

                        cmdInsert.Parameters.AddWithValue("@Cost", m.Cost)

                        cmdInsert.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(m.Bursary1, "Guid"))

                        cmdInsert.Parameters.AddWithValue("@Bursary1Amt", m.Bursary1Amt)

                        cmdInsert.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(m.Bursary2, "Guid"))

                        cmdInsert.Parameters.AddWithValue("@Bursary2Amt", m.Bursary2Amt)

                        cmdInsert.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(m.Remission, "Guid"))

                        cmdInsert.Parameters.AddWithValue("@RemissionAmt", m.RemissionAmt)

                        cmdInsert.Parameters.AddWithValue("@DiscountDsc", m.DiscountDsc)

                        cmdInsert.Parameters.AddWithValue("@Discount", m.Discount)

                        cmdInsert.Parameters.AddWithValue("@GoodsValue", m.GoodsValue)

                        cmdInsert.Parameters.AddWithValue("@VATRate", m.VATRate)

                        cmdInsert.Parameters.AddWithValue("@VATValue", m.VATValue)

                        cmdInsert.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(m.Package, "Guid"))
                        If RecordInSync = True Then
                            'DON'T touch the Modified DateTime
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            'Update the modified datetime as a Change has been detected
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await cmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lcmd.Success = False
                        lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop with Exit For instead of returning.
                        ' The error still reaches the caller through lcmd at the end, after
                        ' Finally has disposed the commands, and later models are not written.
                        Exit For
                    End Try

                End If


            Next


        Catch ex As Exception
            ' Errors outside the per-command handlers land here. The connection string is attached
            ' instead of a command dump.
            lcmd.Success = False
            lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            lcmd.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            cmdSelect.Dispose()
            cmdUpdate.Dispose()
            cmdInsert.Dispose()
        End Try

        ' Success keeps its initial value unless one of the handlers set it to False.
        Return lcmd

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which every
    ''' lookup query filters out while the row stays in the table. An id that matches nothing
    ''' changes no rows and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteHireBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal HireBilling As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim src = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Return src.ToServerReplyContext
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim lcmd As New ServerReplyContext()

        If RecordInSync = True Then

            Using cmdDelete As New SqliteCommand("Delete from " & ObjectName & " where [HireBilling] = @HireBilling", LocalDatabase.LocalDatabaseConnection)

                cmdDelete.CommandType = Data.CommandType.Text

                Try
                    ' The id is bound in the same ToString form the upsert stores, so the
                    ' comparison matches stored rows.
                    cmdDelete.Parameters.AddWithValue("@HireBilling", HireBilling.ToString())
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    lcmd.Success = False
                    lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        Else
            Using cmdDeleteFlag As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [HireBilling] = @HireBilling", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteFlag.CommandType = Data.CommandType.Text

                Try
                    cmdDeleteFlag.Parameters.AddWithValue("@HireBilling", HireBilling.ToString())
                    Await cmdDeleteFlag.ExecuteNonQueryAsync
                Catch ex As Exception
                    lcmd.Success = False
                    lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteFlag)
                End Try
            End Using
        End If

        Return lcmd

    End Function

    ''' <summary>
    ''' Makes the same choice as DeleteHireBillingToSyncAsync between a hard delete and a flag,
    ''' applied to many ids in one statement.
    ''' </summary>
    Public Async Function DeleteHireBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncHireBillingGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim src = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Return src.ToServerReplyContext
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        ' The ids are quoted and joined into the text of an IN list, so two ids give 'id1','id2'.
        ' Guid.ToString yields the same form that the upsert stores, so the list matches stored
        ' keys.
        Dim UpdateIDs As String = ""

        For Each gd In syncHireBillingGuids
            If UpdateIDs <> "" Then UpdateIDs = UpdateIDs & ","
            UpdateIDs = UpdateIDs & "'" & gd.ToString & "'"
        Next

        Dim lcmd As New ServerReplyContext()

        If RecordInSync = True Then
            Using cmdDelete As New SqliteCommand("Delete from " & ObjectName & " where [HireBilling] In (" & UpdateIDs & ")", LocalDatabase.LocalDatabaseConnection)

                cmdDelete.CommandType = Data.CommandType.Text

                Try
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    lcmd.Success = False
                    lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using

        Else
            Using cmdDeleteFlag As New SqliteCommand("Update " & ObjectName & " Set RecordDeleted = 1 where [HireBilling] In (" & UpdateIDs & ")", LocalDatabase.LocalDatabaseConnection)
                cmdDeleteFlag.CommandType = Data.CommandType.Text

                Try
                    Await cmdDeleteFlag.ExecuteNonQueryAsync
                Catch ex As Exception
                    lcmd.Success = False
                    lcmd.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lcmd.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteFlag)
                End Try
            End Using
        End If

        Return lcmd

    End Function


#End Region
#Region "Local Database Lookup"

    ''' <summary>
    ''' Predicate is raw SQL placed in parentheses before the RecordDeleted test. For example, "a =
    ''' 1 or b = 2" becomes where (a = 1 or b = 2) and tblHireBilling.RecordDeleted = 0, so the or
    ''' cannot bypass the deleted filter. Column names inside it that exist in more than one joined
    ''' table, such as HireID, need a table prefix. An empty Predicate adds only the deleted filter.
    ''' </summary>
    Public Async Function HireBillingLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerLKModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        ' When validation fails, no SQL is built; only the error is copied into the reply.
        If src_domain.Success Then

            Dim FinalSQL As String = ""

            ' GetLookupListSortOrder supplies a complete order by clause or an empty string. Empty
            ' falls back to ordering by HireID, and every lookup method below uses the same
            ' default.
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & ObjectName & ".HireID"
            End If


            FinalSQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                FinalSQL = FinalSQL & " where " & ObjectName & ".RecordDeleted = 0 " & SortOrder
            Else
                FinalSQL = FinalSQL & " where (" & Predicate & ") and " & ObjectName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(FinalSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    ' Rows are passed through ReadLookup one at a time. If any row throws, for
                    ' example on a Guid.Parse failure, Success becomes False and the command text
                    ' is attached, while rows already added stay in ModelList.
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                        While rdr.Read
                            src.ModelList.Add(ReadLookup(rdr))
                        End While

                    End Using

                    Return src
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return src
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

    End Function

    ''' <summary>
    ''' Returns one record in Model. Because LookupSQL joins invoice lines, a billing with several
    ''' lines yields several rows and the loop keeps only the last one read. With no rows, Model
    ''' keeps the value the new reply context starts with.
    ''' </summary>
    Public Async Function HireBillingLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKHireBillingModel))

        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            Return New ServerLKModelReplyContext(Of LKHireBillingModel) With {.Success = False, .ErrorContext = src_domain.ErrorContext}
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim src As New ServerLKModelReplyContext(Of LKHireBillingModel)

        ' String.Format treats any braces in the LookupSQL text as placeholders, so that text must
        ' contain none. The id is written into the SQL in its default hyphenated form.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where HireBilling = '{0}' and " & ObjectName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.Model = ReadLookup(rdr)
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Lists the non-deleted rows for one hire. The Guid fills the {0} placeholder in the same
    ''' hyphenated form the upsert stores with ToString.
    ''' </summary>
    Public Async Function HireBillingLookupByHireIDAsync(ByVal HireID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        ' The filter is built as a format template, so the sort order text must also be free of
        ' braces, or String.Format throws before the query runs.
        FinalSQL = FinalSQL & " where " & ObjectName & ".HireID = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, HireID), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

    ''' <summary>
    ''' Same shape as the HireID lookup, filtered on the billing's AcademicYear. The default order
    ''' is still HireID.
    ''' </summary>
    Public Async Function HireBillingLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        FinalSQL = FinalSQL & " where " & ObjectName & ".AcademicYear = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

    ''' <summary>
    ''' Same shape, filtered on Bursary1. A NULL bursary never matches, so billings without one are
    ''' not returned.
    ''' </summary>
    Public Async Function HireBillingLookupByBursary1Async(ByVal Bursary1 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        FinalSQL = FinalSQL & " where " & ObjectName & ".Bursary1 = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, Bursary1), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

    ''' <summary>
    ''' Same shape, filtered on Bursary2, with the same NULL behaviour.
    ''' </summary>
    Public Async Function HireBillingLookupByBursary2Async(ByVal Bursary2 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        FinalSQL = FinalSQL & " where " & ObjectName & ".Bursary2 = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, Bursary2), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

    ''' <summary>
    ''' Same shape, filtered on Remission.
    ''' </summary>
    Public Async Function HireBillingLookupByRemissionAsync(ByVal Remission As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        FinalSQL = FinalSQL & " where " & ObjectName & ".Remission = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, Remission), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

    ''' <summary>
    ''' Filters on the Package column, which the local table holds but the LookupSQL select list
    ''' does not return. ReadLookup therefore sets no package value on the models it returns.
    ''' </summary>
    Public Async Function HireBillingLookupByPackageAsync(ByVal Package As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireBillingModel))

        Dim src As New ServerModelListReplyContext(Of LKHireBillingModel)
        Dim src_domain = ValidateLocalTable(UseMasterDatabase)

        If src_domain.Success = False Then
            src.Success = False
            src.ErrorContext = src_domain.ErrorContext
            Return src
        End If

        Dim ObjectName As String = "tblHireBilling"
        If UseMasterDatabase = True Then
            ObjectName = ObjectName & "Master"
        End If

        Dim FinalSQL As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & ObjectName & ".HireID"
        End If


        FinalSQL = LookupSQL(UseMasterDatabase)

        FinalSQL = FinalSQL & " where " & ObjectName & ".Package = '{0}' and " & ObjectName & ".RecordDeleted=0 " & SortOrder


        Using cmd As New SqliteCommand(String.Format(FinalSQL, Package), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While rdr.Read
                        src.ModelList.Add(ReadLookup(rdr))
                    End While

                End Using

                Return src
            Catch ex As Exception
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return src
            End Try
        End Using


    End Function

#End Region

End Class
