' Gives client code access to study member item records in two ways: HTTP calls to server routes
' under "StudyMemberItem", made through methods inherited from TortenixBaseProxy, and a local
' SQLite table used for sync, deletes and lookups. Every local method picks its table from
' UseMasterDatabase, appending "Master" to tblStudyMemberItem, so an instance built with UseMaster
' True never touches the plain table. The sync and lookup methods need the table that
' ValidateLocalTable creates or rebuilds. Sync writes stamp ModifiedDateTime, LastSyncDateTime and
' RecordDeleted, and the lookup methods return only rows whose RecordDeleted is 0.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data
Imports System.Net.Http
Imports Microsoft.Data.Sqlite

Partial Public Class StudyMemberItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags and no API key, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey
    ''' keep whatever values the base class starts them with.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the one below,
    ''' so leaving it out gives different server access depending on which constructor is called.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub


    ''' <summary>
    ''' Leaves APIKey unset; only the database choice and the unauthorised-service flag are given.
    ''' </summary>
    Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "SQLite Database Management"

    ''' <summary>
    ''' Ensures the local table matches version 3. ReplyObject comes back True when the table
    ''' already exists at that version and is left alone, False when it was dropped and/or created,
    ''' and Success is False if any step fails. For example, an installed version of 2 with the
    ''' table present leads to a drop, a create and a False reply, while version 3 with the table
    ''' present returns True without touching it.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim functionReturnValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        'Get the Table Name and Version number
        Dim tableName As String = "tblStudyMemberItem"
        ' The master and plain tables are separate, so each is versioned and rebuilt on its own.
        If Me.UseMasterDatabase = True Then tableName &= "Master"
        ' Both checks, the drop and the create statements share this one connection, which is
        ' disposed when the block ends.
        Using db As New DatabaseConnection

            'set the defined version number to be checked against
            Dim definedVersionNo As Integer = 3

            'get the current installed version number
            Dim checkReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)
            ' A failed version lookup stops the method before the table check; the integer reply
            ' is re-wrapped as this method's Boolean reply type so the caller receives its
            ' failure.
            If checkReply.Success = False Then
                functionReturnValue = checkReply.AsServerObjectReplyContext(False)
                Return functionReturnValue
            End If

            'check if this table already exists
            Dim tblCheckReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, db.Connection)
            ' The table-check reply already has this method's return type, so it is handed back as
            ' it stands.
            If tblCheckReply.Success = False Then
                Return tblCheckReply
            End If


            'Version numbers don't match or table doesn't exist
            If checkReply.ReplyObject <> definedVersionNo OrElse tblCheckReply.ReplyObject = False Then

                'drop the table if it exists
                If tblCheckReply.ReplyObject = True Then
                    ' Dropping the table discards every local row in it, including rows flagged
                    ' with ModifiedDateTime or RecordDeleted, before the new schema is created.
                    Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", db.Connection)
                    If dropReply.Success = False Then
                        functionReturnValue.Success = False
                        functionReturnValue.ErrorContext = dropReply.ErrorContext
                        Return functionReturnValue
                    End If
                End If

                'create the table
                Dim createStatements As List(Of String) = StudyMemberItemModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' The statements run in list order with no transaction around them; the first
                ' failure returns at once and leaves any earlier statements applied.
                For Each cmd In createStatements
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cmd, db.Connection)
                    If createReply.Success = False Then
                        functionReturnValue.Success = False
                        functionReturnValue.ErrorContext = createReply.ErrorContext
                        Return functionReturnValue
                    End If
                Next

                'set the return value to indicate that the table has been recreated
                functionReturnValue.ReplyObject = False

            End If

        End Using

        ' Reached on the success paths only; every failure returns earlier from inside the Using
        ' block.
        Return functionReturnValue
    End Function

    'Static Functions

    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKStudyMemberItemModel
        ' Maps the reader's current row to a lookup model by column name. The three required keys
        ' are stored as text and go through Guid.Parse, so a NULL or malformed value in
        ' StudyMemberItem, StudyMember or StudyItem throws; the five optional references go
        ' through ReadSQLiteNullable with the "Guid" type tag. The remaining columns are assigned
        ' straight from Object, relying on implicit conversion to each property's type.
        Dim returnModel As New LKStudyMemberItemModel
        returnModel.StudyMemberItem = Guid.Parse(sdr("StudyMemberItem"))
        returnModel.StudyMember = Guid.Parse(sdr("StudyMember"))
        returnModel.StudyItem = Guid.Parse(sdr("StudyItem"))
        returnModel.Narrative = sdr("Narrative")
        returnModel.Cost = sdr("Cost")
        ' Bursary1, Bursary2, ActivityPlan, Remission and Subsidy are the nullable references; the
        ' same "Guid" tag is passed to SetSQLiteNullable when the sync methods write them.
        returnModel.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        returnModel.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        returnModel.Bursary1Amt = sdr("Bursary1Amt")
        returnModel.Bursary2Amt = sdr("Bursary2Amt")
        returnModel.ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid")
        returnModel.Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
        returnModel.Subsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subsidy"), "Guid")
        returnModel.DiscountDsc = sdr("DiscountDsc")
        returnModel.Discount = sdr("Discount")
        Return returnModel
    End Function


    ''' <summary>
    ''' Returns the bare select with no clause, for example "Select * from tblStudyMemberItemMaster"
    ''' when UseMasterDatabase is True; StudyMemberItemLookupAsync appends its where and order
    ''' clauses to this text.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tblName As String = "tblStudyMemberItem"
        If Me.UseMasterDatabase = True Then tblName &= "Master"
        Return "Select * from " & tblName & ""
    End Function
#End Region

#Region " Get Methods "

    ''' <summary>
    ''' Each server getter formats a single name=value query string and sends it with a route to the
    ''' base class's GetModelListAsync or GetModelAsync; a Guid formats in its default hyphenated
    ''' form, so the query reads "StudyMember=" followed by the 36-character value.
    ''' </summary>
    Public Async Function GetStudyMemberItemModelListByStudyMemberAsync(ByVal StudyMember As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("StudyMember={0}", StudyMember)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByStudyMember", customMethodParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberItemModelListBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("Subsidy={0}", Subsidy)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListBySubsidy", customMethodParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Booleans format as "True" or "False", so GetStudyMemberItemModelListAsync(True, 20, 50)
    ''' sends "IncludeArchive=True&amp;Offset=20&amp;Take=50"; with no arguments it asks for the
    ''' first 10000 records without archived ones.
    ''' </summary>
    Public Async Function GetStudyMemberItemModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelList", customMethodParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The single-record fetch uses the bare "StudyMemberItem" route with the key in the query
    ''' string, unlike the list fetches, which name a method after the route.
    ''' </summary>
    Public Async Function GetStudyMemberItemModelAsync(ByVal StudyMemberItem As Guid) As Task(Of ServerModelReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("StudyMemberItem={0}", StudyMemberItem)
        Return Await GetModelAsync(Of StudyMemberItemModel)("StudyMemberItem", customMethodParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberItemModelListByActivityPlanAsync(ByVal ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("ActivityPlan={0}", ActivityPlan)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByActivityPlan", customMethodParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Bursary1 and Bursary2 have separate routes because the model holds two independent bursary
    ''' references; a record is found by this method only through its first one.
    ''' </summary>
    Public Async Function GetStudyMemberItemModelListByBursary1Async(ByVal Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("Bursary1={0}", Bursary1)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByBursary1", customMethodParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberItemModelListByBursary2Async(ByVal Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("Bursary2={0}", Bursary2)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByBursary2", customMethodParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberItemModelListByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("Remission={0}", Remission)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByRemission", customMethodParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberItemModelListByStudyItemAsync(ByVal StudyItem As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim customMethodParameters As String = String.Format("StudyItem={0}", StudyItem)
        Return Await GetModelListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemModelListByStudyItem", customMethodParameters).ConfigureAwait(False)
    End Function

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so after a failure the model
    ''' still carries its change state for another attempt.
    ''' </summary>
    Public Async Function UpdateStudyMemberItemModelAsync(ByVal StudyMemberItemModel As StudyMemberItemModel) As Task(Of ServerReplyContext)
        Dim modelReply As ServerReplyContext = Await UpdateModelAsync("StudyMemberItem", StudyMemberItemModel).ConfigureAwait(False)
        If modelReply.Success = True Then StudyMemberItemModel.AcceptAllChanges()
        Return modelReply
    End Function

    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext without calling the server. A non-empty
    ''' list is filtered to models that are added, modified or deleted; if none qualify, the server
    ''' is still called with an empty list.
    ''' </summary>
    Public Async Function UpdateStudyMemberItemModelListAsync(ByVal StudyMemberItemModels As List(Of Models.StudyMemberItemModel)) As Task(Of ServerReplyContext)
        If StudyMemberItemModels.Count > 0 Then

            'Get only added and modified models
            Dim syncStudyMemberItemModels As List(Of StudyMemberItemModel) = (From m In StudyMemberItemModels Where m.IsAddedOrModified Or m.IsDeleted).ToList

            'Update the models that need updating
            Dim modelReply As ServerReplyContext = Await UpdateModelListAsync("StudyMemberItem", syncStudyMemberItemModels).ConfigureAwait(False)

            ' Only the models actually sent have their changes accepted; unchanged models in the
            ' input list are left as they were.
            If modelReply.Success = True Then
                For Each updatedModel As StudyMemberItemModel In syncStudyMemberItemModels
                    updatedModel.AcceptAllChanges()
                Next
            End If

            Return modelReply
        Else
            Return New ServerReplyContext
        End If
    End Function


#End Region

#Region " Database Synchronisation "

    ''' <summary>
    ''' Passes all paging and scoping values straight through to the base GetToSyncAsync under the
    ''' "StudyMemberItem" name, which fetches the records to pull since LastSyncDateTime, Offset and
    ''' Take records at a time.
    ''' </summary>
    Public Async Function GetStudyMemberItemToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of StudyMemberItemModel))
        Return Await GetToSyncAsync(Of StudyMemberItemModel)("StudyMemberItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same upsert path and
    ''' transaction as the list version.
    ''' </summary>
    Public Async Function UpdateStudyMemberItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal StudyMemberItemModel As StudyMemberItemModel) As Task(Of ServerReplyContext)
        Return Await UpdateStudyMemberItemListToSyncAsync(RecordInSync, New List(Of StudyMemberItemModel) From {StudyMemberItemModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction: a select on the key decides
    ''' between update and insert. RecordInSync True writes a NULL ModifiedDateTime and stamps
    ''' LastSyncDateTime with the current local time; False stamps ModifiedDateTime with the current
    ''' time and keeps the model's own LastSyncDateTime. Any failure returns before Commit, so
    ''' disposing the transaction rolls back the rows already written for earlier models.
    ''' </summary>
    Public Async Function UpdateStudyMemberItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal StudyMemberItemModels As List(Of StudyMemberItemModel)) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext

        'get the table name to use in queries
        Dim tableName As String = "tblStudyMemberItem"
        If Me.UseMasterDatabase = True Then tableName &= "Master"

        Using db As New DatabaseConnection
            ' With Microsoft.Data.Sqlite, passing True requests a deferred transaction, so SQLite
            ' takes its locks at the first read or write rather than at once.
            Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)

                'Check for an existing record
                Dim selectCmd As New SqliteCommand("Select [StudyMemberItem] from " & tableName & " where StudyMemberItem = @StudyMemberItem", db.Connection, transaction)
                ' The three commands are built once and reused for every model; only their
                ' parameters change between iterations.
                selectCmd.CommandType = CommandType.Text

                'Update
                Dim updateCmd As New SqliteCommand("Update " & tableName & " Set " &
                                        "[StudyMemberItem] = @StudyMemberItem," &
                                        "[StudyMember] = @StudyMember," &
                                        "[StudyItem] = @StudyItem," &
                                        "[Narrative] = @Narrative," &
                                        "[Cost] = @Cost," &
                                        "[Bursary1] = @Bursary1," &
                                        "[Bursary2] = @Bursary2," &
                                        "[Bursary1Amt] = @Bursary1Amt," &
                                        "[Bursary2Amt] = @Bursary2Amt," &
                                        "[ActivityPlan] = @ActivityPlan," &
                                        "[Remission] = @Remission," &
                                        "[Subsidy] = @Subsidy," &
                                        "[DiscountDsc] = @DiscountDsc," &
                                        "[Discount] = @Discount," &
                                        "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " &
                                        " [StudyMemberItem]= @StudyMemberItem", db.Connection, transaction)
                updateCmd.CommandType = CommandType.Text

                'Insert
                Dim insertCmd As New SqliteCommand("Insert into " & tableName & "(" &
                                        "[StudyMemberItem]," &
                                        "[StudyMember]," &
                                        "[StudyItem]," &
                                        "[Narrative]," &
                                        "[Cost]," &
                                        "[Bursary1]," &
                                        "[Bursary2]," &
                                        "[Bursary1Amt]," &
                                        "[Bursary2Amt]," &
                                        "[ActivityPlan]," &
                                        "[Remission]," &
                                        "[Subsidy]," &
                                        "[DiscountDsc]," &
                                        "[Discount]," &
                                        "[ModifiedDateTime]," &
                                        "[LastSyncDateTime]," &
                                        "[RecordDeleted]) values (" &
                                        "@StudyMemberItem," &
                                        "@StudyMember," &
                                        "@StudyItem," &
                                        "@Narrative," &
                                        "@Cost," &
                                        "@Bursary1," &
                                        "@Bursary2," &
                                        "@Bursary1Amt," &
                                        "@Bursary2Amt," &
                                        "@ActivityPlan," &
                                        "@Remission," &
                                        "@Subsidy," &
                                        "@DiscountDsc," &
                                        "@Discount," &
                                        "@ModifiedDateTime," &
                                        "@LastSyncDateTime,0)", db.Connection, transaction)
                insertCmd.CommandType = CommandType.Text

                Try
                    ' Models are processed in list order; if a key appears twice, the second pass
                    ' finds the row the first one inserted and takes the update branch.
                    For Each m As StudyMemberItemModel In StudyMemberItemModels

                        'Reset Insert Flag
                        Dim recordExists As Boolean = False

                        ' Parameters are cleared for each model because AddWithValue adds a new
                        ' entry rather than replacing one with the same name.
                        selectCmd.Parameters.Clear()

                        '[StudyMemberItem]
                        selectCmd.Parameters.AddWithValue("@StudyMemberItem", m.StudyMemberItem.ToString)

                        Try
                            ' The reader is drained completely; any returned row marks the key as
                            ' present.
                            Using rdr As SqliteDataReader = Await selectCmd.ExecuteReaderAsync()
                                Do While rdr.Read
                                    recordExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            returnReply.Success = False
                            ' The failing select is recorded in AdditionalInformation through
                            ' DocumentSQLiteCommand alongside the exception details.
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                            Return returnReply
                        End Try

                        ' The update branch rewrites every data column and both timestamps but
                        ' leaves RecordDeleted as it is, so a row already flagged as deleted stays
                        ' flagged.
                        If recordExists = True Then

                            'If record exists perform an Update
                            updateCmd.Parameters.Clear()

                            ' Guid keys are written as their string form, the same text that
                            ' Guid.Parse reads back in ReadLookup and that the lookup predicates
                            ' compare against.
                            Try
                                '[StudyMemberItem]
                                updateCmd.Parameters.AddWithValue("@StudyMemberItem", m.StudyMemberItem.ToString)
                                '[StudyMember]
                                updateCmd.Parameters.AddWithValue("@StudyMember", m.StudyMember.ToString)
                                '[StudyItem]
                                updateCmd.Parameters.AddWithValue("@StudyItem", m.StudyItem.ToString)
                                '[Narrative]
                                updateCmd.Parameters.AddWithValue("@Narrative", m.Narrative)
                                '[Cost]
                                updateCmd.Parameters.AddWithValue("@Cost", m.Cost)
                                '[Bursary1]
                                updateCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(m.Bursary1, "Guid"))
                                '[Bursary2]
                                updateCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(m.Bursary2, "Guid"))
                                '[Bursary1Amt]
                                updateCmd.Parameters.AddWithValue("@Bursary1Amt", m.Bursary1Amt)
                                '[Bursary2Amt]
                                updateCmd.Parameters.AddWithValue("@Bursary2Amt", m.Bursary2Amt)
                                '[ActivityPlan]
                                updateCmd.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(m.ActivityPlan, "Guid"))
                                '[Remission]
                                updateCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(m.Remission, "Guid"))
                                '[Subsidy]
                                updateCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(m.Subsidy, "Guid"))
                                '[DiscountDsc]
                                updateCmd.Parameters.AddWithValue("@DiscountDsc", m.DiscountDsc)
                                '[Discount]
                                updateCmd.Parameters.AddWithValue("@Discount", m.Discount)

                                '[ModifiedDateTime] and [LastSyncDateTime]
                                If RecordInSync = True Then
                                    'record has been recieved from the server and can be considered unmodified
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    'Automatically converted to UTC during update
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    'record has been modified locally
                                    'Upload the modified record to the server
                                    'Automatically converted to UTC during update
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's own LastSyncDateTime is written back in the same
                                    ' millisecond text format, so a local edit leaves the row's
                                    ' last sync time unchanged while ModifiedDateTime records the
                                    ' edit.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                ' The affected row count is not checked; the earlier select
                                ' already established that the row exists.
                                Await updateCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                returnReply.Success = False
                                returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return returnReply
                            End Try

                        Else

                            'Do Insert
                            Try
                                ' The insert writes RecordDeleted as the literal 0, so a newly
                                ' inserted row is visible to the lookup methods at once.
                                insertCmd.Parameters.Clear()

                                '[StudyMemberItem]
                                insertCmd.Parameters.AddWithValue("@StudyMemberItem", m.StudyMemberItem.ToString)
                                '[StudyMember]
                                insertCmd.Parameters.AddWithValue("@StudyMember", m.StudyMember.ToString)
                                '[StudyItem]
                                insertCmd.Parameters.AddWithValue("@StudyItem", m.StudyItem.ToString)
                                '[Narrative]
                                insertCmd.Parameters.AddWithValue("@Narrative", m.Narrative)
                                '[Cost]
                                insertCmd.Parameters.AddWithValue("@Cost", m.Cost)
                                '[Bursary1]
                                insertCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(m.Bursary1, "Guid"))
                                '[Bursary2]
                                insertCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(m.Bursary2, "Guid"))
                                '[Bursary1Amt]
                                insertCmd.Parameters.AddWithValue("@Bursary1Amt", m.Bursary1Amt)
                                '[Bursary2Amt]
                                insertCmd.Parameters.AddWithValue("@Bursary2Amt", m.Bursary2Amt)
                                '[ActivityPlan]
                                insertCmd.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(m.ActivityPlan, "Guid"))
                                '[Remission]
                                insertCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(m.Remission, "Guid"))
                                '[Subsidy]
                                insertCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(m.Subsidy, "Guid"))
                                '[DiscountDsc]
                                insertCmd.Parameters.AddWithValue("@DiscountDsc", m.DiscountDsc)
                                '[Discount]
                                insertCmd.Parameters.AddWithValue("@Discount", m.Discount)

                                '[ModifiedDateTime] and [LastSyncDateTime]
                                If RecordInSync = True Then
                                    'record has been recieved from the server and can be considered unmodified
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    'Automatically converted to UTC during update
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    'record has been modified locally
                                    'Upload the modified record to the server
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Both timestamps are formatted from local DateTime values
                                    ' with no offset, in year-month-day order down to
                                    ' milliseconds.
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                ' A constraint or type failure here lands in the catch below,
                                ' which returns with the insert command documented and the
                                ' transaction uncommitted.
                                Await insertCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                returnReply.Success = False
                                returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                Return returnReply
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches anything thrown outside the per-command blocks, for example
                    ' enumerating a Nothing list, and records the connection string rather than a
                    ' command.
                    returnReply.Success = False
                    returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnReply.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return returnReply
                End Try

                ' Reached only when every model in the list was written, so the whole list is
                ' saved together or not at all.
                transaction.Commit()
            End Using

        End Using

        ' On success returnReply is returned as it was constructed, never having been changed.
        Return returnReply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False keeps it and sets RecordDeleted to 1,
    ''' which hides it from every lookup here. Each branch's catch records the error without
    ''' returning, so the method still reaches Commit, and the failed statement has written nothing.
    ''' </summary>
    Public Async Function DeleteStudyMemberItemToSyncAsync(ByVal RecordInSync As Boolean, ByVal StudyMemberItem As Guid) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext

        'get the table name to use in queries
        Dim tableName As String = "tblStudyMemberItem"
        If Me.UseMasterDatabase = True Then tableName &= "Master"

        Using db As New DatabaseConnection
            Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync = True Then

                    'Record has been deleted
                    Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [StudyMemberItem] = @StudyMemberItem", db.Connection, transaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as the same string form the sync methods store.
                            deleteCmd.Parameters.AddWithValue("@StudyMemberItem", StudyMemberItem.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using

                Else

                    'Record has been deleted locally
                    Using deleteCmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [StudyMemberItem] = @StudyMemberItem", db.Connection, transaction)
                        ' The soft delete touches only RecordDeleted and leaves both timestamp
                        ' columns as they were.
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            deleteCmd.Parameters.AddWithValue("@StudyMemberItem", StudyMemberItem.ToString)
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If

                ' Commit runs on both branches whether or not the command raised an error.
                transaction.Commit()
            End Using

        End Using

        Return returnReply
    End Function

    ''' <summary>
    ''' The list version applies the same delete or flag rule to many keys with one statement, built
    ''' as an IN list of quoted key strings instead of bound parameters.
    ''' </summary>
    Public Async Function DeleteStudyMemberItemListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyMemberItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim returnReply As New ServerReplyContext

        'get the table name to use in queries
        Dim tableName As String = "tblStudyMemberItem"
        If Me.UseMasterDatabase = True Then tableName &= "Master"

        'convert the list of guids to a sequence
        Dim sequence As String = ""
        ' A comma is added only before the second and later items, so three keys produce
        ' 'k1','k2','k3' with no trailing separator; an empty list leaves the sequence empty.
        For Each g In syncStudyMemberItemGuids
            If sequence <> "" Then sequence &= ","
            sequence &= "'" & g.ToString & "'"
        Next

        Using db As New DatabaseConnection
            Using transaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' Each branch runs a single statement, so all listed rows are deleted or flagged
                ' together.
                If RecordInSync = True Then

                    'Record has been deleted
                    Using deleteCmd As SqliteCommand = New SqliteCommand("Delete from " & tableName & " where [StudyMemberItem] In (" & sequence & ")", db.Connection, transaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using

                Else

                    'Record has been deleted locally
                    Using deleteCmd As SqliteCommand = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [StudyMemberItem] In (" & sequence & ")", db.Connection, transaction)
                        deleteCmd.CommandType = CommandType.Text
                        Try
                            Await deleteCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            returnReply.Success = False
                            returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                        End Try
                    End Using
                End If

                ' As in the single-key version, Commit runs after a recorded error as well.
                transaction.Commit()
            End Using

        End Using

        Return returnReply
    End Function


#End Region

#Region " Lookup Methods "

    ''' <summary>
    ''' Builds and runs one query: the LookupSQL select, a where clause keeping only rows with
    ''' RecordDeleted = 0, and a sort order. The Predicate is raw SQL inserted in parentheses, so an
    ''' OR inside it cannot reach past the RecordDeleted filter. For example, a predicate of
    ''' tblStudyMemberItem.StudyItem = 'k' gives "Select * from tblStudyMemberItem where
    ''' (tblStudyMemberItem.StudyItem = 'k') and tblStudyMemberItem.RecordDeleted = 0 order by
    ''' tblStudyMemberItem.StudyMember".
    ''' </summary>
    Public Async Function StudyMemberItemLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))
        Dim returnReply As New ServerLKModelListReplyContext(Of LKStudyMemberItemModel)
        Dim returnList As New List(Of LKStudyMemberItemModel)

        'get the table name to use in queries
        Dim tableName As String = "tblStudyMemberItem"
        If Me.UseMasterDatabase = True Then tableName &= "Master"

        'get the where clause
        Dim whereClause As String = ""

        'get the sort order
        Dim sortOrder As String = GetLookupListSortOrder()
        ' GetLookupListSortOrder comes from the base class; when it gives an empty string the
        ' results are ordered by StudyMember, qualified with the table name in use.
        If sortOrder = "" Then
            sortOrder = "order by " & tableName & ".StudyMember"
        End If

        ' Despite its name, whereClause holds the whole statement from here on, starting with the
        ' select text.
        whereClause = LookupSQL()


        ' An empty Predicate returns every non-deleted row in the table.
        If Predicate = "" Then
            whereClause &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder & ""
        Else
            whereClause &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder & ""

        End If

        Using db As New DatabaseConnection
            Using lkCmd As New SqliteCommand(whereClause, db.Connection)
                Try
                    lkCmd.CommandType = CommandType.Text
                    ' Each row goes through ReadLookup; a conversion failure on any row jumps to
                    ' the catch, and the rows read so far are not returned.
                    Using sdr As SqliteDataReader = Await lkCmd.ExecuteReaderAsync
                        Do While sdr.Read
                            returnList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is assigned only after every row has been read; the failure path
                    ' returns the reply without setting it.
                    returnReply.ModelList = returnList
                    Return returnReply

                Catch ex As Exception
                    returnReply.Success = False
                    returnReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    returnReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lkCmd)
                End Try
            End Using
        End Using
        Return returnReply

    End Function

    ''' <summary>
    ''' Looks up one record by key through the general lookup method, so a row flagged RecordDeleted
    ''' is treated as missing; FirstOrDefault gives Nothing when no row matches, and a failed query
    ''' passes its ErrorContext to SetError.
    ''' </summary>
    Public Async Function StudyMemberItemLookupItemAsync(ByVal StudyMemberItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKStudyMemberItemModel))
        Dim returnReply As New ServerLKModelReplyContext(Of LKStudyMemberItemModel)

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        'call the lookup function and get the list of object
        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format(tableName & ".StudyMemberItem = '{0}'", StudyMemberItem))

        If lkReply.Success = True Then
            returnReply.Model = lkReply.ModelList.FirstOrDefault
        Else
            returnReply.SetError(lkReply.ErrorContext, "")
        End If

        Return returnReply
    End Function

    ''' <summary>
    ''' Each By lookup below delegates to StudyMemberItemLookupAsync with a table-qualified equality
    ''' predicate, the Guid written in quotes in the same string form the sync methods store, so the
    ''' deleted-row filter and default sort apply to all of them.
    ''' </summary>
    Public Async Function StudyMemberItemLookupByActivityPlanAsync(ByVal ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.ActivityPlan = '{1}'", tableName, ActivityPlan))

        Return lkReply
    End Function
    ''' <summary>
    ''' Matches only the Bursary1 column; a record whose bursary is held in Bursary2 needs the next
    ''' method.
    ''' </summary>
    Public Async Function StudyMemberItemLookupByBursary1Async(ByVal Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.Bursary1 = '{1}'", tableName, Bursary1))

        Return lkReply
    End Function
    Public Async Function StudyMemberItemLookupByBursary2Async(ByVal Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.Bursary2 = '{1}'", tableName, Bursary2))

        Return lkReply
    End Function
    ''' <summary>
    ''' Remission is a nullable column, and in SQL a NULL never equals a quoted value, so rows
    ''' without a remission are never returned here.
    ''' </summary>
    Public Async Function StudyMemberItemLookupByRemissionAsync(ByVal Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.Remission = '{1}'", tableName, Remission))

        Return lkReply
    End Function
    Public Async Function StudyMemberItemLookupByStudyItemAsync(ByVal StudyItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.StudyItem = '{1}'", tableName, StudyItem))

        Return lkReply
    End Function
    ''' <summary>
    ''' Under the default sort every returned row shares the same StudyMember key, so their order
    ''' among themselves is left to SQLite unless GetLookupListSortOrder gives one.
    ''' </summary>
    Public Async Function StudyMemberItemLookupByStudyMemberAsync(ByVal StudyMember As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.StudyMember = '{1}'", tableName, StudyMember))

        Return lkReply
    End Function
    ''' <summary>
    ''' Subsidy is nullable like Remission, so only rows holding exactly this Guid are returned.
    ''' </summary>
    Public Async Function StudyMemberItemLookupBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberItemModel))

        'get the table name to use in queries
        Dim tableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberItemMaster", "tblStudyMemberItem")

        Dim lkReply As ServerLKModelListReplyContext(Of LKStudyMemberItemModel) = Await StudyMemberItemLookupAsync(String.Format("{0}.Subsidy = '{1}'", tableName, Subsidy))

        Return lkReply
    End Function

#End Region

End Class
