' Keeps a local SQLite table of tuition billing records in step with a server, and gives callers
' both server calls and local lookups. Server reads and writes go through the inherited
' GetListAsync, GetAsync, UpdateAsync, UpdateListAsync and GetToSyncAsync, using fixed
' "TuitionBilling" endpoints and query strings built here. Every local method first calls
' ValidateLocalTable, which creates or rebuilds tblTuitionBilling (or tblTuitionBillingMaster when
' the master flag is set) and records its schema version in tblSyncTables. The sync methods then
' upsert, flag or remove rows. The lookup methods join the table to related tables through
' LookupSQL and turn each row into a model with ReadLookup. All local commands share
' LocalDatabase.LocalDatabaseConnection, and each local method derives the table name by the same
' Master suffix rule.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
''' <summary>
''' Proxy for tuition billing data. LocalDatabase, APIKey, GetLookupListSortOrder and
''' TransformLookupSQL are used here but not declared here, so they come from the base class or the
''' imported namespaces.
''' </summary>
Public Class TuitionBillingProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Only runs the base constructor, so APIKey keeps whatever value the base gives it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' MyBase.New must be the first statement, so the key is assigned after base initialisation and
    ''' replaces any APIKey value the base set.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Ensures the local table exists at version 1 with its indexes. It returns Success plus a
    ''' flag: True when the table was already valid or was checked earlier, and False when this call
    ''' created or rebuilt it, which leaves it empty. Results are cached by name in
    ''' LocalDatabase.ValidatedObjectList. After one successful check recorded in that list, the
    ''' method returns True without touching the database. GetTuitionBillingToSyncAsync passes this
    ''' flag on to the base.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' The reply starts as success with True. Only the rebuild path sets it to False, and each
        ' failure path sets Success to False and copies the error context.
        Dim objReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim strTableName = "tblTuitionBilling"
        ' Master data lives in a parallel table with a "Master" suffix, tblTuitionBillingMaster,
        ' with the same columns. Its index names are prefixed by that longer name.
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        ' Names already checked are skipped, so the version and existence queries run once per
        ' table name rather than on every call.
        If LocalDatabase.ValidatedObjectList.Contains(strTableName) = False Then
            ' Schema version this code builds. Raising it makes every existing local table of this
            ' name be dropped and rebuilt on its next check.
            Dim neededVersionNo = 1
            ' The version recorded in tblSyncTables. The code treats -1 as having no row there,
            ' since in that case it inserts the version rather than updating it.
            Dim versionNo = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If versionNo.Success = False Then
                ' A failed version read is converted with asServerObjectReplyContext(False) and
                ' returned before any schema change.
                objReply = versionNo.asServerObjectReplyContext(False)
                Return objReply
            End If
            Dim exists = LocalDatabase.TableExists(strTableName)
            If exists.Success = False Then
                ' The failing TableExists reply goes back to the caller as it is, keeping its
                ' error context.
                Return exists
            End If
            ' Rebuild when the recorded version differs or the table is missing. With no version
            ' row (-1) and no table, the code creates the table and inserts version 1. With
            ' version 1 and the table present, it skips this block. With version 1 recorded but
            ' the table missing, it still rebuilds and then updates the row to 1.
            If (versionNo.ReplyObject <> neededVersionNo) OrElse (exists.ReplyObject <> True) Then
                Dim reply As ServerReplyContext
                If exists.ReplyObject Then
                    ' A table with the wrong version is dropped, not altered, so all its local
                    ' rows are lost and must come back through sync.
                    reply = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName)
                    If reply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = reply.ErrorContext
                        Return objReply
                    End If
                End If
                ' Column types use SQL Server-style names that SQLite maps by affinity. [text] and
                ' [nvarchar] hold text, [real] holds floating values, and [money], [datetime] and
                ' [boolean] get numeric affinity. Guid keys are stored as text, which is why
                ' writes and lookups pass Guid.ToString values.
                Dim strBuild As New Text.StringBuilder
                strBuild.AppendLine("CREATE TABLE " & strTableName & "(")
                ' The billing Guid is the primary key. The sync upsert finds rows by it, and both
                ' delete methods target it.
                strBuild.AppendLine("  [TuitionBilling] [text]  Not NULL Primary Key, ")
                strBuild.AppendLine("  [TuitionApplicant] [text]  Not NULL, ")
                strBuild.AppendLine("  [ActivityPlan] [text]  NULL, ")
                strBuild.AppendLine("  [ActivityRate] [text]  Not NULL, ")
                strBuild.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                strBuild.AppendLine("  [EndDate] [datetime]  NULL, ")
                strBuild.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                strBuild.AppendLine("  [Debtor] [text]  Not NULL, ")
                strBuild.AppendLine("  [Cost] [money]  Not NULL, ")
                strBuild.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
                strBuild.AppendLine("  [Discount] [money]  Not NULL, ")
                strBuild.AppendLine("  [Bursary1] [text]  NULL, ")
                strBuild.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                strBuild.AppendLine("  [Bursary2] [text]  NULL, ")
                strBuild.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                strBuild.AppendLine("  [Remission] [text]  NULL, ")
                strBuild.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
                strBuild.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                strBuild.AppendLine("  [VATRate] [real]  Not NULL, ")
                strBuild.AppendLine("  [VATValue] [money]  Not NULL, ")
                strBuild.AppendLine("  [Package] [text]  NULL, ")
                ' RecordDeleted has no default. The sync insert supplies 0 explicitly, the delete
                ' methods set it to 1 for soft deletes, and every lookup filters on it being 0.
                strBuild.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime is stamped when a record is written with RecordInSync False and
                ' set to NULL when written with RecordInSync True. LastSyncDateTime is written on
                ' both paths.
                strBuild.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")

                strBuild.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                ' Eight single-column indexes follow, one for each column that a
                ' TuitionBillingLookupBy method filters on. Index names join the table name and
                ' the column, so the Master table gets its own distinct names.
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_Package On " & strTableName & " (Package)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                ' Any failure returns before the version row is written. The next check therefore
                ' still sees the old version, drops the partly built table and starts again.
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_ActivityPlan On " & strTableName & " (ActivityPlan)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_Debtor On " & strTableName & " (Debtor)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_Bursary1 On " & strTableName & " (Bursary1)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_Bursary2 On " & strTableName & " (Bursary2)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_Remission On " & strTableName & " (Remission)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_TuitionApplicant On " & strTableName & " (TuitionApplicant)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                strBuild = New Text.StringBuilder
                strBuild.AppendLine("CREATE INDEX " & strTableName & "_ActivityRate On " & strTableName & " (ActivityRate)")
                reply = LocalDatabase.ExecuteLocalSQL(strBuild.ToString)
                If reply.Success = False Then
                    objReply.Success = False
                    objReply.ErrorContext = reply.ErrorContext
                    Return objReply
                End If
                'Write the version number
                If versionNo.ReplyObject = -1 Then
                    ' -1 means there is no tblSyncTables row for this name yet, so one is inserted
                    ' with the table name and the needed version.
                    reply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strTableName & "'," & neededVersionNo & ")")
                    If reply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = reply.ErrorContext
                        Return objReply
                    End If
                Else
                    ' Otherwise the row already exists, so only its VersionNo is changed, matched
                    ' by table name.
                    reply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & neededVersionNo & " where TableName = '" & strTableName & "'")
                    If reply.Success = False Then
                        objReply.Success = False
                        objReply.ErrorContext = reply.ErrorContext
                        Return objReply
                    End If
                End If
                ' Tells the caller the table was just created or rebuilt and holds no rows.
                objReply.ReplyObject = False
            End If
            ' Reached after the table proved valid or was rebuilt without error. Every failure
            ' returns earlier, so a failed validation is tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add(strTableName & "")
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Maps one row produced by LookupSQL to an LKTuitionBillingModel by column name, so
    ''' LookupSQL's select list must include every column read here. Required Guid columns are
    ''' parsed from their stored text, and nullable ones go through ProxyHelper.ReadSQLiteNullable
    ''' with a type name. Being Shared, it uses no instance state.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKTuitionBillingModel
        'Read the lookup list and converts to objects
        Dim objItem = New LKTuitionBillingModel
        ' The key and the other required Guid columns are stored as Guid.ToString text by the sync
        ' methods, so Guid.Parse turns them back into Guids.
        objItem.TuitionBilling = Guid.Parse(sdr("TuitionBilling"))
        objItem.TuitionApplicant = Guid.Parse(sdr("TuitionApplicant"))
        ' ActivityPlan is declared NULL in the table, so it is read through ReadSQLiteNullable
        ' rather than parsed directly.
        objItem.ActivityPlan = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid")
        objItem.ActivityRate = Guid.Parse(sdr("ActivityRate"))
        ' StartDate is written as "yyyy-MM-dd HH:mm" text by the sync methods, so values read back
        ' have zero seconds: a start at 09:30:45 comes back as 09:30.
        objItem.StartDate = CType(sdr("StartDate"), DateTime)
        objItem.EndDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("EndDate"), "DateTime")
        objItem.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        objItem.Debtor = Guid.Parse(sdr("Debtor"))
        ' Cost, Discount, both bursary amounts, RemissionAmt, GoodsValue and VATValue are all
        ' declared NOT NULL, so they are converted to Decimal without a null check.
        objItem.Cost = CType(sdr("Cost"), Decimal)
        objItem.DiscountDsc = CType(sdr("DiscountDsc"), String)
        objItem.Discount = CType(sdr("Discount"), Decimal)
        objItem.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        objItem.Bursary1Amt = CType(sdr("Bursary1Amt"), Decimal)
        objItem.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        objItem.Bursary2Amt = CType(sdr("Bursary2Amt"), Decimal)
        objItem.Remission = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
        objItem.RemissionAmt = CType(sdr("RemissionAmt"), Decimal)
        objItem.GoodsValue = CType(sdr("GoodsValue"), Decimal)
        ' VATRate is the only [real] column and is converted to Single.
        objItem.VATRate = CType(sdr("VATRate"), Single)
        objItem.VATValue = CType(sdr("VATValue"), Decimal)
        objItem.Package = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Package"), "Guid")
        ' PackageDsc and ActivityPlanDsc come from left joins. They are NULL when the billing has
        ' no package or plan, so they are read as nullable strings.
        objItem.PackageDsc = CType(ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PackageDsc"), "String"), String)
        objItem.ActivityPlanDsc = CType(ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ActivityPlanDsc"), "String"), String)
        ' Academic year fields come from an inner join and exist for every returned row, so they
        ' are converted directly.
        objItem.AcademicYearDsc = CType(sdr("AcademicYearDsc"), String)
        objItem.AcademicYearNo = CType(sdr("AcademicYearNo"), Integer)
        ' TransNo and TransID come from tblDLInvoice, reached through the tblDLInvoiceLine whose
        ' SourceID equals this billing's key.
        objItem.TransNo = CType(sdr("TransNo"), Integer)
        objItem.TransID = Guid.Parse(sdr("TransID"))

        Return objItem
    End Function
    ''' <summary>
    ''' Builds the select used by every local lookup: the billing columns plus descriptions and
    ''' invoice numbers from related tables. TransformLookupSQL receives the text together with the
    ''' master flag. Callers append their own where and order by clauses, which name the table by
    ''' the Master suffix rule.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        ' The inner joins keep only billings that have an academic year row and at least one
        ' tblDLInvoiceLine whose SourceID equals the billing key; a billing with two such lines
        ' appears twice. Package and activity plan use left joins, so a missing package or plan
        ' does not drop the row.
        Return TransformLookupSQL("select  tblTuitionBilling.TuitionBilling,
tblTuitionBilling.TuitionApplicant,
tblTuitionBilling.ActivityPlan,
tblTuitionBilling.ActivityRate,
tblTuitionBilling.StartDate,
tblTuitionBilling.EndDate,
tblTuitionBilling.AcademicYear,
tblTuitionBilling.Debtor,
tblTuitionBilling.Cost,
tblTuitionBilling.DiscountDsc,
tblTuitionBilling.Discount,
tblTuitionBilling.Bursary1,
tblTuitionBilling.Bursary1Amt,
tblTuitionBilling.Bursary2,
tblTuitionBilling.Bursary2Amt,
tblTuitionBilling.Remission,
tblTuitionBilling.RemissionAmt,
tblTuitionBilling.GoodsValue,
tblTuitionBilling.VATRate,
tblTuitionBilling.VATValue,
tblTuitionBilling.Package,
tblPackage.PackageDsc,
tblActivityPlan.ActivityPlanDsc,
tblAcademicYear.AcademicYearDsc,
tblAcademicYear.AcademicYearNo,
tblDLInvoice.TransNo,
tblDLInvoice.TransID
from tblTuitionBilling
inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblTuitionBilling.AcademicYear
inner join tblDLInvoiceLine on SourceID=tblTuitionBilling.TuitionBilling
inner join tblDLInvoice on tblDLInvoice.TransID=tblDLInvoiceLine.TransID
left join tblPackage on tblPackage.Package=tblTuitionBilling.Package
left join tblActivityPlan on tblActivityPlan.ActivityPlan=tblTuitionBilling.ActivityPlan", UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Pages through billings on the server. The arguments become a query string such as
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=50, because String.Format writes Booleans as True
    ''' or False. Offset and Take are passed through unchanged.
    ''' </summary>
    Public Async Function GetTuitionBillingListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection using the Query String Builder
        Dim strQuery As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingListAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Fetches one billing by key from the "TuitionBilling" endpoint. The Guid is written in its
    ''' default hyphenated form, as in TuitionBilling=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx.
    ''' </summary>
    Public Async Function GetTuitionBillingAsync(ByVal TuitionBilling As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TuitionBillingModel))
        'Create a connection using the Query String Builder
        Dim strQuery As String = String.Format("TuitionBilling={0}", TuitionBilling)
        'Read the item from the server
        Return Await MyBase.GetAsync(Of TuitionBillingModel)("TuitionBilling", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Like each GetTuitionBillingBy method, it sends Name=Guid to an endpoint named after the
    ''' method and returns GetListAsync's reply, error included, unchanged.
    ''' </summary>
    Public Async Function GetTuitionBillingByPackageAsync(ByVal Package As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("Package={0}", Package)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByPackageAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server list for one activity plan, sent as ActivityPlan=Guid.
    ''' </summary>
    Public Async Function GetTuitionBillingByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("ActivityPlan={0}", ActivityPlan)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByActivityPlanAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server list for one debtor, sent as Debtor=Guid.
    ''' </summary>
    Public Async Function GetTuitionBillingByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("Debtor={0}", Debtor)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByDebtorAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends Bursary1 as the filter to its own endpoint. The second bursary column has a separate
    ''' method and endpoint.
    ''' </summary>
    Public Async Function GetTuitionBillingByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("Bursary1={0}", Bursary1)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByBursary1Async", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Counterpart of the Bursary1 method for the Bursary2 column.
    ''' </summary>
    Public Async Function GetTuitionBillingByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("Bursary2={0}", Bursary2)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByBursary2Async", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server list for one remission, sent as Remission=Guid.
    ''' </summary>
    Public Async Function GetTuitionBillingByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("Remission={0}", Remission)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByRemissionAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server list for one applicant, sent as TuitionApplicant=Guid.
    ''' </summary>
    Public Async Function GetTuitionBillingByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("TuitionApplicant={0}", TuitionApplicant)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByTuitionApplicantAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server list for one activity rate, sent as ActivityRate=Guid.
    ''' </summary>
    Public Async Function GetTuitionBillingByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))
        'Create a connection string and query the data from the server
        Dim strQuery As String = String.Format("ActivityRate={0}", ActivityRate)
        'Read a list of items from the server
        Return Await MyBase.GetListAsync(Of TuitionBillingModel)("TuitionBilling/GetTuitionBillingByActivityRateAsync", strQuery, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server. AcceptAllChanges runs only on success, so a failed save
    ''' leaves the model's change state in place for another attempt.
    ''' </summary>
    Public Async Function UpdateTuitionBillingAsync(ByVal TuitionBillingModel As TuitionBillingModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmdReply As ServerReplyContext = Await MyBase.UpdateAsync(Of TuitionBillingModel)("TuitionBilling", TuitionBillingModel, UseMaster).ConfigureAwait(False)
        If cmdReply.Success Then
            TuitionBillingModel.AcceptAllChanges()
        End If
        Return cmdReply
    End Function


    ''' <summary>
    ''' Sends only records that are added, modified or deleted, and accepts changes on exactly those
    ''' records after a successful reply. An empty input list returns a new ServerReplyContext
    ''' without a server call. A non-empty list with no changed records still calls UpdateListAsync,
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdateTuitionBillingListAsync(ByVal TuitionBillingModels As List(Of TuitionBillingModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If TuitionBillingModels.Count > 0 Then
            ' ToList fixes the selection, so the records accepted below are exactly the ones that
            ' were sent.
            Dim blnRecordsToUpdate = TuitionBillingModels.Where(Function(m) m.IsAddedOrModified() = True Or m.IsDeleted = True).ToList
            Dim cmdReply As ServerReplyContext = Await MyBase.UpdateListAsync(Of TuitionBillingModel)("TuitionBilling", blnRecordsToUpdate, UseMaster).ConfigureAwait(False)
            If cmdReply.Success Then
                For Each item In blnRecordsToUpdate
                    item.AcceptAllChanges()
                Next
            End If
            Return cmdReply
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Validates the local table first, then passes LastSyncDateTime, Offset and Take to the base
    ''' GetToSyncAsync. The validation flag goes with them: True if the table was already valid,
    ''' False if it was just created or rebuilt and holds no rows.
    ''' </summary>
    Public Async Function GetTuitionBillingToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTuitionBillingModel))
        Dim objReply As ServerLKModelListReplyContext(Of syncTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then
            objReply = Await MyBase.GetToSyncAsync(Of syncTuitionBillingModel)("TuitionBilling", validateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' When validation fails, no server call is made and the validation error is copied
            ' into an empty reply of the expected type.
            objReply = New ServerLKModelListReplyContext(Of syncTuitionBillingModel)
            objReply.SetError(validateReply.ErrorContext, "")
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Wraps the single record in a one-item list, so single and batch writes share one code path.
    ''' </summary>
    Public Async Function UpdateTuitionBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTuitionBillingModel As syncTuitionBillingModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Writes to the local database
        Dim cmdReply As ServerReplyContext
        Dim TuitionBillings As New List(Of syncTuitionBillingModel)
        TuitionBillings.Add(syncTuitionBillingModel)
        cmdReply = Await UpdateTuitionBillingListToSyncAsync(RecordInSync, TuitionBillings, UseMasterDatabase)
        Return cmdReply
    End Function
    ''' <summary>
    ''' Upserts each record into the local table: a select by key decides between update and insert.
    ''' The three commands are created once and their parameters cleared per record. RecordInSync
    ''' chooses the timestamps for every record in the batch. There is no transaction, so rows
    ''' written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateTuitionBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTuitionBillingModels As List(Of syncTuitionBillingModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Writes to the local database
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then
            Dim strTableName = "tblTuitionBilling"
            If UseMasterDatabase Then
                strTableName &= "Master"
            End If
            ' Existence check by primary key. Only whether a row comes back matters.
            Dim cmdSelect As New SqliteCommand("Select [TuitionBilling] from " & strTableName & " where TuitionBilling = @TuitionBilling", LocalDatabase.LocalDatabaseConnection)
            cmdSelect.CommandType = CommandType.Text
            ' The update sets every data column and both timestamps but not RecordDeleted, so a
            ' row keeps its deleted flag across updates.
            Dim cmdUpdate As New SqliteCommand("Update " & strTableName & " Set [TuitionBilling] = @TuitionBilling,[TuitionApplicant] = @TuitionApplicant,[ActivityPlan] = @ActivityPlan,[ActivityRate] = @ActivityRate,[StartDate] = @StartDate,[EndDate] = @EndDate,[AcademicYear] = @AcademicYear,[Debtor] = @Debtor,[Cost] = @Cost,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[Bursary1] = @Bursary1,[Bursary1Amt] = @Bursary1Amt,[Bursary2] = @Bursary2,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[GoodsValue] = @GoodsValue,[VATRate] = @VATRate,[VATValue] = @VATValue,[Package] = @Package,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TuitionBilling]= @TuitionBilling", LocalDatabase.LocalDatabaseConnection)
            cmdUpdate.CommandType = CommandType.Text
            ' New rows always start with RecordDeleted = 0.
            Dim cmdInsert As New SqliteCommand("Insert into " & strTableName & "([TuitionBilling],[TuitionApplicant],[ActivityPlan],[ActivityRate],[StartDate],[EndDate],[AcademicYear],[Debtor],[Cost],[DiscountDsc],[Discount],[Bursary1],[Bursary1Amt],[Bursary2],[Bursary2Amt],[Remission],[RemissionAmt],[GoodsValue],[VATRate],[VATValue],[Package],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TuitionBilling,@TuitionApplicant,@ActivityPlan,@ActivityRate,@StartDate,@EndDate,@AcademicYear,@Debtor,@Cost,@DiscountDsc,@Discount,@Bursary1,@Bursary1Amt,@Bursary2,@Bursary2Amt,@Remission,@RemissionAmt,@GoodsValue,@VATRate,@VATValue,@Package,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            cmdInsert.CommandType = CommandType.Text
            Dim cmdReply As New ServerReplyContext
            Try
                For Each syncTuitionBillingModel In syncTuitionBillingModels
                    Dim blnRecordFound As Boolean = False
                    ' When the database is flagged as new, the select is skipped and every record
                    ' goes straight to the insert branch.
                    If LocalDatabase.IsNewDatabase Then
                        blnRecordFound = False
                    Else
                        cmdSelect.Parameters.Clear()
                        ' Keys are bound as Guid.ToString text, the same form the insert stores in
                        ' the text primary key.
                        cmdSelect.Parameters.AddWithValue("@TuitionBilling", syncTuitionBillingModel.TuitionBilling.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                                ' Any returned row marks the record as found. With a primary key,
                                ' at most one can match.
                                While sdr.Read
                                    blnRecordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            cmdReply.Success = False
                            cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                            cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            ' A failed select stops the batch at once. Return still runs the outer
                            ' Finally, so the three commands are disposed.
                            Return cmdReply
                        End Try
                    End If
                    If blnRecordFound Then
                        cmdUpdate.Parameters.Clear()
                        'Update record in the database
                        Try
                            ' An update failure returns at once with the command text documented.
                            ' Records handled earlier in the loop remain written.
                            cmdUpdate.Parameters.AddWithValue("@TuitionBilling", syncTuitionBillingModel.TuitionBilling.ToString)
                            cmdUpdate.Parameters.AddWithValue("@TuitionApplicant", syncTuitionBillingModel.TuitionApplicant.ToString)
                            ' Nullable foreign keys and EndDate go through SetSQLiteNullable with
                            ' a type name, while required Guids are bound directly as text.
                            cmdUpdate.Parameters.AddWithValue("@ActivityPlan", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.ActivityPlan, "Guid"))
                            cmdUpdate.Parameters.AddWithValue("@ActivityRate", syncTuitionBillingModel.ActivityRate.ToString)
                            ' Dates are bound as "yyyy-MM-dd HH:mm" text, which drops the seconds:
                            ' 14:05:59 is stored as 14:05.
                            cmdUpdate.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionBillingModel.StartDate))
                            cmdUpdate.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.EndDate, "DateTime"))
                            cmdUpdate.Parameters.AddWithValue("@AcademicYear", syncTuitionBillingModel.AcademicYear.ToString)
                            cmdUpdate.Parameters.AddWithValue("@Debtor", syncTuitionBillingModel.Debtor.ToString)
                            cmdUpdate.Parameters.AddWithValue("@Cost", syncTuitionBillingModel.Cost)
                            cmdUpdate.Parameters.AddWithValue("@DiscountDsc", syncTuitionBillingModel.DiscountDsc)
                            cmdUpdate.Parameters.AddWithValue("@Discount", syncTuitionBillingModel.Discount)
                            cmdUpdate.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Bursary1, "Guid"))
                            cmdUpdate.Parameters.AddWithValue("@Bursary1Amt", syncTuitionBillingModel.Bursary1Amt)
                            cmdUpdate.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Bursary2, "Guid"))
                            cmdUpdate.Parameters.AddWithValue("@Bursary2Amt", syncTuitionBillingModel.Bursary2Amt)
                            cmdUpdate.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Remission, "Guid"))
                            cmdUpdate.Parameters.AddWithValue("@RemissionAmt", syncTuitionBillingModel.RemissionAmt)
                            cmdUpdate.Parameters.AddWithValue("@GoodsValue", syncTuitionBillingModel.GoodsValue)
                            cmdUpdate.Parameters.AddWithValue("@VATRate", syncTuitionBillingModel.VATRate)
                            cmdUpdate.Parameters.AddWithValue("@VATValue", syncTuitionBillingModel.VATValue)
                            cmdUpdate.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Package, "Guid"))
                            ' With RecordInSync True, ModifiedDateTime is set to NULL and
                            ' LastSyncDateTime is stamped with the local time. With False,
                            ' ModifiedDateTime is stamped with the local time and the model's own
                            ' LastSyncDateTime is kept.
                            If RecordInSync Then
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionBillingModel.LastSyncDateTime))
                            End If
                            Await cmdUpdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            cmdReply.Success = False
                            cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                            cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                            Return cmdReply
                        End Try
                    Else
                        'Insert record into the database
                        Try
                            ' An insert failure records the error and leaves the loop with Exit
                            ' For, so later records are not written. The reply is returned after
                            ' the Finally block.
                            cmdInsert.Parameters.Clear()
                            cmdInsert.Parameters.AddWithValue("@TuitionBilling", syncTuitionBillingModel.TuitionBilling.ToString)
                            cmdInsert.Parameters.AddWithValue("@TuitionApplicant", syncTuitionBillingModel.TuitionApplicant.ToString)
                            cmdInsert.Parameters.AddWithValue("@ActivityPlan", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.ActivityPlan, "Guid"))
                            cmdInsert.Parameters.AddWithValue("@ActivityRate", syncTuitionBillingModel.ActivityRate.ToString)
                            cmdInsert.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionBillingModel.StartDate))
                            cmdInsert.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.EndDate, "DateTime"))
                            cmdInsert.Parameters.AddWithValue("@AcademicYear", syncTuitionBillingModel.AcademicYear.ToString)
                            cmdInsert.Parameters.AddWithValue("@Debtor", syncTuitionBillingModel.Debtor.ToString)
                            cmdInsert.Parameters.AddWithValue("@Cost", syncTuitionBillingModel.Cost)
                            cmdInsert.Parameters.AddWithValue("@DiscountDsc", syncTuitionBillingModel.DiscountDsc)
                            cmdInsert.Parameters.AddWithValue("@Discount", syncTuitionBillingModel.Discount)
                            cmdInsert.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Bursary1, "Guid"))
                            cmdInsert.Parameters.AddWithValue("@Bursary1Amt", syncTuitionBillingModel.Bursary1Amt)
                            cmdInsert.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Bursary2, "Guid"))
                            cmdInsert.Parameters.AddWithValue("@Bursary2Amt", syncTuitionBillingModel.Bursary2Amt)
                            cmdInsert.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Remission, "Guid"))
                            cmdInsert.Parameters.AddWithValue("@RemissionAmt", syncTuitionBillingModel.RemissionAmt)
                            cmdInsert.Parameters.AddWithValue("@GoodsValue", syncTuitionBillingModel.GoodsValue)
                            cmdInsert.Parameters.AddWithValue("@VATRate", syncTuitionBillingModel.VATRate)
                            cmdInsert.Parameters.AddWithValue("@VATValue", syncTuitionBillingModel.VATValue)
                            cmdInsert.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(syncTuitionBillingModel.Package, "Guid"))
                            ' Same timestamp rule as the update branch, so the branch that writes
                            ' a record does not change how its timestamps are set.
                            If RecordInSync Then
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncTuitionBillingModel.LastSyncDateTime))
                            End If
                            Await cmdInsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cmdReply.Success = False
                            cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                            cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches failures outside the inner Try blocks, such as clearing the select or
                ' update parameters. It attaches the connection string instead of a command text.
                cmdReply.Success = False
                cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                cmdReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Runs on every exit path, including the early Returns inside the loop.
                cmdSelect.Dispose()
                cmdUpdate.Dispose()
                cmdInsert.Dispose()
            End Try
            Return cmdReply
        Else
            ' A failed validation is converted to the plain reply type, and no rows are written.
            Return validateReply.ToServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Removes one billing locally. With RecordInSync True the row is deleted outright. With False
    ''' only RecordDeleted is set to 1, so every lookup hides the row while it stays in the table. A
    ''' key that matches no row is not an error, and the reply stays successful.
    ''' </summary>
    Public Async Function DeleteTuitionBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal TuitionBilling As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Do the validation first before you start
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then
            Dim strTableName = "tblTuitionBilling"
            If UseMasterDatabase Then
                strTableName &= "Master"
            End If
            Dim cmdReply As New ServerReplyContext
            If RecordInSync Then
                'Must delete from the database
                Using cmdDelete As New SqliteCommand("Delete from " & strTableName & " where [TuitionBilling] = @TuitionBilling", LocalDatabase.LocalDatabaseConnection)
                    ' Hard delete by primary key, with the key bound as Guid text.
                    cmdDelete.CommandType = CommandType.Text
                    Try
                        cmdDelete.Parameters.AddWithValue("@TuitionBilling", TuitionBilling.ToString)
                        Await cmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                    End Try
                End Using
            Else
                'flag local record as deleted
                Using cmdUpdate As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [TuitionBilling] = @TuitionBilling", LocalDatabase.LocalDatabaseConnection)
                    ' The soft-deleted row keeps its key, so a later sync write of the same key
                    ' takes the update branch rather than inserting.
                    cmdUpdate.CommandType = CommandType.Text
                    Try
                        cmdUpdate.Parameters.AddWithValue("@TuitionBilling", TuitionBilling.ToString)
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                    End Try
                End Using
            End If
            Return cmdReply
        Else
            Return validateReply.ToServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Same hard or soft choice as DeleteTuitionBillingToSyncAsync, applied to many keys in one
    ''' statement. Each key is written into the SQL as quoted Guid text rather than bound as a
    ''' parameter.
    ''' </summary>
    Public Async Function DeleteTuitionBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTuitionBillingGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Do the validation first before you start
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        If validateReply.Success Then
            Dim strTableName = "tblTuitionBilling"
            If UseMasterDatabase Then
                strTableName &= "Master"
            End If
            'Create the SQL
            Dim strIDSQL = ""
            ' A comma goes before every key except the first, so three keys give 'k1','k2','k3'
            ' inside the In list.
            For Each ID In syncTuitionBillingGuids
                If strIDSQL <> "" Then
                    strIDSQL &= ","
                End If
                strIDSQL &= "'" & ID.ToString & "'"
            Next
            Dim cmdReply As New ServerReplyContext
            If RecordInSync Then
                'Must delete from the database
                Using cmdDelete As New SqliteCommand("Delete from " & strTableName & " where [TuitionBilling] In (" & strIDSQL & ")", LocalDatabase.LocalDatabaseConnection)
                    ' One statement covers the whole list, and SQLite applies a single statement
                    ' as a unit, so the matching rows change together or not at all.
                    cmdDelete.CommandType = CommandType.Text
                    Try
                        Await cmdDelete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                    End Try
                End Using
            Else
                'flag local record as deleted
                Using cmdUpdate As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [TuitionBilling] In (" & strIDSQL & ")", LocalDatabase.LocalDatabaseConnection)
                    ' Soft delete for the whole list. Keys that match no row are ignored.
                    cmdUpdate.CommandType = CommandType.Text
                    Try
                        Await cmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                    End Try
                End Using
            End If
            ' Success stays True unless the single statement threw.
            Return cmdReply
        Else
            Return validateReply.ToServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Returns all non-deleted local billings, optionally narrowed by a caller-supplied SQL
    ''' condition. The predicate is inserted as raw SQL inside parentheses, so an OR inside it
    ''' cannot get round the RecordDeleted filter. It must name columns as LookupSQL's joined tables
    ''' expose them. Rows follow GetLookupListSortOrder, or TuitionApplicant order when that is
    ''' empty.
    ''' </summary>
    Public Async Function TuitionBillingLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerLKModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            ' A non-empty sort order from the base replaces the default. It is appended as given,
            ' so it must contain the order by keywords itself.
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate the clause reads " where tblTuitionBilling.RecordDeleted = 0
                ' order by tblTuitionBilling.TuitionApplicant".
                strSQL &= " where " & strTableName & ".RecordDeleted = 0 " & strOrderBy
            Else
                strSQL &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strOrderBy
            End If
            Using cmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            ' Each row is mapped by ReadLookup. A conversion error there lands in
                            ' the catch, and rows already added stay in ModelList alongside
                            ' Success False.
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' A validation failure yields an empty list carrying the validation error.
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Fetches one non-deleted billing by key from the local table. The key is formatted into the
    ''' SQL as quoted Guid text, the form the sync methods store. If no row matches, Model is not
    ''' assigned here. If the joins yield several rows, the last one read wins.
    ''' </summary>
    Public Async Function TuitionBillingLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTuitionBillingModel))
        Dim objReply As ServerLKModelReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            objReply = New ServerLKModelReplyContext(Of LKTuitionBillingModel)
            ' The where clause goes after LookupSQL's joins, so the key filter and RecordDeleted
            ' test apply to the joined rows.
            Using cmdGet As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TuitionBilling = '{0}' and " & strTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdGet.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmdGet.ExecuteReaderAsync()
                        While sdr.Read
                            objReply.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdGet)
                End Try
            End Using
        Else
            ' A validation failure returns a fresh reply with the validation error and no model.
            Return New ServerLKModelReplyContext(Of LKTuitionBillingModel) With {.Success = False, .ErrorContext = validateReply.ErrorContext}
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Local billings for one package, excluding soft-deleted rows, in the same sort order as
    ''' TuitionBillingLookupAsync. Guid formatting yields the same lowercase hyphenated text the
    ''' sync methods store, so the quoted text comparison matches. Unlike TuitionBillingLookupAsync,
    ''' it returns a ServerModelListReplyContext.
    ''' </summary>
    Public Async Function TuitionBillingLookupByPackageAsync(ByVal Package As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            ' The quoted {0} placeholder is filled with the Package Guid by String.Format when the
            ' command is built.
            strSQL &= " where " & strTableName & ".Package = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, Package), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' A read or mapping error keeps the rows already added and sets Success False
                    ' with the command text.
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' On validation failure no query runs, and the list stays empty.
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Same shape as the package lookup, filtered on ActivityPlan. Rows whose ActivityPlan is NULL
    ''' never match, because a NULL column does not equal the quoted text.
    ''' </summary>
    Public Async Function TuitionBillingLookupByActivityPlanAsync(ByVal ActivityPlan As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            ' Example: the clause ends "where tblTuitionBilling.ActivityPlan = 'guid-text' and
            ' tblTuitionBilling.RecordDeleted=0 order by tblTuitionBilling.TuitionApplicant" when
            ' the base gives no sort order.
            strSQL &= " where " & strTableName & ".ActivityPlan = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, ActivityPlan), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Local billings for one debtor. Debtor is NOT NULL, so every row has a value to compare.
    ''' </summary>
    Public Async Function TuitionBillingLookupByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".Debtor = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            ' The Debtor index built in ValidateLocalTable covers this where clause.
            Using cmd As New SqliteCommand(String.Format(strSQL, Debtor), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Matches only the Bursary1 column. A bursary stored in Bursary2 is found by
    ''' TuitionBillingLookupByBursary2Async instead.
    ''' </summary>
    Public Async Function TuitionBillingLookupByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".Bursary1 = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, Bursary1), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Counterpart for the Bursary2 column. As with Bursary1, NULL entries never match.
    ''' </summary>
    Public Async Function TuitionBillingLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".Bursary2 = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, Bursary2), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Local billings for one remission. Remission is nullable, so rows without one are excluded.
    ''' </summary>
    Public Async Function TuitionBillingLookupByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".Remission = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, Remission), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Local billings for one applicant. With the default sort, every returned row shares the same
    ''' TuitionApplicant value, so the order by gives no further ordering among them.
    ''' </summary>
    Public Async Function TuitionBillingLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".TuitionApplicant = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            Using cmd As New SqliteCommand(String.Format(strSQL, TuitionApplicant), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
    ''' <summary>
    ''' Local billings for one activity rate. ActivityRate is NOT NULL, and the ActivityRate index
    ''' covers the filter.
    ''' </summary>
    Public Async Function TuitionBillingLookupByActivityRateAsync(ByVal ActivityRate As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionBillingModel))
        Dim objReply As New ServerModelListReplyContext(Of LKTuitionBillingModel)
        Dim validateReply = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName = "tblTuitionBilling"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        If validateReply.Success Then
            Dim strSQL As String = ""
            Dim strOrderBy As String = Me.GetLookupListSortOrder
            If strOrderBy = "" Then
                strOrderBy = "order by " & strTableName & ".TuitionApplicant"
            End If
            strSQL = Me.LookupSQL(UseMasterDatabase)
            strSQL &= " where " & strTableName & ".ActivityRate = '{0}' and " & strTableName & ".RecordDeleted=0 " & strOrderBy
            ' As in the other lookups, the Guid is formatted into the quoted placeholder, and any
            ' failure is reported in the reply rather than thrown.
            Using cmd As New SqliteCommand(String.Format(strSQL, ActivityRate), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            objReply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            objReply.Success = False
            objReply.ErrorContext = validateReply.ErrorContext
        End If
        Return objReply
    End Function
End Class
