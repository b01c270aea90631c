' Provides the data-access layer for contact activity items, sending CRUD and list calls to a
' remote service through the base proxy and keeping a local SQLite copy of the same records for
' offline lookup and synchronisation. Every local-table method first calls ValidateLocalTable,
' which builds or rebuilds the table when its recorded schema version differs from the one coded
' here, and caches the table name so later calls skip the check. Sync methods then upsert,
' hard-delete or soft-delete rows, stamping ModifiedDateTime and LastSyncDateTime according to
' whether the record already matches the server. Lookup methods read from a shared SELECT joined
' to the contact table, append a filter that hides soft-deleted rows, and map each row through
' ReadLookup. The UseMasterDatabase flag switches every local statement to a table whose name ends
' in "Master", so both tables are validated and cached separately.
Imports Newtonsoft.Json
Imports System.Text
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json.Serialization
Imports Microsoft.Data.Sqlite


''' <summary>
''' Remote calls go through the inherited GetAsync, GetListAsync, GetObjectAsync, UpdateAsync,
''' UpdateListAsync and GetToSyncAsync helpers, while the local methods work on the shared
''' LocalDatabase connection and its ValidatedObjectList cache.
''' </summary>
Public Class ContactActivityItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Creates the proxy without setting APIKey, so whatever value the base class holds is used for
    ''' remote calls.
    ''' </summary>
    Sub New()
        'Just adding an empty New Sub so we don't always have to pass the APIKey.
    End Sub

    ''' <summary>
    ''' Stores the given key on the inherited APIKey property before any remote call is made through
    ''' this instance.
    ''' </summary>
    Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table exists with the current schema version and returns True when it
    ''' was already valid, or False when it was just created or rebuilt. Callers pass that flag on
    ''' to GetToSyncAsync, so a freshly rebuilt table can be treated differently from one that
    ''' already holds data. A failure at any step returns Success = False together with the error
    ''' context from the failing statement.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        'Return state.
        Dim sRC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The master variant uses its own physical table, for example
        ' tblContactActivityItemMaster, with its own version row in tblSyncTables.
        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase = True Then _tableName &= "Master"

        ' Once a table name is in ValidatedObjectList, the whole check is skipped and the default
        ' True reply is returned. For that reason a schema change only takes effect on a table
        ' that has not yet been validated through this list.
        If LocalDatabase.ValidatedObjectList.Contains(_tableName) = False Then

            ' Schema version this code expects. It is compared with the value stored in
            ' tblSyncTables and written back after a rebuild.
            Dim _compareVersionNo = 4

            'Validate the table.
            Dim _objectVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(_tableName)
            ' Without a readable stored version there is no way to decide between keeping and
            ' rebuilding the table, so the error is passed back right away.
            If _objectVersionNo.Success = False Then
                sRC = _objectVersionNo.asServerObjectReplyContext(False)
                Return sRC
            End If

            Dim _objectExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(_tableName)
            ' The existence check's own reply is returned as is, so the caller gets its error
            ' context.
            If _objectExists.Success = False Then Return _objectExists

            'If the version number is off, do the drop and create.
            If _objectVersionNo.ReplyObject <> _compareVersionNo OrElse _objectExists.ReplyObject = False Then

                ' The table is dropped only when it exists, so a missing table does not make the
                ' DROP statement fail. Rebuilding discards every local row, which is why the
                ' method reports False afterwards.
                If _objectExists.ReplyObject = True Then
                    Dim drc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & _tableName & "")
                    If drc.Success = False Then
                        sRC.Success = False
                        sRC.ErrorContext = drc.ErrorContext
                        Return sRC
                    End If
                End If

                'Do the create.
                Dim _SQLString As New StringBuilder
                ' SQLite does not enforce the bracketed declared types. It assigns column affinity
                ' from the type name, so nvarchar behaves as text and int as integer, while bit,
                ' boolean and datetime get numeric affinity. GUID keys are stored as their text
                ' form.
                _SQLString.AppendLine("CREATE TABLE " & _tableName & "(")
                ' ContactActivityItem is the primary key, so each item can appear at most once.
                ' The upsert in UpdateContactActivityItemListToSyncAsync and the single-item
                ' lookup both rely on this.
                _SQLString.AppendLine("  [ContactActivityItem] [text]  Not NULL Primary Key, ")
                _SQLString.AppendLine("  [ContactActivity] [text]  Not NULL, ")
                _SQLString.AppendLine("  [ContactID] [text]  Not NULL, ")
                _SQLString.AppendLine("  [Recipient] [text]  NULL, ")
                _SQLString.AppendLine("  [ToAddress] [nvarchar]  Not NULL, ")
                _SQLString.AppendLine("  [Annotation] [nvarchar]  Not NULL, ")
                _SQLString.AppendLine("  [SubstitutionValues] [nvarchar]  Not NULL, ")
                _SQLString.AppendLine("  [LinkType] [int]  Not NULL, ")
                _SQLString.AppendLine("  [LinkID] [text]  NULL, ")
                _SQLString.AppendLine("  [CCopy] [bit]  Not NULL, ")
                _SQLString.AppendLine("  [BCCopy] [bit]  Not NULL, ")
                _SQLString.AppendLine("  [ViewedDate] [datetime]  NULL, ")
                _SQLString.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted is set to 0 on insert and to 1 by a soft delete. Every lookup
                ' filters on RecordDeleted = 0 to hide soft-deleted rows.
                _SQLString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime is left NULL when a row matches the server and set when it was
                ' changed locally. LastSyncDateTime records when the row last matched the server.
                _SQLString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                _SQLString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim crc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(_SQLString.ToString)
                If crc.Success = False Then
                    sRC.Success = False
                    sRC.ErrorContext = crc.ErrorContext
                    Return sRC
                End If

                _SQLString = New System.Text.StringBuilder
                ' Index names are built from the table name, such as
                ' tblContactActivityItem_ContactID, so the master and normal tables do not have
                ' clashing index names. Each index covers a column that one of the lookup methods
                ' below filters on.
                _SQLString.AppendLine("CREATE INDEX " & _tableName & "_ContactID On " & _tableName & " (ContactID)")
                crc = LocalDatabase.ExecuteLocalSQL(_SQLString.ToString)
                If crc.Success = False Then
                    sRC.Success = False
                    sRC.ErrorContext = crc.ErrorContext
                    Return sRC
                End If

                _SQLString = New System.Text.StringBuilder
                _SQLString.AppendLine("CREATE INDEX " & _tableName & "_ContactActivity On " & _tableName & " (ContactActivity)")
                crc = LocalDatabase.ExecuteLocalSQL(_SQLString.ToString)
                If crc.Success = False Then
                    sRC.Success = False
                    sRC.ErrorContext = crc.ErrorContext
                    Return sRC
                End If

                _SQLString = New System.Text.StringBuilder
                _SQLString.AppendLine("CREATE INDEX " & _tableName & "_Recipient On " & _tableName & " (Recipient)")
                crc = LocalDatabase.ExecuteLocalSQL(_SQLString.ToString)
                If crc.Success = False Then
                    sRC.Success = False
                    sRC.ErrorContext = crc.ErrorContext
                    Return sRC
                End If

                _SQLString = New System.Text.StringBuilder
                ' This composite index matches the combined LinkType and LinkID filter used by
                ' ContactActivityItemLookupByLinkTypeLinkIDAsync.
                _SQLString.AppendLine("CREATE INDEX " & _tableName & "_LinkTypeLinkID On " & _tableName & " (LinkType,LinkID)")
                crc = LocalDatabase.ExecuteLocalSQL(_SQLString.ToString)
                If crc.Success = False Then
                    sRC.Success = False
                    sRC.ErrorContext = crc.ErrorContext
                    Return sRC
                End If

                ' A stored version of -1 is treated as meaning that no tblSyncTables row exists
                ' yet, so one is inserted. Any other value means the row is there and only its
                ' VersionNo needs updating.
                If _objectVersionNo.ReplyObject = -1 Then
                    crc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & _tableName & "'," & _compareVersionNo & ")")
                    If crc.Success = False Then
                        sRC.Success = False
                        sRC.ErrorContext = crc.ErrorContext
                        Return sRC
                    End If
                Else
                    crc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & _compareVersionNo & " where TableName = '" & _tableName & "'")
                    If crc.Success = False Then
                        sRC.Success = False
                        sRC.ErrorContext = crc.ErrorContext
                        Return sRC
                    End If
                End If

                ' Reports False so callers know the table was just created empty.
                sRC.ReplyObject = False

            End If

            ' The table name is cached only after every step above has succeeded. An early error
            ' return leaves it uncached, so the next call tries again.
            LocalDatabase.ValidatedObjectList.Add(_tableName)
        End If

        Return sRC
    End Function

    ''' <summary>
    ''' Maps the current row of a reader built from LookupSQL onto a lookup model. The reader must
    ''' expose every column named here, including the computed ContactName. Required GUID columns
    ''' are stored as text and parsed with Guid.Parse, while nullable columns go through
    ''' ReadSQLiteNullable so that a database NULL can be converted into an empty value of the
    ''' requested type.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKContactActivityItemModel
        Dim _model = New LKContactActivityItemModel
        ' Guid.Parse throws on text that is not a valid GUID. The lookup methods catch that
        ' exception and return it as an error reply.
        _model.ContactActivityItem = System.Guid.Parse(sdr("ContactActivityItem"))
        _model.ContactActivity = System.Guid.Parse(sdr("ContactActivity"))
        _model.ContactID = System.Guid.Parse(sdr("ContactID"))
        _model.ToAddress = sdr("ToAddress")
        _model.SubstitutionValues = sdr("SubstitutionValues")
        _model.Annotation = sdr("Annotation")
        _model.LinkType = sdr("LinkType")
        _model.LinkID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LinkID"), "Guid")
        _model.CCopy = sdr("CCopy")
        _model.BCCopy = sdr("BCCopy")
        _model.ViewedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ViewedDate"), "DateTime")
        _model.Archive = sdr("Archive")
        ' ContactName is not a table column. It is the CASE expression from LookupSQL, and it is
        ' NULL when the left join finds no matching contact.
        _model.ContactName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ContactName"), "String")
        Return _model
    End Function

    ''' <summary>
    ''' Builds the shared SELECT statement that every local lookup extends with its own WHERE and
    ''' ORDER BY clauses. The base text always names tblContactActivityItem and is passed with the
    ''' master flag through TransformLookupSQL before use.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        'Returns the SQL string used for the lookup.
        Dim _lkSQL = "Select	tblContactActivityItem.ContactActivityItem,
tblContactActivityItem.ContactActivity,
tblContactActivityItem.ContactID,
tblContactActivityItem.ToAddress,
tblContactActivityItem.SubstitutionValues,
tblContactActivityItem.Annotation,
tblContactActivityItem.LinkType,
tblContactActivityItem.LinkID,
tblContactActivityItem.CCopy,
tblContactActivityItem.BCCopy,
tblContactActivityItem.ViewedDate,
tblContactActivityItem.Archive,
case RecipientContact.Individual
when 1 then RecipientContact.FirstName || ' ' || RecipientContact.LastName
else RecipientContact.ContactName
end as ContactName
From tblContactActivityItem
left join tblContact RecipientContact on RecipientContact.ContactID=tblContactActivityItem.ContactID"

        Return TransformLookupSQL(_lkSQL, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Asks the remote service for one page of items. Offset and Take are sent unchanged, and the
    ''' Boolean is formatted as True or False. For example, (False, 20, 10) produces
    ''' "IncludeArchive=False&amp;Offset=20&amp;Take=10".
    ''' </summary>
    Public Async Function GetContactActivityItemListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemListAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one item by key from the remote service. The GUID is written in its default
    ''' hyphenated form into the query string.
    ''' </summary>
    Public Async Function GetContactActivityItemAsync(ByVal ContactActivityItem As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("ContactActivityItem={0}", ContactActivityItem)
        Return Await GetAsync(Of ContactActivityItemModel)("ContactActivityItem", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The remote methods below build a query string from the key values and name the server action
    ''' in the route. They return the server's reply context as is, without touching the local
    ''' table.
    ''' </summary>
    Public Async Function GetContactActivityItemByContactIDAsync(ByVal ContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("ContactID={0}", ContactID)
        Return Await GetListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemByContactIDAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityItemByContactActivityAsync(ByVal ContactActivity As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("ContactActivity={0}", ContactActivity)
        Return Await GetListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemByContactActivityAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityItemByRecipientAsync(ByVal Recipient As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("Recipient={0}", Recipient)
        Return Await GetListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemByRecipientAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends both link values. The server action receives, for example, "LinkType=2&amp;LinkID="
    ''' followed by the GUID.
    ''' </summary>
    Public Async Function GetContactActivityItemByLinkTypeLinkIDAsync(ByVal LinkType As Integer, ByVal LinkID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
        Dim _parameters As String = String.Format("LinkType={0}&LinkID={1}", LinkType, LinkID)
        Return Await GetListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemByLinkTypeLinkIDAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns only the annotation text for one item as a string reply, without fetching the whole
    ''' model.
    ''' </summary>
    Public Async Function GetContactActivityItemAnnotationAsync(ByVal ContactActivityItem As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim _parameters As String = "ContactActivityItem=" & ContactActivityItem.ToString
        Return Await GetObjectAsync(Of String)("ContactActivityItem/GetContactActivityItemAnnotationAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern as the annotation call, returning only the substitution values string.
    ''' </summary>
    Public Async Function GetContactActivityItemSubstitutionValuesAsync(ByVal ContactActivityItem As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim _parameters As String = "ContactActivityItem=" & ContactActivityItem.ToString
        Return Await GetObjectAsync(Of String)("ContactActivityItem/GetContactActivityItemSubstitutionValuesAsync", _parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset with AcceptAllChanges only after a successful update. After a
    ''' failure the model still reports its pending changes, so it can be resent.
    ''' </summary>
    Public Async Function UpdateContactActivityItemAsync(ByVal ContactActivityItemModel As ContactActivityItemModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _rc As ServerReplyContext = Await UpdateAsync(Of ContactActivityItemModel)("ContactActivityItem", ContactActivityItemModel, UseMaster).ConfigureAwait(False)
        If _rc.Success Then ContactActivityItemModel.AcceptAllChanges()
        Return _rc
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted, then accepts changes on exactly
    ''' that subset when the call succeeds. An empty input list returns a new default reply without
    ''' contacting the server. A non-empty list with no changed models still calls UpdateListAsync,
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdateContactActivityItemListAsync(ByVal ContactActivityItemModels As List(Of ContactActivityItemModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ContactActivityItemModels.Count > 0 Then
            ' The non-short-circuit Or evaluates both IsAddedOrModified and IsDeleted for every
            ' model.
            Dim _changedModels As List(Of ContactActivityItemModel) = ContactActivityItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim _rc As ServerReplyContext = Await UpdateListAsync(Of ContactActivityItemModel)("ContactActivityItem", _changedModels, UseMaster).ConfigureAwait(False)
            If _rc.Success Then
                For Each _model As ContactActivityItemModel In _changedModels
                    _model.AcceptAllChanges()
                Next
            End If
            Return _rc
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Validates the local table before fetching sync data. The validation result (False when the
    ''' table was just rebuilt) is forwarded to GetToSyncAsync along with the paging values and the
    ''' last sync time. A validation failure is converted into an error reply of the list type
    ''' instead of being thrown.
    ''' </summary>
    Public Async Function GetContactActivityItemToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactActivityItemModel))
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success Then
            Return Await GetToSyncAsync(Of syncContactActivityItemModel)("ContactActivityItem", _validate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim _rc As New ServerLKModelListReplyContext(Of syncContactActivityItemModel)
            _rc.SetError(_validate.ErrorContext, "")
            Return _rc
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that the single-item and list paths share the
    ''' same upsert logic.
    ''' </summary>
    Public Async Function UpdateContactActivityItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncContactActivityItemModel As syncContactActivityItemModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateContactActivityItemListToSyncAsync(RecordInSync, New List(Of syncContactActivityItemModel) From {syncContactActivityItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes server records into the local table one at a time: update when the key already
    ''' exists, insert otherwise. The three commands are created once, reused for every model after
    ''' clearing their parameters, and disposed in the Finally block on every exit path. No
    ''' transaction wraps the loop, so models written before a failure stay in the table.
    ''' </summary>
    Public Async Function UpdateContactActivityItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncContactActivityItemModels As List(Of syncContactActivityItemModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then Return _validate.ToServerReplyContext

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        ' Table names cannot be SQL parameters, so the name is concatenated into the statement
        ' text, while the values are bound as named parameters.
        Dim _selectCommand As New SqliteCommand("Select [ContactActivityItem] from " & _tableName & " where ContactActivityItem = @ContactActivityItem", LocalDatabase.LocalDatabaseConnection)
        _selectCommand.CommandType = CommandType.Text

        ' The UPDATE leaves RecordDeleted unchanged. A row that was soft-deleted locally stays
        ' hidden after being refreshed from the server.
        Dim _updateCommand As New SqliteCommand("Update " & _tableName & " Set [ContactActivityItem] = @ContactActivityItem,[ContactActivity] = @ContactActivity,[ContactID] = @ContactID,[Recipient] = @Recipient,[ToAddress] = @ToAddress,[Annotation] = @Annotation,[SubstitutionValues] = @SubstitutionValues,[LinkType] = @LinkType,[LinkID] = @LinkID,[CCopy] = @CCopy,[BCCopy] = @BCCopy,[ViewedDate] = @ViewedDate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactActivityItem]= @ContactActivityItem", LocalDatabase.LocalDatabaseConnection)
        _updateCommand.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0, which makes them visible to the lookups.
        Dim _insertCommand As New SqliteCommand("Insert into " & _tableName & "([ContactActivityItem],[ContactActivity],[ContactID],[Recipient],[ToAddress],[Annotation],[SubstitutionValues],[LinkType],[LinkID],[CCopy],[BCCopy],[ViewedDate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactActivityItem,@ContactActivity,@ContactID,@Recipient,@ToAddress,@Annotation,@SubstitutionValues,@LinkType,@LinkID,@CCopy,@BCCopy,@ViewedDate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        _insertCommand.CommandType = CommandType.Text

        Dim _rc As New ServerReplyContext

        Try
            For Each _model As syncContactActivityItemModel In syncContactActivityItemModels
                Dim _recordExists As Boolean = False

                ' In a database flagged as new, every record is assumed to be absent, so the
                ' SELECT is skipped and each model goes straight to the INSERT.
                If LocalDatabase.IsNewDatabase Then
                    _recordExists = False
                Else
                    _selectCommand.Parameters.Clear()
                    _selectCommand.Parameters.AddWithValue("@ContactActivityItem", _model.ContactActivityItem.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await _selectCommand.ExecuteReaderAsync
                            ' Because of the primary key, the reader returns at most one row.
                            ' Reading any row marks the record as existing.
                            While sdr.Read
                                _recordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        _rc.Success = False
                        _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_selectCommand)
                        ' A failed existence check ends the method at once. The Finally block
                        ' still disposes all three commands.
                        Return _rc
                    End Try
                End If

                If _recordExists Then
                    _updateCommand.Parameters.Clear()
                    Try
                        _updateCommand.Parameters.AddWithValue("@ContactActivityItem", _model.ContactActivityItem.ToString)
                        _updateCommand.Parameters.AddWithValue("@ContactActivity", _model.ContactActivity.ToString)
                        _updateCommand.Parameters.AddWithValue("@ContactID", _model.ContactID.ToString)
                        ' Nullable model values go through SetSQLiteNullable, which is given the
                        ' type name. GUIDs are bound as strings so they match the text keys
                        ' written by the INSERT.
                        _updateCommand.Parameters.AddWithValue("@Recipient", ProxyHelper.SetSQLiteNullable(_model.Recipient, "Guid"))
                        _updateCommand.Parameters.AddWithValue("@ToAddress", _model.ToAddress)
                        _updateCommand.Parameters.AddWithValue("@Annotation", _model.Annotation)
                        _updateCommand.Parameters.AddWithValue("@SubstitutionValues", _model.SubstitutionValues)
                        _updateCommand.Parameters.AddWithValue("@LinkType", _model.LinkType)
                        _updateCommand.Parameters.AddWithValue("@LinkID", ProxyHelper.SetSQLiteNullable(_model.LinkID, "Guid"))
                        _updateCommand.Parameters.AddWithValue("@CCopy", _model.CCopy)
                        _updateCommand.Parameters.AddWithValue("@BCCopy", _model.BCCopy)
                        _updateCommand.Parameters.AddWithValue("@ViewedDate", ProxyHelper.SetSQLiteNullable(_model.ViewedDate, "DateTime"))
                        _updateCommand.Parameters.AddWithValue("@Archive", _model.Archive)
                        ' RecordInSync True means the row now matches the server: ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks a local
                        ' change: ModifiedDateTime is set to now and the model's own
                        ' LastSyncDateTime is kept. Both timestamps are stored at minute precision
                        ' as yyyy-MM-dd HH:mm text, so seconds are dropped.
                        If RecordInSync Then
                            _updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            _updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            _updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            _updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _model.LastSyncDateTime))
                        End If
                        Await _updateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        _rc.Success = False
                        _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updateCommand)
                        Return _rc
                    End Try
                Else
                    Try
                        ' The same binding and timestamp rules as the update branch apply here,
                        ' with RecordDeleted fixed at 0 in the statement.
                        _insertCommand.Parameters.Clear()
                        _insertCommand.Parameters.AddWithValue("@ContactActivityItem", _model.ContactActivityItem.ToString)
                        _insertCommand.Parameters.AddWithValue("@ContactActivity", _model.ContactActivity.ToString)
                        _insertCommand.Parameters.AddWithValue("@ContactID", _model.ContactID.ToString)
                        _insertCommand.Parameters.AddWithValue("@Recipient", ProxyHelper.SetSQLiteNullable(_model.Recipient, "Guid"))
                        _insertCommand.Parameters.AddWithValue("@ToAddress", _model.ToAddress)
                        _insertCommand.Parameters.AddWithValue("@Annotation", _model.Annotation)
                        _insertCommand.Parameters.AddWithValue("@SubstitutionValues", _model.SubstitutionValues)
                        _insertCommand.Parameters.AddWithValue("@LinkType", _model.LinkType)
                        _insertCommand.Parameters.AddWithValue("@LinkID", ProxyHelper.SetSQLiteNullable(_model.LinkID, "Guid"))
                        _insertCommand.Parameters.AddWithValue("@CCopy", _model.CCopy)
                        _insertCommand.Parameters.AddWithValue("@BCCopy", _model.BCCopy)
                        _insertCommand.Parameters.AddWithValue("@ViewedDate", ProxyHelper.SetSQLiteNullable(_model.ViewedDate, "DateTime"))
                        _insertCommand.Parameters.AddWithValue("@Archive", _model.Archive)
                        If RecordInSync Then
                            _insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            _insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            _insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            _insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _model.LastSyncDateTime))
                        End If
                        Await _insertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        _rc.Success = False
                        _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_insertCommand)
                        ' Unlike the select and update failures, an insert failure leaves the loop
                        ' instead of returning. The method then continues through Finally to the
                        ' final Return with the error already recorded in _rc.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            _rc.Success = False
            _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            _rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            _selectCommand.Dispose()
            _updateCommand.Dispose()
            _insertCommand.Dispose()
        End Try

        Return _rc
    End Function

    ''' <summary>
    ''' Removes one item locally. RecordInSync True deletes the row outright. False only sets
    ''' RecordDeleted = 1, so the row is hidden from lookups but kept in the table. Execution errors
    ''' are returned in the reply rather than thrown, and a key that matches no row still counts as
    ''' success.
    ''' </summary>
    Public Async Function DeleteContactActivityItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal ContactActivityItem As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then Return _validate.ToServerReplyContext

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _rc As New ServerReplyContext

        If RecordInSync Then
            Using _command As New SqliteCommand("Delete from " & _tableName & " where [ContactActivityItem] = @ContactActivityItem", LocalDatabase.LocalDatabaseConnection)
                _command.CommandType = CommandType.Text
                Try
                    _command.Parameters.AddWithValue("@ContactActivityItem", ContactActivityItem.ToString)
                    Await _command.ExecuteNonQueryAsync
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                End Try
            End Using
        Else
            Using _command As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1 where [ContactActivityItem] = @ContactActivityItem", LocalDatabase.LocalDatabaseConnection)
                _command.CommandType = CommandType.Text
                Try
                    _command.Parameters.AddWithValue("@ContactActivityItem", ContactActivityItem.ToString)
                    Await _command.ExecuteNonQueryAsync
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                End Try
            End Using
        End If

        Return _rc
    End Function

    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice to many keys with a single statement. The
    ''' keys are joined into a quoted, comma-separated list for an IN clause. For example, two GUIDs
    ''' give 'guid1','guid2'.
    ''' </summary>
    Public Async Function DeleteContactActivityItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncContactActivityItemGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then Return _validate.ToServerReplyContext

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _idList As String = ""
        For Each _id As Guid In syncContactActivityItemGuids
            ' The comma is added before every entry except the first, so the list has no leading
            ' or trailing separator.
            If _idList <> "" Then _idList &= ","
            _idList = _idList & "'" & _id.ToString & "'"
        Next

        Dim _rc As New ServerReplyContext

        If RecordInSync Then
            Using _command As New SqliteCommand("Delete from " & _tableName & " where [ContactActivityItem] In (" & _idList & ")", LocalDatabase.LocalDatabaseConnection)
                _command.CommandType = CommandType.Text
                Try
                    Await _command.ExecuteNonQueryAsync
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                End Try
            End Using
        Else
            Using _command As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1 where [ContactActivityItem] In (" & _idList & ")", LocalDatabase.LocalDatabaseConnection)
                _command.CommandType = CommandType.Text
                Try
                    Await _command.ExecuteNonQueryAsync
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                End Try
            End Using
        End If

        Return _rc
    End Function

    ''' <summary>
    ''' Returns every visible item in the local table, optionally narrowed by a raw SQL predicate.
    ''' Rows are sorted by GetLookupListSortOrder when it returns a value, otherwise by
    ''' ContactActivity. The table is validated first, and a validation failure returns its error
    ''' context without running the query.
    ''' </summary>
    Public Async Function ContactActivityItemLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactActivityItemModel))
        Dim _rc As New ServerLKModelListReplyContext(Of LKContactActivityItemModel)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        If _validate.Success Then
            Dim _SQLString As String = ""
            Dim _sortOrder As String = GetLookupListSortOrder()
            If _sortOrder = "" Then _sortOrder = "order by " & _tableName & ".ContactActivity"
            _SQLString = LookupSQL(UseMasterDatabase)
            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
            ' bypass the RecordDeleted test. For example, "Archive = 0 or CCopy = 1" becomes
            ' "where (Archive = 0 or CCopy = 1) and tblContactActivityItem.RecordDeleted = 0".
            If Predicate = "" Then
                _SQLString = _SQLString & " where " & _tableName & ".RecordDeleted = 0 " & _sortOrder
            Else
                _SQLString = _SQLString & " where (" & Predicate & ") and " & _tableName & ".RecordDeleted = 0 " & _sortOrder
            End If

            Using _command As New SqliteCommand(_SQLString, LocalDatabase.LocalDatabaseConnection)
                Try
                    _command.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped through ReadLookup. A parse error on any row goes
                            ' to the Catch block, which discards the rest of the read and returns
                            ' the error.
                            _rc.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return _rc
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                    Return _rc
                End Try
            End Using
        Else
            _rc.Success = False
            _rc.ErrorContext = _validate.ErrorContext
            Return _rc
        End If
    End Function

    ''' <summary>
    ''' Looks up one visible item by key. Since ContactActivityItem is the primary key, at most one
    ''' row comes back. If nothing matches, or the item is soft-deleted, Model is never assigned and
    ''' the reply still reports no error.
    ''' </summary>
    Public Async Function ContactActivityItemLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactActivityItemModel))
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then Return New ServerLKModelReplyContext(Of LKContactActivityItemModel) With {.Success = False, .ErrorContext = _validate.ErrorContext}

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _rc As New ServerLKModelReplyContext(Of LKContactActivityItemModel)

        ' String.Format places the GUID text into the quoted literal, for example "where
        ' ContactActivityItem = 'guid' and tblContactActivityItem.RecordDeleted=0".
        Using _command As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactActivityItem = '{0}' and " & _tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                _command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                    While sdr.Read
                        _rc.Model = ReadLookup(sdr)
                    End While
                End Using
                Return _rc
            Catch ex As Exception
                _rc.Success = False
                _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                Return _rc
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the visible items for one contact, using the ContactID index. The sorting and error
    ''' handling are the same as in the general lookup.
    ''' </summary>
    Public Async Function ContactActivityItemLookupByContactIDAsync(ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityItemModel))
        Dim _rc As New ServerModelListReplyContext(Of LKContactActivityItemModel)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then
            _rc.Success = False
            _rc.ErrorContext = _validate.ErrorContext
            Return _rc
        End If

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _SQLString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by ContactActivity"
        _SQLString = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is kept in the text and filled by String.Format when the command is
        ' created, with the GUID in its default hyphenated form to match the stored text keys.
        _SQLString = _SQLString & " where " & _tableName & ".ContactID = '{0}' and " & _tableName & ".RecordDeleted=0 " & _sortOrder

        Using _command As New SqliteCommand(String.Format(_SQLString, ContactID), LocalDatabase.LocalDatabaseConnection)
            Try
                _command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                    While sdr.Read
                        _rc.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _rc
            Catch ex As Exception
                _rc.Success = False
                _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                Return _rc
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the visible items that belong to one contact activity, sorted by ContactActivity
    ''' unless a custom sort order is set.
    ''' </summary>
    Public Async Function ContactActivityItemLookupByContactActivityAsync(ByVal ContactActivity As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityItemModel))
        Dim _rc As New ServerModelListReplyContext(Of LKContactActivityItemModel)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then
            _rc.Success = False
            _rc.ErrorContext = _validate.ErrorContext
            Return _rc
        End If

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _SQLString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by ContactActivity"
        _SQLString = LookupSQL(UseMasterDatabase)
        _SQLString = _SQLString & " where ContactActivity = '{0}' and " & _tableName & ".RecordDeleted=0 " & _sortOrder

        Using _command As New SqliteCommand(String.Format(_SQLString, ContactActivity), LocalDatabase.LocalDatabaseConnection)
            Try
                _command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                    While sdr.Read
                        _rc.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _rc
            Catch ex As Exception
                _rc.Success = False
                _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                Return _rc
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Filters on the Recipient column, which the table stores and indexes but the lookup SELECT
    ''' does not return. Recipients whose value is NULL never match this filter.
    ''' </summary>
    Public Async Function ContactActivityItemLookupByRecipientAsync(ByVal Recipient As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityItemModel))
        Dim _rc As New ServerModelListReplyContext(Of LKContactActivityItemModel)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then
            _rc.Success = False
            _rc.ErrorContext = _validate.ErrorContext
            Return _rc
        End If

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _SQLString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by ContactActivity"
        _SQLString = LookupSQL(UseMasterDatabase)
        _SQLString = _SQLString & " where Recipient = '{0}' and " & _tableName & ".RecordDeleted=0 " & _sortOrder

        Using _command As New SqliteCommand(String.Format(_SQLString, Recipient), LocalDatabase.LocalDatabaseConnection)
            Try
                _command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                    While sdr.Read
                        _rc.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _rc
            Catch ex As Exception
                _rc.Success = False
                _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                Return _rc
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the visible items that are linked to the given type and ID pair, using the composite
    ''' index.
    ''' </summary>
    Public Async Function ContactActivityItemLookupByLinkTypeLinkIDAsync(ByVal LinkType As Integer, ByVal LinkID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityItemModel))
        Dim _rc As New ServerModelListReplyContext(Of LKContactActivityItemModel)
        Dim _validate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If _validate.Success = False Then
            _rc.Success = False
            _rc.ErrorContext = _validate.ErrorContext
            Return _rc
        End If

        Dim _tableName As String = "tblContactActivityItem"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _SQLString As String = ""
        Dim _sortOrder As String = GetLookupListSortOrder()
        If _sortOrder = "" Then _sortOrder = "order by ContactActivity"
        _SQLString = LookupSQL(UseMasterDatabase)
        ' LinkType is formatted into a quoted literal, for example "LinkType = '2'". Because the
        ' column is declared int, SQLite's affinity rules apply the column's integer affinity to
        ' that text before comparing.
        _SQLString = _SQLString & " where (LinkType = '{0}'and LinkID = '{1}') and " & _tableName & ".RecordDeleted=0 " & _sortOrder

        Using _command As New SqliteCommand(String.Format(_SQLString, LinkType, LinkID), LocalDatabase.LocalDatabaseConnection)
            Try
                _command.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await _command.ExecuteReaderAsync
                    While sdr.Read
                        _rc.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _rc
            Catch ex As Exception
                _rc.Success = False
                _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_command)
                Return _rc
            End Try
        End Using
    End Function

End Class
