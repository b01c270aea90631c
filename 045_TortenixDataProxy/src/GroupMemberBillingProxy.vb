' Keeps a local SQLite copy of group member billing rows and passes remote list, fetch and update
' calls for the same records to the inherited service helpers. Every local operation first calls
' ValidateLocalTable. That method creates or rebuilds the table, either plain or with a "Master"
' suffix, when its recorded schema version differs, then caches the name so later calls skip the
' check. The sync methods write server rows into that table with an upsert keyed on
' GroupMemberBilling, and they either delete rows outright or flag them through RecordDeleted. The
' lookup methods join the table to academic year and invoice tables through LookupSQL, hide
' flagged rows, and turn each result row into a lookup model with ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each member talks either to the inherited remote helpers (GetListAsync, GetAsync, UpdateAsync,
''' UpdateListAsync, GetToSyncAsync) or to the shared LocalDatabase connection. The class declares
''' no fields of its own, so all state it relies on lives in the base class and in LocalDatabase.
''' </summary>
Public Class GroupMemberBillingProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey as whatever the base constructor sets; use the other overload when remote
    ''' calls need a key from the caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property after base construction, so it is set before
    ''' any remote call made through this instance.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#Region "Local Database"

    ''' <summary>
    ''' Ensures the local billing table exists with the schema built below. On any failing step it
    ''' returns Success False with that step's error. Otherwise ReplyObject is True when the table
    ''' was already valid (cached, or present at the current version) and False when it was just
    ''' created or rebuilt. The plain table and the "Master" table are checked, versioned and cached
    ''' separately.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim src As New ServerObjectReplyContext(Of Boolean)
        src.ReplyObject = True
        Dim TableName As String = "tblGroupMemberBilling"
        ' The "Master" suffix gives tblGroupMemberBillingMaster, a separate table with its own
        ' tblSyncTables row, its own index names and its own cache entry.
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        ' ValidatedObjectList is shared through LocalDatabase. Once a name is added at the end of
        ' this method, the version and existence queries are not run again for that name.
        If Not (LocalDatabase.ValidatedObjectList.Contains(TableName)) Then
            ' Schema version this code builds. The insert and update of tblSyncTables further down
            ' write the same literal 10, so all three must change together whenever the column
            ' list or indexes change.
            Dim CurrentVersionNo As Integer = 10
            ' Version recorded for this table. A result of -1 later leads to a new tblSyncTables
            ' row, and any other value leads to an update of the existing row.
            Dim VRslt As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' A failed version read is converted to a Boolean reply carrying the same error, and
            ' nothing is created or cached.
            If Not (VRslt.Success) Then
                src = VRslt.asServerObjectReplyContext(False)
                Return src
            End If
            Dim TRslt As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not (TRslt.Success) Then
                Return TRslt
            End If
            ' Rebuilds when the stored version differs or the table is absent. For example, a
            ' stored 9 with the table present drops and recreates it and loses its rows, while a
            ' stored 10 with the table missing creates it without a drop.
            If (VRslt.ReplyObject <> CurrentVersionNo) OrElse Not (TRslt.ReplyObject) Then
                ' The drop runs only when the table exists, so a missing table does not make DROP
                ' fail before CREATE.
                If (TRslt.ReplyObject) Then
                    Dim dtrslt As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not (dtrslt.Success) Then
                        src.Success = False
                        src.ErrorContext = dtrslt.ErrorContext
                        Return src
                    End If
                End If
                ' This column list must stay in step with the parameter names in
                ' UpdateGroupMemberBillingListToSyncAsync and with the reads in ReadLookup.
                ' Bursary1, Bursary2, Remission, Package and the two timestamps are the nullable
                ' columns; every other column needs a value on insert.
                Dim SQLCommand As New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE TABLE " & TableName & "(")
                SQLCommand.AppendLine("  [GroupMemberBilling] [text]  Not NULL Primary Key, ")
                SQLCommand.AppendLine("  [GroupMemberID] [text]  Not NULL, ")
                SQLCommand.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                SQLCommand.AppendLine("  [Debtor] [text]  Not NULL, ")
                SQLCommand.AppendLine("  [Cost] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
                SQLCommand.AppendLine("  [Discount] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [Bursary1] [text]  NULL, ")
                SQLCommand.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [Bursary2] [text]  NULL, ")
                SQLCommand.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [Remission] [text]  NULL, ")
                SQLCommand.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [VATRate] [real]  Not NULL, ")
                SQLCommand.AppendLine("  [VATValue] [money]  Not NULL, ")
                SQLCommand.AppendLine("  [Package] [text]  NULL, ")
                ' RecordDeleted is written as 0 by the sync insert and as 1 by the soft delete,
                ' and every lookup in this class filters on 0.
                SQLCommand.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                SQLCommand.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQLCommand.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' If this step or any later one fails, the version row is not written and the name
                ' is not cached. The next call then sees a mismatch, finds the table, and drops
                ' and rebuilds it again.
                Dim ctrslt As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                ' Each secondary index covers a column used by one of the by-key lookups below.
                ' Index names are prefixed with the table name so the plain and "Master" tables do
                ' not clash.
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_GroupMemberID On " & TableName & " (GroupMemberID)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                SQLCommand = New System.Text.StringBuilder
                SQLCommand.AppendLine("CREATE INDEX " & TableName & "_Package On " & TableName & " (Package)")
                ctrslt = LocalDatabase.ExecuteLocalSQL(SQLCommand.ToString)
                If Not (ctrslt.Success) Then
                    src.Success = False
                    src.ErrorContext = ctrslt.ErrorContext
                    Return src
                End If
                ' The version row is written only after the table and every index have succeeded,
                ' so a recorded 10 implies a complete table.
                If VRslt.ReplyObject = -1 Then
                    ' The table name and version are the two values inserted, so tblSyncTables is
                    ' expected to have exactly those two columns in that order.
                    ctrslt = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',10)")
                    If Not (ctrslt.Success) Then
                        src.Success = False
                        src.ErrorContext = ctrslt.ErrorContext
                        Return src
                    End If
                Else
                    ctrslt = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=10 where TableName = '" & TableName & "'")
                    If Not (ctrslt.Success) Then
                        src.Success = False
                        src.ErrorContext = ctrslt.ErrorContext
                        Return src
                    End If
                End If
                ' False tells the caller the table was freshly built.
                ' GetGroupMemberBillingToSyncAsync passes this flag straight on to GetToSyncAsync.
                src.ReplyObject = False
            End If
            ' Reached only on the success path, both after a rebuild and when the stored version
            ' already matched.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return src
    End Function

#End Region

#Region "Model"

    ''' <summary>
    ''' Maps one joined row from LookupSQL into a lookup model. Key columns are stored as text and
    ''' parsed with Guid.Parse, so a malformed or null value throws, and every caller in this class
    ''' catches that into its reply. Optional Guid columns go through ReadSQLiteNullable instead.
    ''' Package, RecordDeleted and the two timestamps are not read into the model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGroupMemberBillingModel
        Dim src As New LKGroupMemberBillingModel
        src.GroupMemberBilling = Guid.Parse(CStr(sdr("GroupMemberBilling")))
        src.GroupMemberID = Guid.Parse(CStr(sdr("GroupMemberID")))
        src.AcademicYear = Guid.Parse(CStr(sdr("AcademicYear")))
        src.Debtor = Guid.Parse(CStr(sdr("Debtor")))
        ' CDec, CSng and CInt convert whatever value SQLite returns for the money, real and
        ' integer columns into the model's numeric types.
        src.Cost = CDec((sdr("Cost")))
        src.DiscountDsc = CStr((sdr("DiscountDsc")))
        src.Discount = CDec((sdr("Discount")))
        src.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("Bursary1")), "Guid")
        src.Bursary1Amt = CDec((sdr("Bursary1Amt")))
        src.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("Bursary2")), "Guid")
        src.Bursary2Amt = CDec((sdr("Bursary2Amt")))
        src.Remission = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("Remission")), "Guid")
        src.RemissionAmt = CDec((sdr("RemissionAmt")))
        src.GoodsValue = CDec((sdr("GoodsValue")))
        src.VATRate = CSng((sdr("VATRate")))
        src.VATValue = CDec((sdr("VATValue")))
        ' These last four fields come from the joined academic year and invoice tables, so the
        ' reader must come from LookupSQL and not from a plain select of the billing table.
        src.AcademicYearDsc = CStr((sdr("AcademicYearDsc")))
        src.AcademicYearNo = CInt((sdr("AcademicYearNo")))
        src.TransNo = CInt((sdr("TransNo")))
        src.TransID = Guid.Parse(CStr(sdr("TransID")))
        Return src
    End Function

    ''' <summary>
    ''' Base query for all local lookups; callers append their own where and order clauses to the
    ''' returned text. The SQL is passed to the inherited TransformLookupSQL together with
    ''' UseMasterDatabase. Because all three joins are inner joins, a billing row appears only if it
    ''' has a matching academic year and at least one invoice line whose SourceID equals its key. It
    ''' then appears once for each such line.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Return TransformLookupSQL("select tblGroupMemberBilling.GroupMemberBilling,
tblGroupMemberBilling.GroupMemberID,
tblGroupMemberBilling.AcademicYear,
tblGroupMemberBilling.Debtor,
tblGroupMemberBilling.Cost,
tblGroupMemberBilling.DiscountDsc,
tblGroupMemberBilling.Discount,
tblGroupMemberBilling.Bursary1,
tblGroupMemberBilling.Bursary1Amt,
tblGroupMemberBilling.Bursary2,
tblGroupMemberBilling.Bursary2Amt,
tblGroupMemberBilling.Remission,
tblGroupMemberBilling.RemissionAmt,
tblGroupMemberBilling.GoodsValue,
tblGroupMemberBilling.VATRate,
tblGroupMemberBilling.VATValue,
tblAcademicYear.AcademicYearDsc,
tblAcademicYear.AcademicYearNo,
tblDLInvoice.TransNo,
tblDLInvoice.TransID
from tblGroupMemberBilling
inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblGroupMemberBilling.AcademicYear
inner join tblDLInvoiceLine on SourceID=tblGroupMemberBilling.GroupMemberBilling
inner join tblDLInvoice on tblDLInvoice.TransID=tblDLInvoiceLine.TransID", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Orders lookup lists by academic year number. The lookup methods fall back to ordering by
    ''' GroupMemberID only when this returns an empty string.
    ''' </summary>
    Protected Overrides Function GetLookupListSortOrder() As String
        Return "order by tblAcademicYear.AcademicYearNo"
    End Function

    ''' <summary>
    ''' Remote paged list. The arguments are sent as a query string in which Booleans format as True
    ''' or False, for example IncludeArchive=True&amp;Offset=0&amp;Take=50. The reply from
    ''' GetListAsync is returned unchanged.
    ''' </summary>
    Public Async Function GetGroupMemberBillingListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingListAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Fetches one record by key from the remote "GroupMemberBilling" endpoint. The Guid is
    ''' formatted in its standard hyphenated text form.
    ''' </summary>
    Public Async Function GetGroupMemberBillingAsync(ByVal GroupMemberBilling As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("GroupMemberBilling={0}", GroupMemberBilling)
        Dim mdlResult As ServerModelReplyContext(Of GroupMemberBillingModel) = Await GetAsync(Of GroupMemberBillingModel)("GroupMemberBilling", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Each remote By method sends a single key as one named query parameter to an endpoint of the
    ''' same name and returns the list reply untouched. Unlike the local lookups, none of them
    ''' validates or reads the local table.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("AcademicYear={0}", AcademicYear)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByAcademicYearAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on the group member key.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("GroupMemberID={0}", GroupMemberID)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByGroupMemberIDAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on the debtor key.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("Debtor={0}", Debtor)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByDebtorAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on the first bursary key; the parameter is a plain Guid, so records
    ''' with no first bursary cannot be requested here.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("Bursary1={0}", Bursary1)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByBursary1Async", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on the second bursary key, with the same non-null parameter as the
    ''' first.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("Bursary2={0}", Bursary2)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByBursary2Async", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on the remission key.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("Remission={0}", Remission)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByRemissionAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function

    ''' <summary>
    ''' Remote list filtered on Package. The local table stores Package, but ReadLookup does not
    ''' return it in the lookup model.
    ''' </summary>
    Public Async Function GetGroupMemberBillingByPackageAsync(ByVal Package As Guid, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of GroupMemberBillingModel))
        Dim ParamString As String = String.Format("Package={0}", Package)
        Dim mdlResult As ServerModelListReplyContext(Of GroupMemberBillingModel) = Await GetListAsync(Of GroupMemberBillingModel)("GroupMemberBilling/GetGroupMemberBillingByPackageAsync", ParamString, UseMaster).ConfigureAwait(False)
        Return mdlResult
    End Function


    ''' <summary>
    ''' Sends one model to the remote update. AcceptAllChanges runs only when the reply succeeds, so
    ''' after a failure the model keeps its change state and can be sent again.
    ''' </summary>
    Public Async Function UpdateGroupMemberBillingAsync(ByVal GroupMemberBillingModel As GroupMemberBillingModel, Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim rslt As ServerReplyContext = Await UpdateAsync(Of GroupMemberBillingModel)("GroupMemberBilling", GroupMemberBillingModel, UseMaster).ConfigureAwait(False)
        If (rslt.Success) Then
            GroupMemberBillingModel.AcceptAllChanges()
        End If
        Return rslt
    End Function

    Public Async Function UpdateGroupMemberBillingListAsync(ByVal GroupMemberBillingModels As List(Of GroupMemberBillingModel), Optional ByVal UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        ' An empty input list returns a newly created ServerReplyContext without contacting the
        ' server.
        If (GroupMemberBillingModels.Count > 0) Then
            ' Only added, modified or deleted models are sent. If the list is non-empty but none
            ' of its models qualify, UpdateListAsync is still called with an empty list.
            Dim UpdateList As List(Of GroupMemberBillingModel) = GroupMemberBillingModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim rslt As ServerReplyContext = Await UpdateListAsync(Of GroupMemberBillingModel)("GroupMemberBilling", UpdateList, UseMaster).ConfigureAwait(False)
            If (rslt.Success) Then
                ' Changes are accepted only on the models that were actually sent, and only after
                ' the whole batch succeeds.
                For Each cmd As GroupMemberBillingModel In UpdateList
                    cmd.AcceptAllChanges()
                Next
            End If
            Return rslt
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reads server rows changed since LastSyncDateTime, in pages of Take rows starting at Offset.
    ''' The local table is validated first, and its ReplyObject (False when the table was just
    ''' rebuilt) is passed to GetToSyncAsync as its second argument.
    ''' </summary>
    Public Async Function GetGroupMemberBillingToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of syncGroupMemberBillingModel))
        Dim VResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (VResult.Success) Then
            Dim rslt As ServerLKModelListReplyContext(Of syncGroupMemberBillingModel) = Await GetToSyncAsync(Of syncGroupMemberBillingModel)("GroupMemberBilling", VResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
            Return rslt
        End If
        ' When validation fails, the method returns an empty list reply carrying the validation
        ' error, and the server is not called.
        Dim src As New ServerLKModelListReplyContext(Of syncGroupMemberBillingModel)
        src.SetError(VResult.ErrorContext, "")
        Return src
    End Function

    ''' <summary>
    ''' Single-record form: wraps the model in a one-item list and delegates, so both forms share
    ''' the same upsert and timestamp rules.
    ''' </summary>
    Public Async Function UpdateGroupMemberBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupMemberBillingModel As syncGroupMemberBillingModel, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim rslt As ServerReplyContext = Await UpdateGroupMemberBillingListToSyncAsync(RecordInSync, New List(Of syncGroupMemberBillingModel) From {syncGroupMemberBillingModel}, UseMasterDatabase)
        Return rslt
    End Function

    ''' <summary>
    ''' Upserts server rows into the local table. RecordInSync True marks each row as matching the
    ''' server, with ModifiedDateTime null and LastSyncDateTime set to now. False marks each row as
    ''' changed locally, with ModifiedDateTime set to now and LastSyncDateTime taken from the model.
    ''' Rows are written one at a time with no enclosing transaction, so after an error the rows
    ''' written before it remain.
    ''' </summary>
    Public Async Function UpdateGroupMemberBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupMemberBillingModels As List(Of syncGroupMemberBillingModel), Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim VResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (VResult.Success) Then
            Dim TableName As String = "tblGroupMemberBilling"
            If (UseMasterDatabase) Then
                TableName = TableName & "Master"
            End If

            ' All three commands are built once before the loop and reused for every row; each row
            ' clears and re-adds its parameters.
            Dim SelectCommand As SqliteCommand = New SqliteCommand("Select [GroupMemberBilling] from " & TableName & " where GroupMemberBilling = @GroupMemberBilling", LocalDatabase.LocalDatabaseConnection)
            SelectCommand.CommandType = CommandType.Text
            ' The update leaves RecordDeleted as it was, so a soft-deleted row stays hidden from
            ' lookups even after its data is overwritten; only the insert writes RecordDeleted 0.
            Dim UpdateCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [GroupMemberBilling] = @GroupMemberBilling,[GroupMemberID] = @GroupMemberID,[AcademicYear] = @AcademicYear,[Debtor] = @Debtor,[Cost] = @Cost,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[Bursary1] = @Bursary1,[Bursary1Amt] = @Bursary1Amt,[Bursary2] = @Bursary2,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[GoodsValue] = @GoodsValue,[VATRate] = @VATRate,[VATValue] = @VATValue,[Package] = @Package,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [GroupMemberBilling]= @GroupMemberBilling", LocalDatabase.LocalDatabaseConnection)
            UpdateCommand.CommandType = CommandType.Text
            Dim InsertCommand As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([GroupMemberBilling],[GroupMemberID],[AcademicYear],[Debtor],[Cost],[DiscountDsc],[Discount],[Bursary1],[Bursary1Amt],[Bursary2],[Bursary2Amt],[Remission],[RemissionAmt],[GoodsValue],[VATRate],[VATValue],[Package],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@GroupMemberBilling,@GroupMemberID,@AcademicYear,@Debtor,@Cost,@DiscountDsc,@Discount,@Bursary1,@Bursary1Amt,@Bursary2,@Bursary2Amt,@Remission,@RemissionAmt,@GoodsValue,@VATRate,@VATValue,@Package,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            InsertCommand.CommandType = CommandType.Text
            Dim src As New ServerReplyContext
            Try
                For Each smdl As syncGroupMemberBillingModel In syncGroupMemberBillingModels
                    Dim NewRecord As Boolean = False
                    ' For a database flagged as new, the existence query is skipped and every row
                    ' takes the insert branch.
                    If (LocalDatabase.IsNewDatabase) Then
                        NewRecord = False
                    Else
                        SelectCommand.Parameters.Clear()
                        SelectCommand.Parameters.AddWithValue("@GroupMemberBilling", smdl.GroupMemberBilling.ToString)
                        Try
                            Using dr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                                ' NewRecord ends True when the select returns any row for this
                                ' key. True sends the row to the UPDATE and False sends it to the
                                ' INSERT.
                                Do While dr.Read
                                    NewRecord = True
                                Loop
                            End Using
                        Catch ex As Exception
                            ' A failed existence query returns at once with the command text
                            ' attached, and the Finally still disposes all three commands.
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                            Return src
                        End Try
                    End If
                    If (NewRecord) Then
                        UpdateCommand.Parameters.Clear()
                        ' Guid values are stored through ToString, which is the same text form the
                        ' lookups format into their where clauses, so stored and queried keys
                        ' match.
                        UpdateCommand.Parameters.AddWithValue("@GroupMemberBilling", smdl.GroupMemberBilling.ToString)
                        UpdateCommand.Parameters.AddWithValue("@GroupMemberID", smdl.GroupMemberID.ToString)
                        UpdateCommand.Parameters.AddWithValue("@AcademicYear", smdl.AcademicYear.ToString)
                        UpdateCommand.Parameters.AddWithValue("@Debtor", smdl.Debtor.ToString)
                        UpdateCommand.Parameters.AddWithValue("@Cost", smdl.Cost)
                        UpdateCommand.Parameters.AddWithValue("@DiscountDsc", smdl.DiscountDsc)
                        UpdateCommand.Parameters.AddWithValue("@Discount", smdl.Discount)
                        ' Optional Guids go through SetSQLiteNullable, the counterpart of
                        ' ReadSQLiteNullable in ReadLookup.
                        UpdateCommand.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(smdl.Bursary1, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@Bursary1Amt", smdl.Bursary1Amt)
                        UpdateCommand.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(smdl.Bursary2, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@Bursary2Amt", smdl.Bursary2Amt)
                        UpdateCommand.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(smdl.Remission, "Guid"))
                        UpdateCommand.Parameters.AddWithValue("@RemissionAmt", smdl.RemissionAmt)
                        UpdateCommand.Parameters.AddWithValue("@GoodsValue", smdl.GoodsValue)
                        UpdateCommand.Parameters.AddWithValue("@VATRate", smdl.VATRate)
                        UpdateCommand.Parameters.AddWithValue("@VATValue", smdl.VATValue)
                        UpdateCommand.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(smdl.Package, "Guid"))
                        ' Timestamps are written as text in yyyy-MM-dd HH:mm form at minute
                        ' precision using local time, so seconds on both Date.Now and the model's
                        ' LastSyncDateTime are dropped.
                        If (RecordInSync) Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", smdl.LastSyncDateTime))
                        End If
                        Try
                            Await UpdateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' A failed update returns at once, leaving the remaining rows
                            ' unwritten and earlier rows in place.
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                            Return src
                        End Try
                    Else
                        InsertCommand.Parameters.Clear()
                        ' The insert binds the same parameters as the update and adds
                        ' RecordDeleted 0 directly in its SQL text.
                        InsertCommand.Parameters.AddWithValue("@GroupMemberBilling", smdl.GroupMemberBilling.ToString)
                        InsertCommand.Parameters.AddWithValue("@GroupMemberID", smdl.GroupMemberID.ToString)
                        InsertCommand.Parameters.AddWithValue("@AcademicYear", smdl.AcademicYear.ToString)
                        InsertCommand.Parameters.AddWithValue("@Debtor", smdl.Debtor.ToString)
                        InsertCommand.Parameters.AddWithValue("@Cost", smdl.Cost)
                        InsertCommand.Parameters.AddWithValue("@DiscountDsc", smdl.DiscountDsc)
                        InsertCommand.Parameters.AddWithValue("@Discount", smdl.Discount)
                        InsertCommand.Parameters.AddWithValue("@Bursary1", ProxyHelper.SetSQLiteNullable(smdl.Bursary1, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@Bursary1Amt", smdl.Bursary1Amt)
                        InsertCommand.Parameters.AddWithValue("@Bursary2", ProxyHelper.SetSQLiteNullable(smdl.Bursary2, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@Bursary2Amt", smdl.Bursary2Amt)
                        InsertCommand.Parameters.AddWithValue("@Remission", ProxyHelper.SetSQLiteNullable(smdl.Remission, "Guid"))
                        InsertCommand.Parameters.AddWithValue("@RemissionAmt", smdl.RemissionAmt)
                        InsertCommand.Parameters.AddWithValue("@GoodsValue", smdl.GoodsValue)
                        InsertCommand.Parameters.AddWithValue("@VATRate", smdl.VATRate)
                        InsertCommand.Parameters.AddWithValue("@VATValue", smdl.VATValue)
                        InsertCommand.Parameters.AddWithValue("@Package", ProxyHelper.SetSQLiteNullable(smdl.Package, "Guid"))
                        ' Uses the same RecordInSync rule as the update branch, so a row's
                        ' timestamps do not depend on whether it already existed.
                        If (RecordInSync) Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", smdl.LastSyncDateTime))
                        End If
                        Try
                            Await InsertCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' A failed insert leaves the loop with Exit For instead of returning.
                            ' The method still returns src with the error after disposal, and
                            ' later rows are not written.
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Failures outside the per-command handlers record the local connection string as
                ' the additional information instead of the command text.
                src.Success = False
                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                src.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Runs on every exit from the Try, including the early returns inside the loop.
                SelectCommand.Dispose()
                UpdateCommand.Dispose()
                InsertCommand.Dispose()
            End Try
            Return src
        End If
        ' When validation fails, its error is returned as a plain ServerReplyContext and nothing
        ' is written.
        Return VResult.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Removes one row locally. RecordInSync True deletes it outright. False sets RecordDeleted to
    ''' 1, so the row stays in the table but every lookup here hides it. A key with no row affects
    ''' nothing and still returns the new reply with no error set.
    ''' </summary>
    Public Async Function DeleteGroupMemberBillingToSyncAsync(ByVal RecordInSync As Boolean, ByVal GroupMemberBilling As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim VResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (VResult.Success) Then
            Dim TableName As String = "tblGroupMemberBilling"
            If (UseMasterDatabase) Then
                TableName = TableName & "Master"
            End If

            Dim src As New ServerReplyContext
            If (RecordInSync) Then
                Dim DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [GroupMemberBilling] = @GroupMemberBilling", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        ' The key is bound as a parameter in the same text form used when rows are
                        ' stored.
                        DeleteCommand.Parameters.AddWithValue("@GroupMemberBilling", GroupMemberBilling.ToString)
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            Else
                ' The soft-delete branch builds its own command and disposes it the same way the
                ' hard delete does.
                Dim DeleteCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted=1 where [GroupMemberBilling] = @GroupMemberBilling", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        DeleteCommand.Parameters.AddWithValue("@GroupMemberBilling", GroupMemberBilling.ToString)
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            End If
            Return src
        End If
        Return VResult.ToServerReplyContext
    End Function

    ''' <summary>
    ''' List form of the local delete. All keys go into one IN clause, so the whole list is removed
    ''' or flagged by a single statement.
    ''' </summary>
    Public Async Function DeleteGroupMemberBillingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupMemberBillingGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim VResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (VResult.Success) Then
            Dim TableName As String = "tblGroupMemberBilling"
            If (UseMasterDatabase) Then
                TableName = TableName & "Master"
            End If

            Dim GuidList As String = ""
            ' Builds a quoted, comma-separated list; for example, two keys give 'k1','k2'. Each
            ' key comes from Guid.ToString, so only hex digits and hyphens enter the SQL text.
            For Each smdl As Guid In syncGroupMemberBillingGuids
                If (GuidList <> "") Then
                    GuidList = GuidList & ","
                End If
                GuidList = GuidList & "'" & smdl.ToString & "'"
            Next
            Dim src As New ServerReplyContext
            If (RecordInSync) Then
                ' RecordInSync True deletes the listed rows; the branch below flags them with
                ' RecordDeleted=1 instead, following the same rule as the single-key delete.
                Dim DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [GroupMemberBilling] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            Else
                Dim DeleteCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted=1 where [GroupMemberBilling] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                Using DeleteCommand
                    DeleteCommand.CommandType = CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        src.Success = False
                        src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            End If
            Return src
        End If
        Return VResult.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Returns every visible lookup row, optionally narrowed by a SQL Predicate that the caller
    ''' writes against LookupSQL's column names. Validation runs before anything is read; if it
    ''' fails, its error is copied into the reply and ModelList stays empty.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerLKModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            ' The GroupMemberID fallback is qualified with the table name because the predicate
            ' may refer to joined tables.
            If (OrderBy = "") Then
                OrderBy = "order by " & TableName & ".GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If (Predicate = "") Then
                ' RecordDeleted = 0 hides soft-deleted rows whether or not a predicate is given.
                SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter. For example, Debtor='a' or Debtor='b' becomes
                ' (Debtor='a' or Debtor='b') and tblGroupMemberBilling.RecordDeleted = 0.
                SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Dim Command As SqliteCommand = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    ' Rows are added in the order the query returns them. A read or parse error
                    ' part-way through leaves the rows read so far in ModelList with Success
                    ' False.
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Looks up one visible row by key through the same joined query.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKGroupMemberBillingModel))
        Dim VResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (VResult.Success) Then
            Dim TableName As String = "tblGroupMemberBilling"
            If (UseMasterDatabase) Then
                TableName = TableName & "Master"
            End If

            Dim src As New ServerLKModelReplyContext(Of LKGroupMemberBillingModel)
            ' The key is formatted into the SQL as quoted text, matching how
            ' UpdateGroupMemberBillingListToSyncAsync stores it.
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where GroupMemberBilling = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        ' Each row overwrites Model. When a billing has several invoice lines, the
                        ' last row read wins; when there are none, or the row is flagged deleted,
                        ' Model keeps whatever value the reply was created with.
                        Do While sdr.Read()
                            src.Model = ReadLookup(sdr)
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
            Return src
        End If
        ' When validation fails, the method returns a reply with Success False and the validation
        ' error, without querying.
        Return New ServerLKModelReplyContext(Of LKGroupMemberBillingModel) With {.Success = False, .ErrorContext = VResult.ErrorContext}
    End Function

    ''' <summary>
    ''' Lists visible rows for one academic year. String.Format places the Guid's text form into the
    ''' quoted '{0}' slot after the whole query has been assembled.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByAcademicYearAsync(ByVal AcademicYear As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' This filter qualifies AcademicYear with the billing table name, since
            ' tblAcademicYear in the join has a column of the same name.
            SQL = SQL & " where " & TableName & ".AcademicYear = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows for one group member. The same validate, build, read and collect steps
    ''' are used as in the academic year lookup.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' The column is left unqualified here; it resolves to the billing table as long as no
            ' joined table has a GroupMemberID column.
            SQL = SQL & " where GroupMemberID = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, GroupMemberID), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows for one debtor, with results ordered by GetLookupListSortOrder.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByDebtorAsync(ByVal Debtor As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' The debtor key is compared as text in the same hyphenated form it was stored with.
            SQL = SQL & " where Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, Debtor), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows whose first bursary matches. Rows with a null Bursary1 never match an
    ''' equality test, so they are excluded.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            SQL = SQL & " where Bursary1 = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, Bursary1), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows whose second bursary matches; rows with a null Bursary2 are excluded.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            SQL = SQL & " where Bursary2 = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, Bursary2), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows whose remission matches; rows with a null Remission are excluded.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            SQL = SQL & " where Remission = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, Remission), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

    ''' <summary>
    ''' Lists visible rows for one package. The filter uses the local Package column even though
    ''' ReadLookup does not return it.
    ''' </summary>
    Public Async Function GroupMemberBillingLookupByPackageAsync(ByVal Package As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKGroupMemberBillingModel))
        Dim src As New ServerModelListReplyContext(Of LKGroupMemberBillingModel)
        Dim VRslt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblGroupMemberBilling"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (VRslt.Success) Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then
                OrderBy = "order by GroupMemberID"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' Rows with a null Package never match, and the inner joins in LookupSQL still drop
            ' billings that have no invoice line.
            SQL = SQL & " where Package = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy
            Dim Command As SqliteCommand = New SqliteCommand(String.Format(SQL, Package), LocalDatabase.LocalDatabaseConnection)
            Using Command
                Try
                    Command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await Command.ExecuteReaderAsync()
                        Do While sdr.Read()
                            src.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                End Try
            End Using
        Else
            src.Success = False
            src.ErrorContext = VRslt.ErrorContext
        End If
        Return src
    End Function

#End Region
End Class
