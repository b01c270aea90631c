' Gives the booker entity two data paths: calls to the server through inherited list, get, update
' and sync helpers, and a local SQLite table that the sync and lookup methods read and write.
' Every sync and lookup method first calls ValidateLocalTable. That call creates or rebuilds
' tblBooker, or tblBookerMaster when the master flag is set, against a schema version kept in
' tblSyncTables, and records the table name in LocalDatabase.ValidatedObjectList so later calls
' skip the check. Sync methods write booker ids, archive state and timestamps into that table.
' Lookup methods join it to tblContact through LookupSQL and map each row with ReadLookup.
' RecordInSync decides whether a write marks a row as synced or as locally changed, and whether a
' delete removes the row or only sets RecordDeleted, which every lookup filters out.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' The methods below supply only booker-specific table names, server routes, SQL text and column
''' mapping. They rely on LocalDatabase, GetListAsync, GetAsync, UpdateAsync, GetToSyncAsync,
''' TransformLookupSQL and GetLookupListSortOrder for connections, transport and paging.
''' </summary>
Public Class BookerProxy : Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' No base constructor is named here, so VB runs the parameterless base constructor first and
    ''' assigns APIKey afterwards.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Success is False when any version check, drop, create, index or tblSyncTables write fails,
    ''' and ErrorContext then holds that step's error. On success, ReplyObject is True when the
    ''' table was already current. It is False when the table was just created or rebuilt and is
    ''' therefore empty, and GetBookerToSyncAsync passes this flag on.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim sContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The master and normal copies are separate tables, so each name is versioned, validated
        ' and cached on its own.
        Dim sTableName As String = "tblBooker"
        If UseMasterDatabase = True Then sTableName &= "Master"

        'Check to see if the table has already been validated
        If LocalDatabase.ValidatedObjectList.Contains(sTableName) Then Return sContext
        ' This is the schema version the CREATE statement below produces. Raising it makes every
        ' existing local copy drop and rebuild on its next validation, losing its rows.
        Dim sdef As Integer = 5
        ' A version of -1 is treated further down as "no row in tblSyncTables yet", which decides
        ' between inserting and updating that row.
        Dim sv As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(sTableName)
        If sv.Success = False Then Return sv.asServerObjectReplyContext(False)
        Dim oTableExists = LocalDatabase.TableExists(sTableName)
        If oTableExists.Success = False Then Return oTableExists
        ' Worked cases: stored 5 and table present skips the whole block, and ReplyObject stays
        ' True. Stored 4 with the table present drops it, recreates it and updates the row to 5.
        ' Stored -1 with no table creates it and inserts a new row. In both rebuild cases
        ' ReplyObject ends False.
        If (sv.ReplyObject <> sdef OrElse oTableExists.ReplyObject = False) Then
            If oTableExists.ReplyObject = True Then
                ' The drop must come first because the CREATE TABLE below has no IF NOT EXISTS and
                ' would fail against an existing table.
                Dim oResult = LocalDatabase.ExecuteLocalSQL("Drop table " & sTableName & "")
                If oResult.Success = False Then
                    sContext.Success = False
                    sContext.ErrorContext = oResult.ErrorContext
                    Return sContext
                End If
            End If

            Dim sSQL As New System.Text.StringBuilder
            sSQL.AppendLine("CREATE TABLE " & sTableName & "(")
            ' Booker holds Guid.ToString text, the same form every command in this class binds or
            ' quotes. Archive and RecordDeleted are NOT NULL, so each insert must supply them, and
            ' the insert in UpdateBookerListToSyncAsync writes RecordDeleted as a literal 0.
            sSQL.AppendLine("  [Booker] [text]  Not NULL Primary Key, ")
            sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
            sSQL.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
            sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim oCreateResult = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
            If oCreateResult.Success = False Then
                sContext.Success = False
                sContext.ErrorContext = oCreateResult.ErrorContext
                Return sContext
            End If
            ' A fresh builder is needed because AppendLine only adds to the earlier CREATE TABLE
            ' text.
            sSQL = New System.Text.StringBuilder
            sSQL.AppendLine("CREATE INDEX " & sTableName & "_Booker On " & sTableName & " (Booker)")
            oCreateResult = LocalDatabase.ExecuteLocalSQL(sSQL.ToString)
            If oCreateResult.Success = False Then
                sContext.Success = False
                sContext.ErrorContext = oCreateResult.ErrorContext
                Return sContext
            End If
            ' The version row is written only after the table and index exist. If any earlier step
            ' fails, tblSyncTables keeps the old number and the next call retries the rebuild.
            If sv.ReplyObject = -1 Then
                oCreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTableName & "'," & sdef & ")")
                If oCreateResult.Success = False Then
                    sContext.Success = False
                    sContext.ErrorContext = oCreateResult.ErrorContext
                    Return sContext
                End If
            Else
                oCreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & sdef & " where TableName = '" & sTableName & "'")
                If oCreateResult.Success = False Then
                    sContext.Success = False
                    sContext.ErrorContext = oCreateResult.ErrorContext
                    Return sContext
                End If
            End If


            ' False tells callers the local copy is new and holds no rows.
            sContext.ReplyObject = False

        End If
        ' This is reached only when every step succeeded. A failed validation is never cached, so
        ' the next call checks again.
        LocalDatabase.ValidatedObjectList.Add(sTableName & "")
        Return sContext
    End Function

    ''' <summary>
    ''' Maps one row of LookupSQL. The column names read here must match that select list. Booker is
    ''' stored as text and parsed back, and ZendevioContactID is the only column read as nullable.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKBookerModel
        ' Any conversion or parse failure throws out of this method. Every lookup method calls it
        ' inside its Try, so the exception lands in that reply's ErrorContext together with the
        ' documented command.
        Dim oModel As New LKBookerModel
        oModel.Booker = Guid.Parse(sdr("Booker"))
        oModel.ContactName = sdr("ContactName")
        oModel.Individual = sdr("Individual")
        oModel.ContactCategory = sdr("ContactCategory")
        oModel.Title = sdr("Title")
        oModel.FirstName = sdr("FirstName")
        oModel.LastName = sdr("LastName")
        oModel.AddressLine1 = sdr("AddressLine1")
        oModel.AddressLine2 = sdr("AddressLine2")
        oModel.Town = sdr("Town")
        oModel.County = sdr("County")
        oModel.PostCode = sdr("PostCode")
        oModel.Email = sdr("Email")
        oModel.Mobile1 = sdr("Mobile1")
        oModel.LandLine1 = sdr("LandLine1")
        oModel.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        oModel.BlockAllCommunication = sdr("BlockAllCommunication")
        oModel.Archive = sdr("Archive")
        Return oModel
    End Function


    ''' <summary>
    ''' The text has no where or order clause. Each lookup method appends its own filter, always
    ''' including RecordDeleted = 0, and a sort order.
    ''' </summary>
    Public Overloads Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        ' The inner join keeps only bookers whose id matches a tblContact.ContactID, so a booker
        ' without a contact row never appears in any lookup. Archive is qualified because the
        ' column list takes it from tblBooker.
        Return TransformLookupSQL("select  Booker,
ContactName,
Individual,
ContactCategory,
Title,
FirstName,
LastName,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
Email,
Mobile1,
LandLine1,
ZendevioContactID,
BlockAllCommunication,
tblBooker.Archive
from
tblBooker
inner join tblContact on tblContact.ContactID=Booker", UseMasterDatabase)
    End Function
#Region "Server Methods"
    ''' <summary>
    ''' Values go straight into the query string, so IncludeArchive True, Offset 0 and Take 50
    ''' produce "IncludeArchive=True&amp;Offset=0&amp;Take=50". Guid and Boolean arguments in the
    ''' methods below are formatted the same way, without escaping.
    ''' </summary>
    Public Async Function GetBookerListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerListAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This call uses the plain "Booker" route through GetAsync and returns one model. The other
    ''' reads use "Booker/&lt;method name&gt;" through GetListAsync and return lists.
    ''' </summary>
    Public Async Function GetBookerAsync(ByVal Booker As Guid, ByVal IncludeContact As Boolean, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("Booker={0}&IncludeContact={1}", Booker, IncludeContact)
        Return Await GetAsync(Of BookerModel)("Booker", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByBookerAsync(ByVal Booker As Guid, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("Booker={0}", Booker)
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByBookerAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        ' Free-text values are escaped, and Nothing is sent as an empty value. For example, "Smith
        ' & Co" becomes "Smith%20%26%20Co", so the ampersand cannot split the parameter list.
        sParams = String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByContactNameContactIDAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByPostCodeAsync(ByVal PostCode As String, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByPostCodeAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("ZendevioContactID={0}", ZendevioContactID)
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByZendevioContactIDAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByTownAsync(ByVal Town As String, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByTownAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByEmailAsync(ByVal Email As String, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByEmailAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBookerByWorkEmailAsync(ByVal WorkEmail As String, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BookerModel))
        Dim sParams As String
        sParams = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))
        Return Await GetListAsync(Of BookerModel)("Booker/GetBookerByWorkEmailAsync", sParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful update, so a failed call leaves the model's
    ''' pending changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateBookerAsync(ByVal BookerModel As BookerModel, ByVal Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oResult = Await UpdateAsync(Of BookerModel)("Booker", BookerModel, UseMaster).ConfigureAwait(False)
        If oResult.Success = True Then BookerModel.AcceptAllChanges()
        Return oResult
    End Function
#End Region

#Region "LocalDatabaseMethods"
    ''' <summary>
    ''' The validation flag is passed to GetToSyncAsync, so that call can tell when the local table
    ''' has just been created and is empty.
    ''' </summary>
    Public Async Function GetBookerToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncBookerModel))
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If oValidateReply.Success = True Then
            Return Await GetToSyncAsync(Of syncBookerModel)("Booker", oValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' Validation failures are copied into a reply of the list type, because the caller
            ' expects a list reply in both outcomes.
            Dim oErrReply As New ServerLKModelListReplyContext(Of syncBookerModel)
            oErrReply.SetError(oValidateReply.ErrorContext, "")
            Return oErrReply
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch writes share the same
    ''' insert-or-update path.
    ''' </summary>
    Public Async Function UpdateBookerToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncBookerModel As syncBookerModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncBookerModels As New List(Of syncBookerModel)
        syncBookerModels.Add(syncBookerModel)
        Return Await UpdateBookerListToSyncAsync(RecordInSync, syncBookerModels, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Each model is upserted by Booker. An existing row is updated, otherwise a new row is
    ''' inserted with RecordDeleted 0. The first failing model ends the call, and models written
    ''' before it stay written. An empty list runs no command and returns the fresh oReply
    ''' unchanged.
    ''' </summary>
    Public Async Function UpdateBookerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncBookerModels As List(Of syncBookerModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If oValidateReply.Success = False Then Return oValidateReply.ToServerReplyContext
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        ' The three commands are built once and reused for every model. Parameters are cleared
        ' before each use so values from the previous model never carry over.
        Dim oExistsCmd As New SqliteCommand("Select [Booker] from " & sLocalTable & " where Booker = @Booker", LocalDatabase.LocalDatabaseConnection)
        oExistsCmd.CommandType = CommandType.Text

        ' RecordDeleted is not in the Set list, so a row already flagged by a soft delete stays
        ' flagged after this update.
        Dim oUpdateCmd As New SqliteCommand("Update " & sLocalTable & " Set [Booker] = @Booker,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Booker]= @Booker", LocalDatabase.LocalDatabaseConnection)
        oUpdateCmd.CommandType = CommandType.Text

        Dim oInsertCmd As New SqliteCommand("Insert into " & sLocalTable & "([Booker],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Booker,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        oInsertCmd.CommandType = CommandType.Text

        Dim oReply As New ServerReplyContext
        Try


            For Each oModel In syncBookerModels
                Dim bExists As Boolean = False
                ' On a database flagged as new, the existence query is skipped and every model
                ' goes to the insert branch.
                If LocalDatabase.IsNewDatabase = True Then
                    bExists = False
                Else

                    oExistsCmd.Parameters.Clear()
                    oExistsCmd.Parameters.AddWithValue("@Booker", oModel.Booker.ToString)
                    ' Any returned row sets bExists. The reader is disposed before the update or
                    ' insert runs on the same connection.
                    Using oReader = Await oExistsCmd.ExecuteReaderAsync
                        While oReader.Read
                            bExists = True
                        End While
                    End Using
                End If

                If bExists = True Then
                    oUpdateCmd.Parameters.Clear()
                    oUpdateCmd.Parameters.AddWithValue("@Booker", oModel.Booker.ToString)
                    oUpdateCmd.Parameters.AddWithValue("@Archive", oModel.Archive)
                    oUpdateCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(oModel.ArchivedDate, "DateTime"))
                    ' With RecordInSync True the row is stamped as just synced and
                    ' ModifiedDateTime is cleared. With False it is stamped as modified now and
                    ' keeps the model's own LastSyncDateTime.
                    If RecordInSync = True Then
                        oUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Times are stored as "yyyy-MM-dd HH:mm" text, so seconds are dropped and
                        ' 14:05:02 and 14:05:37 store the same value.
                        oUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        oUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        oUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oModel.LastSyncDateTime))
                    End If
                    ' An update failure returns at once with the failing command documented. The
                    ' Finally below still disposes all three commands.
                    Try
                        Await oUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oUpdateCmd)
                        Return oReply
                    End Try

                Else
                    ' The insert branch mirrors the update's parameter rules. RecordDeleted is
                    ' fixed to 0 in the SQL text, which meets the table's NOT NULL constraint.
                    oInsertCmd.Parameters.Clear()
                    oInsertCmd.Parameters.AddWithValue("@Booker", oModel.Booker.ToString)
                    oInsertCmd.Parameters.AddWithValue("@Archive", oModel.Archive)
                    oInsertCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(oModel.ArchivedDate, "DateTime"))
                    If RecordInSync = True Then
                        oInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        oInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                    Else
                        oInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        oInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oModel.LastSyncDateTime))
                    End If
                    Try
                        Await oInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oInsertCmd)
                        Return oReply
                    End Try
                End If
            Next
        Catch ex As Exception
            oReply.Success = False
            oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            oReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' This runs on every exit, including the early Return inside the loop, so the commands
            ' never outlive the call.
            oExistsCmd.Dispose()
            oUpdateCmd.Dispose()
            oInsertCmd.Dispose()
        End Try
        Return oReply
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from every lookup while the row stays in the table. An
    ''' unknown Booker affects no rows and still returns the default reply.
    ''' </summary>
    Public Async Function DeleteBookerToSyncAsync(ByVal RecordInSync As Boolean, ByVal Booker As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If oValidateReply.Success = False Then Return oValidateReply.ToServerReplyContext

        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"
        Dim oReply As New ServerReplyContext
        If RecordInSync = True Then
            Using oDeleteCmd As New SqliteCommand("Delete from " & sLocalTable & " where [Booker] = @Booker", LocalDatabase.LocalDatabaseConnection)
                oDeleteCmd.CommandType = CommandType.Text
                Try
                    ' The Guid is bound as ToString text so it matches the form the insert stored.
                    oDeleteCmd.Parameters.AddWithValue("@Booker", Booker.ToString)
                    Await oDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDeleteCmd)
                End Try
            End Using

        Else

            Using oDeleteCmd As New SqliteCommand("Update " & sLocalTable & " Set RecordDeleted = 1 where [Booker] = @Booker", LocalDatabase.LocalDatabaseConnection)
                oDeleteCmd.CommandType = CommandType.Text
                Try
                    oDeleteCmd.Parameters.AddWithValue("@Booker", Booker.ToString)
                    Await oDeleteCmd.ExecuteNonQueryAsync

                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDeleteCmd)
                End Try
            End Using
        End If
        Return oReply

    End Function

    ''' <summary>
    ''' This is the batch form of DeleteBookerToSyncAsync with the same hard or soft rule. The ids
    ''' are written into an IN list rather than bound as parameters.
    ''' </summary>
    Public Async Function DeleteBookerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncBookerGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        If oValidateReply.Success = False Then Return oValidateReply.ToServerReplyContext

        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"
        ' The list is built as quoted, comma-separated text. Two ids a and b give "'a','b'", and
        ' Guid.ToString output contains no quote characters.
        Dim oGuidList As String = ""
        For Each oGuid In syncBookerGuids
            If oGuidList <> "" Then oGuidList &= ","
            oGuidList &= "'" & oGuid.ToString & "'"
        Next
        Dim oReply As New ServerReplyContext
        If RecordInSync = True Then
            Dim oDeleteCmd As New SqliteCommand("Delete from " & sLocalTable & " where [Booker] In (" & oGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            oDeleteCmd.CommandType = CommandType.Text
            Try
                Await oDeleteCmd.ExecuteNonQueryAsync
            Catch ex As Exception
                oReply.Success = False
                oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDeleteCmd)
            Finally
                oDeleteCmd.Dispose()
            End Try

        Else

            Dim oDeleteCmd As New SqliteCommand("Update " & sLocalTable & " Set RecordDeleted = 1 where [Booker] In (" & oGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            oDeleteCmd.CommandType = CommandType.Text
            Try
                Await oDeleteCmd.ExecuteNonQueryAsync

            Catch ex As Exception
                oReply.Success = False
                oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDeleteCmd)
            Finally
                oDeleteCmd.Dispose()
            End Try
        End If
        Return oReply

    End Function

    ''' <summary>
    ''' Predicate is raw SQL appended to the where clause. An empty Predicate returns every row not
    ''' flagged deleted, in the sort order chosen below.
    ''' </summary>
    Public Async Function BookerLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerLKModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            ' GetLookupListSortOrder takes priority. Only when it returns empty do rows fall back
            ' to ordering by the local table's Archive column.
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"

            sSQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                sSQL &= " where " & sLocalTable & ".RecordDeleted = 0 " & sSortOrder
            Else
                ' The Predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter.
                sSQL &= " where (" & Predicate & ") and " & sLocalTable & ".RecordDeleted = 0 " & sSortOrder
            End If
            Using oCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try

                    oCmd.CommandType = CommandType.Text
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            ' A failure while reading keeps the rows added so far in ModelList.
                            ' Success is set False, so callers should check Success before using
                            ' the list.
                            oReply.ModelList.Add(BookerProxy.ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' The result is a single model. If no row matches, Model is never assigned here.
    ''' </summary>
    Public Async Function BookerLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKBookerModel))
        Dim oReply As New ServerLKModelReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerLKModelReplyContext(Of LKBookerModel)
            ' The id goes in as a quoted literal in Guid.ToString form, which is the same text the
            ' sync methods store in Booker.
            Using oCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Booker = '{0}' and " & sLocalTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        ' Booker is the primary key, so at most one row is expected. If more
                        ' arrived, the last one read would win.
                        While oReader.Read
                            oReply.Model = ReadLookup(oReader)
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function

    ''' <summary>
    ''' This returns the same row as BookerLookupItemAsync, but as a list with the sort order
    ''' applied.
    ''' </summary>
    Public Async Function BookerLookupByBookerAsync(ByVal Booker As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            ' The whole statement later passes through String.Format. {0} must therefore be the
            ' only brace sequence in it, and literal braces from LookupSQL or the sort order would
            ' need doubling.
            sSQL &= " where " & sLocalTable & ".Booker = '{0}' and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(String.Format(sSQL, Booker), LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' ContactName is bound as a parameter, while ContactID is formatted into the text as a quoted
    ''' Guid literal. Both must match for a row to return.
    ''' </summary>
    Public Async Function BookerLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (ContactName = @ContactName and ContactID = '{0}') and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(String.Format(sSQL, ContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    ' A Nothing name is bound as an empty string. Because = never matches NULL in
                    ' SQL, it then finds only rows whose name is literally empty.
                    oCmd.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' PostCode is bound as a parameter. As with the other text lookups, Nothing becomes an empty
    ''' string and matches only empty values, never NULL ones.
    ''' </summary>
    Public Async Function BookerLookupByPostCodeAsync(ByVal PostCode As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (PostCode = @PostCode) and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    oCmd.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' The id is formatted into the SQL as a quoted Guid literal, so it matches only if
    ''' ZendevioContactID is stored in the same Guid.ToString text form.
    ''' </summary>
    Public Async Function BookerLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (ZendevioContactID = '{0}') and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(String.Format(sSQL, ZendevioContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' The Town filter follows the same parameter and Nothing-to-empty rule as the PostCode lookup.
    ''' </summary>
    Public Async Function BookerLookupByTownAsync(ByVal Town As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (Town = @Town) and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    oCmd.Parameters.AddWithValue("@Town", If(Town, ""))
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' The Email filter follows the same parameter and Nothing-to-empty rule as the PostCode
    ''' lookup.
    ''' </summary>
    Public Async Function BookerLookupByEmailAsync(ByVal Email As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (Email = @Email) and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    oCmd.Parameters.AddWithValue("@Email", If(Email, ""))
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
    ''' <summary>
    ''' WorkEmail is used in the where clause but is not in the select list, so the returned models
    ''' carry only the columns ReadLookup maps.
    ''' </summary>
    Public Async Function BookerLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKBookerModel))
        Dim oReply As New ServerModelListReplyContext(Of LKBookerModel)
        Dim oValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim sLocalTable As String = "tblBooker"
        If UseMasterDatabase = True Then sLocalTable &= "Master"

        If oValidateReply.Success = True Then
            oReply = New ServerModelListReplyContext(Of LKBookerModel)
            Dim sSQL As String = ""
            Dim sSortOrder As String
            sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & sLocalTable & ".Archive"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where (WorkEmail = @WorkEmail) and " & sLocalTable & ".RecordDeleted=0 " & sSortOrder
            Using oCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    oCmd.CommandType = CommandType.Text
                    oCmd.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))
                    Using oReader = Await oCmd.ExecuteReaderAsync
                        While oReader.Read
                            oReply.ModelList.Add(ReadLookup(oReader))
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
                End Try
                Return oReply
            End Using
        Else
            oReply.Success = False
            oReply.ErrorContext = oValidateReply.ErrorContext
            Return oReply
        End If
    End Function
#End Region

End Class
