' Keeps a local SQLite copy of the card schedule line table at a fixed schema version, maps its
' rows to lookup models, and wraps the remote calls that fetch card schedule lines.
' ValidateLocalTable compares the version stored in tblSyncTables with the version in code. When
' they differ or the table is missing, it drops and recreates the table and its indexes, then
' records the new version. LookupSQL and ReadLookup work as a pair: the first builds the query
' text and the second turns each returned row into an LKCardScheduleLineModel. The API functions
' build query strings and pass them to the inherited GetAsync and GetListAsync.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class CardScheduleLineProxy
  Inherits TortenixBaseProxy

#Region "Constructors"
  ''' <summary>
  ''' Sets nothing itself, so APIKey keeps whatever value it has after the base class is
  ''' constructed.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Me is required because the parameter has the same name as the inherited APIKey member and
  ''' would otherwise shadow it.
  ''' </summary>
  Public Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub
#End Region

#Region "Local Database"
  ''' <summary>
  ''' Validates the local version of the database table.
  ''' </summary>
  ''' <param name="UseMasterDatabase">Indicates if the master database should be checked instead of the local database.</param>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ' True means the table was already current; it becomes False only after a drop and rebuild
    ' below.
    Dim Result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

    Dim TableName As String = "tblCardScheduleLine"
    ' The master copy is a separate table, for example tblCardScheduleLineMaster, and every
    ' statement below uses this name, so the two copies are versioned and rebuilt independently.
    If UseMasterDatabase Then TableName &= "Master"

    ' ValidatedObjectList acts as a cache: once a name is in it, later calls skip all database
    ' checks and return True without touching SQLite.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      ' The schema version the CREATE statement below represents. The insert and update into
      ' tblSyncTables further down write the literal 1, so those must change together with this
      ' value.
      Dim MasterVersion As Integer = 1

      ' The code below treats a version of -1 as having no tblSyncTables row for this name.
      Dim LocalReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not LocalReply.Success Then
        ' Converts the failed version reply into a Boolean reply with ReplyObject False.
        Result = LocalReply.asServerObjectReplyContext(Of Boolean)(False)
        Return Result
      End If

      Dim DoesObjectExistReply = LocalDatabase.TableExists(TableName)
      If Not DoesObjectExistReply.Success Then
        Return DoesObjectExistReply
      End If

      ' Stored version 0 with the table present leads to a drop and recreate. Stored version 1
      ' with the table missing leads to a create only, with no drop.
      If LocalReply.ReplyObject <> MasterVersion OrElse DoesObjectExistReply.ReplyObject = False Then
        'New Version. Drop Table and Recreate.
        If DoesObjectExistReply.ReplyObject = True Then
          ' Dropping discards every local row; nothing is migrated into the new table.
          Dim droptableresult = LocalDatabase.ExecuteLocalSQL("Drop table " + TableName)
          If Not droptableresult.Success Then
            Result.Success = False
            Result.ErrorContext = droptableresult.ErrorContext
            Return Result
          End If
        End If

        ' SQLite applies its type affinity rules to declared names such as [money], [nchar] and
        ' [tinyint]. GUIDs are stored as text and parsed back in ReadLookup.
        Dim lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE TABLE " + TableName + "(")
        lsb_createsQL.AppendLine("  [CardScheduleLine] [text]  Not NULL Primary Key, ")
        lsb_createsQL.AppendLine("  [CardSchedule] [text]  Not NULL, ")
        lsb_createsQL.AppendLine("  [DueDate] [datetime]  Not NULL, ")
        lsb_createsQL.AppendLine("  [ScheduleDate] [datetime]  Not NULL, ")
        lsb_createsQL.AppendLine("  [ProcessDate] [datetime]  NULL, ")
        lsb_createsQL.AppendLine("  [Amount] [money]  Not NULL, ")
        lsb_createsQL.AppendLine("  [Status] [nchar]  Not NULL, ")
        lsb_createsQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        lsb_createsQL.AppendLine("  [Attempts] [tinyint]  Not NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction1] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction2] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction3] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction4] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransactionManual] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransactionNoticeEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction1FailedEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction2FailedEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction3FailedEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransaction4FailedEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [CardTransactionSuccessEmail] [text]  NULL, ")
        lsb_createsQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        lsb_createsQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        lsb_createsQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Dim createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If

        ' SQLite index names share one namespace per database, so each index name is prefixed with
        ' the table name to keep the master and local indexes from colliding.
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardSchedule On " + TableName + " (CardSchedule)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        ' Each index build repeats the same pattern, and the first failure returns with the table
        ' created but its remaining indexes missing.
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransactionManual On " + TableName + " (CardTransactionManual)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction1 On " + TableName + " (CardTransaction1)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction2 On " + TableName + " (CardTransaction2)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction3 On " + TableName + " (CardTransaction3)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction4 On " + TableName + " (CardTransaction4)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransactionNoticeEmail On " + TableName + " (CardTransactionNoticeEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction1FailedEmail On " + TableName + " (CardTransaction1FailedEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction2FailedEmail On " + TableName + " (CardTransaction2FailedEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction3FailedEmail On " + TableName + " (CardTransaction3FailedEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransaction4FailedEmail On " + TableName + " (CardTransaction4FailedEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_CardTransactionSuccessEmail On " + TableName + " (CardTransactionSuccessEmail)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If


        ' DueDate is the only non-GUID column that gets an index.
        lsb_createsQL = New Text.StringBuilder
        lsb_createsQL.AppendLine("CREATE INDEX " + TableName + "_DueDate On " + TableName + " (DueDate)")
        createtableresult = LocalDatabase.ExecuteLocalSQL(lsb_createsQL.ToString)
        If Not createtableresult.Success Then
          Result.Success = False
          Result.ErrorContext = createtableresult.ErrorContext
          Return Result
        End If


        ' The positional insert relies on tblSyncTables having the table name and the version as
        ' its columns, in that order.
        If LocalReply.ReplyObject = -1 Then
          createtableresult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" + TableName + "',1)")
          If Not createtableresult.Success Then
            Result.Success = False
            Result.ErrorContext = createtableresult.ErrorContext
            Return Result
          End If
        Else
          createtableresult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" + TableName + "'")
          If Not createtableresult.Success Then
            Result.Success = False
            Result.ErrorContext = createtableresult.ErrorContext
            Return Result
          End If
        End If

        ' False tells the caller the table was just created and is empty.
        Result.ReplyObject = False

      End If

      ' Reached only after a successful check or rebuild; every failure above returns first, so a
      ' table that failed is checked again on the next call.
      LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
    End If

    Return Result
  End Function

  ''' <summary>
  ''' Read method used for SQLite reads to fill the model.
  ''' </summary>
  ''' <param name="sdr">A lite sqlite data reader</param>
  ''' <returns>LKCardScheduleLineModel.</returns>
  Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKCardScheduleLineModel
    ' Columns are read by name, so their order in the query does not matter. Guid.Parse throws on
    ' malformed text, and CDate or CStr throw if a NOT NULL column somehow holds DBNull.
    Dim model As New LKCardScheduleLineModel
    model.CardScheduleLine = Guid.Parse(CStr(sdr("CardScheduleLine")))
    model.CardSchedule = Guid.Parse(CStr(sdr("CardSchedule")))
    model.DueDate = CDate(sdr("DueDate"))
    model.ScheduleDate = CDate(sdr("ScheduleDate"))
    ' Nullable columns go through ReadSQLiteNullable with the target type given both as the
    ' generic argument and as a name string.
    model.ProcessDate = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ProcessDate"), "DateTime")
    model.Amount = CDec(sdr("Amount"))
    model.Status = CStr(sdr("Status"))
    model.Notes = CStr(sdr("Notes"))
    ' CByte throws OverflowException for any stored value outside 0 to 255.
    model.Attempts = CByte(sdr("Attempts"))
    model.CardTransaction1 = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction1"), "Guid")
    model.CardTransaction2 = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction2"), "Guid")
    model.CardTransaction3 = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction3"), "Guid")
    model.CardTransaction4 = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction4"), "Guid")
    model.CardTransactionManual = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransactionManual"), "Guid")
    model.CardTransactionNoticeEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransactionNoticeEmail"), "Guid")
    model.CardTransaction1FailedEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction1FailedEmail"), "Guid")
    model.CardTransaction2FailedEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction2FailedEmail"), "Guid")
    model.CardTransaction3FailedEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction3FailedEmail"), "Guid")
    model.CardTransaction4FailedEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransaction4FailedEmail"), "Guid")
    ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not mapped onto the lookup model.
    model.CardTransactionSuccessEmail = Tortenix.DataProxy.ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("CardTransactionSuccessEmail"), "Guid")
    Return model
  End Function

  ''' <summary>
  ''' Standard Lookup SQL for table.
  ''' </summary>
  ''' <param name="UseMasterDatabase">Indicates if the master database should be used.</param>
  ''' <returns>System.String.</returns>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim tablename As String
    tablename = "tblCardScheduleLine"
    If UseMasterDatabase Then tablename &= "Master"
    ' No WHERE clause is added, so the rows returned include those with RecordDeleted set.
    Return "Select * from " + tablename
  End Function

#End Region

#Region "API"
  Public Async Function GetCardScheduleLineListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
    ' The Booleans interpolate as True or False, for example
    ' IncludeArchive=False&Offset=0&Take=50. Integers and Booleans need no URL escaping.
    Dim Params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronization context.
    Return Await Me.GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineListAsync", Params, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetCardScheduleLineAsync(CardScheduleLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CardScheduleLineModel))
    ' A Guid interpolates in its default hyphenated 36-character form.
    Dim Params = $"CardScheduleLine={CardScheduleLine}"

    ' The single-record call uses the bare CardScheduleLine route, while the list calls append the
    ' method name to the route.
    Return Await Me.GetAsync(Of CardScheduleLineModel)("CardScheduleLine", Params, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetCardScheduleLineByCardScheduleAsync(CardSchedule As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
    Dim Params = $"CardSchedule={CardSchedule}"

    ' Returns a list because many lines can share one CardSchedule, matching the non-unique
    ' CardSchedule index on the local table.
    Return Await Me.GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardScheduleAsync", Params, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetCardScheduleLineByCardTransactionManualAsync(CardTransactionManual As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
    Dim Params = $"CardTransactionManual={CardTransactionManual}"

    ' Returns a list rather than one record; the local CardTransactionManual index is likewise not
    ' unique.
    Return Await Me.GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransactionManualAsync", Params, UseMaster).ConfigureAwait(False)
  End Function

#End Region

End Class
