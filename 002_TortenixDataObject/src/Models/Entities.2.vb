' Provides the Entity Framework object context for the model. It opens the connection, turns proxy
' creation off, resets each loaded self-tracking entity to Unchanged, and exposes the model's
' entity sets as ObjectSet properties that are created on first read. SaveChangesWithAudit walks
' every attached state entry and builds tblAuditEntry rows for record-card entities. Through
' LogChildEntities and LogChildEntityChanges it also builds rows for their related entities, then
' attaches all of them and saves them with the data in one base SaveChanges call. If anything
' throws, LogSaveError inserts a tblErrorLog row over a separate SqlConnection, tagged with the
' batch GUID made at the start of the call, and 0 is returned. GetServerDateTime reads the
' database clock through Entity SQL.
Imports System.Data.EntityClient
Imports System.Data.SqlClient
Imports System.Data.Objects

Namespace Models

''' <summary>
''' Object context for the whole model, with proxies turned off and self-tracking entities reset on
''' load. Saves that need an audit trail go through SaveChangesWithAudit. One instance is used by
''' one caller at a time, as with any ObjectContext.
''' </summary>
Public Class Entities
    Inherits ObjectContext


    ''' <summary>
    ''' Must stay equal to the literal used by the parameterless constructor.
    ''' </summary>
    Public Const SettingsConnectionString As String = "name=Entities"
    ''' <summary>
    ''' Default container used to resolve the entity set names passed to CreateObjectSet and the
    ''' names in Entity SQL.
    ''' </summary>
    Public Const ContainerName As String = "Entities"

#Region "Methods"

    ''' <summary>
    ''' No audit entries are written on this path.
    ''' </summary>
    Public Overrides Function SaveChanges(ByVal options As SaveOptions) As Integer

        ' ObjectContext's parameterless SaveChanges calls this overridable overload. The
        ' MyBase.SaveChanges call inside SaveChangesWithAudit therefore passes through here as
        ' well, and anything added to this method runs on the audited path too. The result is
        ' whatever the base call returns for the options given.
        Return MyBase.SaveChanges(options)

    End Function

    ''' <summary>
    ''' Control the audit trail.
    ''' </summary>
    ''' <param name="UpdateContext">Reference data for saving the changes.</param>
    Public Function SaveChangesWithAudit(ByVal SQLConnectionString As String, _
                                         ByVal UpdateContext As Tortenix.DataObject.UpdateContext) As Integer

        ' A new batch ID is made for each call, before the Try, so the Catch can stamp it on the
        ' error row.
        Dim UpdateLogBatchId As System.Guid = System.Guid.NewGuid()

        ' Any failure while building audit entries or saving is logged and the method returns 0.
        ' The exception is not rethrown. A return of 0 therefore means either nothing was written
        ' or the save failed.
        Try

            'We need the details of all the objects being updated.
            Dim tblAuditEntriesList As List(Of tblAuditEntry) = New List(Of tblAuditEntry)

            ' Log a stopwatch.
            Dim TheStopWatch As Stopwatch = New Stopwatch

            TheStopWatch.Start()

            ' Stays 0 unless the final base save completes. On that path it takes the base save's
            ' count and is returned; every other path leaves through the Catch and the Return 0 at
            ' the end.
            Dim iCount As Integer = 0

            ' Identify all the objects that have been changed and create audit entries for them.
            For Each ObjectStateEntry As Data.Objects.ObjectStateEntry In _
                Me.ObjectStateManager.GetObjectStateEntries(EntityState.Unchanged Or EntityState.Modified Or EntityState.Added Or EntityState.Deleted)

                ' Search all these entities for the entity currently being checked.
                If (GetType(IRecordCard).IsAssignableFrom(ObjectStateEntry.Entity.GetType)) AndAlso _
                   (Not ObjectStateEntry.Entity.GetType.IsAbstract) Then

                    ' Audit rows are never audited themselves, so the trail can't produce entries
                    ' about its own entries.
                    If Not (ObjectStateEntry.Entity.GetType Is GetType(tblAuditEntry)) AndAlso _
                       Not (ObjectStateEntry.Entity.GetType Is GetType(tblAuditEntryDetail)) Then

                        ' The IsAssignableFrom test above guarantees this cast succeeds. The
                        ' record card is the source of the description and ID stamped on the audit
                        ' entry below.
                        Dim RecordCard As IRecordCard = DirectCast(ObjectStateEntry.Entity, IRecordCard)
                        ' Nothing checks this cast first. An IRecordCard entity that does not also
                        ' implement IObjectWithChangeTracker throws InvalidCastException here,
                        ' which the Catch turns into an error row and a return of 0.
                        Dim YY As IObjectWithChangeTracker = DirectCast(ObjectStateEntry.Entity, IObjectWithChangeTracker)

                        ' Every audit entry in one call carries the same user and function key
                        ' from UpdateContext.
                        Dim TheNewAuditEntry As New tblAuditEntry(UpdateContext.UserID, UpdateContext.FunctionKey)
                        ' The description and ID come from the record card and the key comes from
                        ' the tracker. All three are set before the state is examined, so every
                        ' entry type carries them.
                        TheNewAuditEntry.RecordDsc = RecordCard.RecordCardDsc
                        TheNewAuditEntry.RecordID = RecordCard.RecordCardID
                        TheNewAuditEntry.RecordKey = YY.GetRecordKey

                        ' GetObjectStateEntries was asked for Unchanged, Modified, Added and
                        ' Deleted combined as flags, so Detached entries are never returned and
                        ' need no Case of their own.
                        Select Case ObjectStateEntry.State
                            ' Example: an added record whose GetDataboundProperties returns three
                            ' names gets one "C" entry carrying three inserted-field entries.
                            ' Entries for its related entities follow in the same list.
                            Case EntityState.Added

                                ' Every name returned must exist in the entry's current values. An
                                ' unknown name makes the indexer throw and fails the whole save.
                                Dim YYYY As IEnumerable(Of String) = YY.GetDataboundProperties()

                                ' The entry is fetched again by its key. For an added entity that
                                ' key is a temporary one, which the state manager still resolves
                                ' to the same entry.
                                Dim RecordFieldColl As System.Data.Objects.CurrentValueRecord = _
                                    Me.ObjectStateManager.GetObjectStateEntry(ObjectStateEntry.EntityKey).CurrentValues

                                ' "C" marks a created record. All data-bound properties are
                                ' recorded with their current values, because there is nothing
                                ' earlier to compare against.
                                TheNewAuditEntry.EntryType = "C"

                                ' Each name is used as an index into the current values record, so
                                ' its spelling must match the model's property name exactly.
                                For Each ModifiedProperty As String In YYYY
                                    ' The context and the tracker go along with the name and
                                    ' value, and the field entry is built inside tblAuditEntry.
                                    ' The value handed over comes from the state manager's current
                                    ' values record.
                                    TheNewAuditEntry.AddInsertedRecordFieldEntry(Me, YY, _
                                                                                               ModifiedProperty, RecordFieldColl( _
                                                                                               ModifiedProperty))
                                Next

                                ' LogChildEntities appends TheNewAuditEntry to the list itself
                                ' after any child entries, so by the next line the entry is
                                ' already present.
                                LogChildEntities(UpdateContext, TheNewAuditEntry, YY, tblAuditEntriesList)
                                ' Contains finds the instance LogChildEntities has just added.
                                ' This Add therefore does not run, and the entry appears in the
                                ' list once.
                                If Not tblAuditEntriesList.Contains(TheNewAuditEntry) Then tblAuditEntriesList.Add(TheNewAuditEntry)


                            ' No values are read for a deleted record. A Deleted state entry has
                            ' no current values to give, and its original values are not recorded
                            ' here.
                            Case EntityState.Deleted

                                ' A "D" entry holds only what was set before the Select:
                                ' description, ID, key, and the user and function key from the
                                ' constructor.
                                TheNewAuditEntry.EntryType = "D"
                                ' Related entities are still walked for a deleted record, so
                                ' children whose state changed get their own entries linked to
                                ' this one.
                                LogChildEntities(UpdateContext, TheNewAuditEntry, YY, tblAuditEntriesList)
                                If Not tblAuditEntriesList.Contains(TheNewAuditEntry) Then tblAuditEntriesList.Add(TheNewAuditEntry)

                            ' Example: a record whose Name and Amount were both changed, and which
                            ' has one added child, gives a "U" entry with two field entries plus a
                            ' separate "C" entry for the child.
                            Case EntityState.Modified
                                ' Only properties the context marks as modified are recorded. For
                                ' example, if two properties changed, two field entries are added,
                                ' each with its original and its current value.
                                Dim YYYY As IEnumerable(Of String) = _
                                    Me.ObjectStateManager.GetObjectStateEntry(ObjectStateEntry.EntityKey).GetModifiedProperties

                                ' Current values come from the same state entry as the
                                ' modified-property list, so every name from that list can index
                                ' both records.
                                Dim NewRecordFieldColl As System.Data.Objects.CurrentValueRecord = _
                                    Me.ObjectStateManager.GetObjectStateEntry(ObjectStateEntry.EntityKey).CurrentValues

                                ' Original values come as a read-only record indexed by the same
                                ' names. Both records are taken before any field entry is added.
                                Dim OldRecordFieldColl As System.Data.Common.DbDataRecord = _
                                    Me.ObjectStateManager.GetObjectStateEntry(ObjectStateEntry.EntityKey).OriginalValues

                                ' "U" marks an update. Original values come from the state
                                ' manager, so they are the values as loaded or last accepted, not
                                ' the values in the database at save time.
                                TheNewAuditEntry.EntryType = "U"
                                For Each ModifiedProperty As String In YYYY
                                    ' The original value is passed first and the current value
                                    ' second. LogChildEntityChanges passes them in the same order
                                    ' for child entities.
                                    TheNewAuditEntry.AddModifiedRecordFieldEntry(Me, YY, _
                                        ModifiedProperty, OldRecordFieldColl(ModifiedProperty), NewRecordFieldColl( _
                                                                                           ModifiedProperty))
                                Next

                                ' This is called after the field entries are added, so the entry
                                ' is complete by the time LogChildEntities appends it to the list.
                                LogChildEntities(UpdateContext, TheNewAuditEntry, YY, tblAuditEntriesList)
                                If Not tblAuditEntriesList.Contains(TheNewAuditEntry) Then tblAuditEntriesList.Add(TheNewAuditEntry)

                            ' A record whose own fields are unchanged but which reports HasChanges
                            ' gets a "U" entry with no field values. Only its related entities are
                            ' logged under it. If HasChanges is False, no entry is created at all.
                            Case EntityState.Unchanged

                                ' For Unchanged objects, we need to check the individual collections.
                                If YY.HasChanges Then

                                    ' The entry is only given a type and logged when the tracker
                                    ' reports changes. Otherwise the object built above is dropped
                                    ' and never reaches the list.
                                    TheNewAuditEntry.EntryType = "U"
                                    ' No Contains check follows in this branch. The entry is
                                    ' listed only because LogChildEntities appends it at its end.
                                    LogChildEntities(UpdateContext, TheNewAuditEntry, YY, tblAuditEntriesList)
                                End If


                        End Select

                    End If

                End If

            Next


            ' Audit entries are attached only after the scan over the state manager has finished,
            ' so the new rows are never part of the set being scanned. Attaching them before the
            ' save means they are written by the same SaveChanges call as the data they describe,
            ' so both commit or fail together.
            For Each TheNewAuditEntry As tblAuditEntry In tblAuditEntriesList
                ' ApplyChanges is the self-tracking entity helper. It attaches each entry, and
                ' whatever is reachable from it, according to the states stored in their own
                ' change trackers. Child audit entries refer to their parent only through the
                ' ParentAuditEntry GUID, so each one is in the list and is applied separately.
                Me.tblAuditEntries.ApplyChanges(TheNewAuditEntry)
            Next

            ' The count returned includes the audit rows themselves. One modified record gives at
            ' least 2: the record plus its audit entry.
            iCount = MyBase.SaveChanges


            ' Reached only when every audit entry was built and attached and the base save
            ' finished without an exception.
            Return iCount

        Catch ex As Exception

            ' The error is written through a separate connection, so it is recorded even though
            ' the context's save has failed.
            LogSaveError(SQLConnectionString, ex, UpdateContext.UserID, UpdateLogBatchId)

        End Try

        ' Reached only from the Catch. Nothing here rolls back or detaches the context's pending
        ' changes, or any audit entries already attached by ApplyChanges, so they stay in this
        ' context.
        Return 0

    End Function

    Public Function SaveChangesWithAudit(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, _
                                         ByVal options As System.Data.Objects.SaveOptions) As Integer

        Return MyBase.SaveChanges

    End Function

    ''' <summary>
    ''' Get the actual server date/time.
    ''' </summary>
    ''' <returns>Actual server date/time</returns>
    Public Function GetServerDateTime() As DateTime

        ' CurrentDateTime() is an Entity SQL canonical function evaluated by the database. The
        ' result therefore follows the server's clock and time zone, not the client's.
        Dim zDataFields As IEnumerable(Of DateTime) = Me.CreateQuery(Of Date)("CurrentDateTime() ").AsEnumerable

        ' Single throws unless the query yields exactly one value. A scalar Entity SQL expression
        ' yields one row.
        Return zDataFields.Single

    End Function

    ''' <summary>
    ''' Collects audit entries for the entities reached from one audited record and appends them to
    ''' the shared list, followed by the record's own entry. There are two sources: each item's list
    ''' of entities removed from its collections, and each item itself when both its tracker and its
    ''' state entry show a change. Example: a parent with one added child and one removed child that
    ''' is Deleted in the context gives a "C" and a "D" child entry in iteration order, then the
    ''' parent entry.
    ''' </summary>
    Private Sub LogChildEntities(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, _
                                 ByVal tblAuditEntryParent As tblAuditEntry, _
                                 ByVal ParentEntity As IObjectWithChangeTracker, _
                                 ByVal tblAuditEntriesList As List(Of tblAuditEntry))

        ' The iterator is given the parent, and every item it yields is checked below for removed
        ' children and for its own change.
        Dim zTheIterator As EntitiesIterator = EntitiesIterator.Create(Of IObjectWithChangeTracker)(ParentEntity)

        ' Each item is handled in two independent steps, removed collection members first and then
        ' the item's own change, so one item can produce several child entries.
        For Each zTheEntity As IObjectWithChangeTracker In zTheIterator.Items


            ' ObjectsRemovedFromCollectionProperties holds entities taken out of a collection
            ' since tracking began. They no longer appear in the parent's collections, so this is
            ' the only way they are reached.
            For Each KeyValuePair As KeyValuePair(Of String, ObjectList) In zTheEntity.ChangeTracker.ObjectsRemovedFromCollectionProperties

                ' The For Each converts each removed object to the tracker interface, so an object
                ' that lacks it throws. GetObjectStateEntry below throws for a removed entity that
                ' is no longer attached to this context. Either failure ends in the Catch of
                ' SaveChangesWithAudit.
                For Each zEntity As IObjectWithChangeTracker In KeyValuePair.Value
                    ' Removed items are logged under the parent's audit entry. How each one is
                    ' logged follows its state in this context, not its state in the tracker's
                    ' removed list.
                    LogChildEntityChanges(UpdateContext, _
                                          ObjectStateManager.GetObjectStateEntry(zEntity), _
                                          tblAuditEntryParent.AuditEntryID, _
                                          tblAuditEntriesList)
                Next

            Next


            ' The parent can appear among the iterated items, so it is skipped here because its
            ' own entry was built by the caller. A child is logged only if both its own tracker
            ' and the context's entry show a change. The context entry is the one whose values are
            ' read.
            If Not (zTheEntity Is ParentEntity) AndAlso Not (zTheEntity.ChangeTracker.State = ObjectState.Unchanged) Then
                ' GetObjectStateEntry throws InvalidOperationException for an entity that is not
                ' attached to this context. That exception reaches SaveChangesWithAudit, which
                ' logs it and returns 0.
                Dim zChildEntry As ObjectStateEntry = Me.ObjectStateManager.GetObjectStateEntry(zTheEntity)
                ' Both checks matter. The tracker's state decides whether the context entry is
                ' fetched at all, and the context's state decides whether anything is logged.
                If Not (zChildEntry.State = EntityState.Unchanged) Then
                    ' The parent's AuditEntryID is read at this moment and copied into the child
                    ' entry.
                    LogChildEntityChanges(UpdateContext, _
                                          zChildEntry, _
                                          tblAuditEntryParent.AuditEntryID, _
                                          tblAuditEntriesList)
                End If
            End If

        Next

        ' The parent entry is added after its children. Callers that reach this method don't need
        ' to add the parent entry themselves for it to be saved; the Unchanged branch relies on
        ' this.
        tblAuditEntriesList.Add(tblAuditEntryParent)

    End Sub

    ''' <summary>
    ''' Builds one audit entry for one related entity and links it to the parent entry. An Unchanged
    ''' entity adds nothing, and no further descent happens from a child.
    ''' </summary>
    Private Sub LogChildEntityChanges(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, _
                                      ByVal ChildEntry As ObjectStateEntry, _
                                      ByVal AuditEntryParentID As System.Guid, _
                                      ByVal tblAuditEntriesList As List(Of tblAuditEntry))

        ' Both call sites pass the entry of an entity already typed as IObjectWithChangeTracker,
        ' so this cast holds on every path into this method.
        Dim zChildTracker As IObjectWithChangeTracker = DirectCast(ChildEntry.Entity, IObjectWithChangeTracker)

        ' Each child gets a new entry carrying the same user and function key as the parent entry,
        ' because both are built from the same UpdateContext.
        Dim ChildAuditEntry As New tblAuditEntry(UpdateContext.UserID, UpdateContext.FunctionKey)
        ' Children aren't required to implement IRecordCard, so they get a blank description and
        ' take their ID from the tracker's EntityKey.
        ChildAuditEntry.RecordDsc = ""
        ' RecordID comes from the tracker interface's EntityKey member, not from the state entry's
        ' EntityKey property.
        ChildAuditEntry.RecordID = zChildTracker.EntityKey
        ChildAuditEntry.RecordKey = zChildTracker.GetRecordKey
        ' Each child copies the parent's AuditEntryID at this point. That ID must therefore
        ' already be set on the parent entry before any child is logged, which is before anything
        ' is saved.
        ChildAuditEntry.ParentAuditEntry = AuditEntryParentID

        ' On the removed-item path no state is checked before this call, so the Unchanged case is
        ' reachable from there. On the other path, the caller has already ruled Unchanged out.
        Select Case ChildEntry.State
            ' Example: an added child with two data-bound properties yields one "C" entry with two
            ' field entries, tied to the parent by ParentAuditEntry.
            Case EntityState.Added

                ' As for top-level records, every name returned must exist in the current values,
                ' or the indexer throws and the whole save fails.
                Dim YYYY As IEnumerable(Of String) = zChildTracker.GetDataboundProperties()

                ' ChildEntry is looked up again by its key instead of being used directly. Both
                ' refer to the same state entry.
                Dim RecordFieldColl As System.Data.Objects.CurrentValueRecord = _
                    Me.ObjectStateManager.GetObjectStateEntry(ChildEntry.EntityKey).CurrentValues

                ' As for the top-level record, a created child records every data-bound property
                ' with its current value.
                ChildAuditEntry.EntryType = "C"

                For Each ModifiedProperty As String In YYYY
                    ChildAuditEntry.AddInsertedRecordFieldEntry(Me, zChildTracker, _
                                                                                ModifiedProperty, RecordFieldColl( _
                                                                               ModifiedProperty))
                Next

                ' A child entry is added to the list only in the Added, Deleted and Modified
                ' cases. The parent's own entry is appended later by LogChildEntities.
                tblAuditEntriesList.Add(ChildAuditEntry)


            ' As with a top-level record, a deleted child's current values are never read, because
            ' a Deleted state entry has none.
            Case EntityState.Deleted

                ' A deleted child is recorded by type and key only, without field values.
                ChildAuditEntry.EntryType = "D"
                tblAuditEntriesList.Add(ChildAuditEntry)

            ' Only properties the context marks as modified are written, in the order
            ' GetModifiedProperties returns them.
            Case EntityState.Modified

                Dim YYYY As IEnumerable(Of String) = _
                    Me.ObjectStateManager.GetObjectStateEntry(ChildEntry.EntityKey).GetModifiedProperties

                Dim NewRecordFieldColl As System.Data.Objects.CurrentValueRecord = _
                    Me.ObjectStateManager.GetObjectStateEntry(ChildEntry.EntityKey).CurrentValues

                Dim OldRecordFieldColl As System.Data.Common.DbDataRecord = _
                    Me.ObjectStateManager.GetObjectStateEntry(ChildEntry.EntityKey).OriginalValues

                ' As for the top-level record, only modified properties are recorded for a child,
                ' each with its original and its current value.
                ChildAuditEntry.EntryType = "U"
                For Each ModifiedProperty As String In YYYY
                    ChildAuditEntry.AddModifiedRecordFieldEntry(Me, zChildTracker, _
                        ModifiedProperty, OldRecordFieldColl(ModifiedProperty), NewRecordFieldColl( _
                                                           ModifiedProperty))
                Next

                ' A child in the Modified state whose modified-property list is empty still gets a
                ' "U" entry, just with no field entries.
                tblAuditEntriesList.Add(ChildAuditEntry)

            ' A child whose context entry is Unchanged adds nothing, even when it was reached
            ' through a parent's removed-items list.
            Case EntityState.Unchanged

                ' nothing to do...

        End Select

    End Sub

    ''' <summary>
    ''' The 'SaveChanges' failed so create an error log.
    ''' </summary>
    ''' <param name="exceptionToLog">The error object derived from try-catch</param>
    ''' <param name="UserID">The logged user</param>
    Public Sub LogSaveError(ByVal SQLConnectionString As String, _
                            ByVal exceptionToLog As Exception, _
                            ByVal UserID As Nullable(Of Guid), _
                            ByVal UpdateLogBatchID As System.Guid)
        ' Any failure while logging is dropped here, so a logging problem never replaces or hides
        ' the caller's return value.
        Try
            ' The stack trace and message describe the exception caught in SaveChangesWithAudit,
            ' which passes it in as caught.
            Dim StackTrace As String = exceptionToLog.StackTrace
            Dim Message As String = exceptionToLog.Message
            Dim InnerMessage As String = ""
            Dim InnerStackTrace As String = ""

            ' Only the first inner exception is recorded. When there is none, empty strings are
            ' stored rather than NULL.
            If exceptionToLog.InnerException IsNot Nothing Then
                InnerMessage = exceptionToLog.InnerException.Message
                InnerStackTrace = exceptionToLog.InnerException.StackTrace
            End If

            ' A plain ADO.NET connection is used so the log row doesn't depend on the context
            ' whose save just failed and isn't part of its transaction.
            Using TheSqlConnection As SqlConnection = New SqlConnection(SQLConnectionString)

                ' The SQL names the store table tblErrorLog directly. Renaming that table requires
                ' changing this text as well as the model.
                Using Cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand("INSERT INTO [tblErrorLog]([ErrorLogID],[StackTrace],[Message],[InnerMessage],[InnerStackTrace],[LogDate],[UserID],[UpdateLogBatchID])" & _
                                                                             " VALUES (@ErrorLogID,@StackTrace,@Message,@InnerMessage,@InnerStackTrace,@LogDate,@UserID,@UpdateLogBatchID)", TheSqlConnection)

                    ' Parameters are declared with their types first and given values afterwards,
                    ' matched by name, so the order of the Add calls need not follow the column
                    ' list in the SQL.
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ErrorLogID", SqlDbType.UniqueIdentifier))
                    ' No Size is set on the NVarChar parameters, so SqlClient takes each size from
                    ' the string assigned to it.
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StackTrace", SqlDbType.NVarChar))
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Message", SqlDbType.NVarChar))
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@InnerMessage", SqlDbType.NVarChar))
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@InnerStackTrace", SqlDbType.NVarChar))
                    ' The SQL datetime type covers dates from 1753 onward at about 3 ms precision,
                    ' which is enough for the current time.
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@LogDate", SqlDbType.DateTime))
                    ' @UserID is not declared here. It is added further down, in whichever branch
                    ' of the If runs.
                    Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UpdateLogBatchID", SqlDbType.UniqueIdentifier))

                    ' Each failed save writes exactly one error row with a fresh ID. The batch ID
                    ' is what ties that row to the call that failed.
                    Cmd.Parameters.Item("@ErrorLogID").Value = System.Guid.NewGuid
                    ' Values are assigned by parameter name, so each name here must match one
                    ' declared above exactly, or the Item lookup throws and the row is not
                    ' written.
                    Cmd.Parameters.Item("@StackTrace").Value = StackTrace
                    Cmd.Parameters.Item("@Message").Value = Message
                    Cmd.Parameters.Item("@InnerMessage").Value = InnerMessage
                    Cmd.Parameters.Item("@InnerStackTrace").Value = InnerStackTrace
                    ' This is the client's local clock, unlike GetServerDateTime, so error times
                    ' and server times can differ.
                    Cmd.Parameters.Item("@LogDate").Value = Now

                    ' @updatelogbatchID is passed in so that same id for successful audit updates and those where the audit update failed are the same.
                    Cmd.Parameters.Item("@UpdateLogBatchID").Value = UpdateLogBatchID

                    ' SQL NULL must be sent as DBNull.Value, so a missing user is written as NULL
                    ' in the UserID column.
                    If UserID.HasValue Then
                        ' Both branches add the same @UserID parameter and differ only in the
                        ' value given. Example: with UserID Nothing the column receives NULL.
                        Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UserID", SqlDbType.UniqueIdentifier))
                        Cmd.Parameters.Item("@UserID").Value = UserID.Value
                    Else
                        Cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UserID", SqlDbType.UniqueIdentifier))
                        Cmd.Parameters.Item("@UserID").Value = DBNull.Value
                    End If


                    ' The connection is opened only once the command is fully built. Both Using
                    ' blocks close it on exit, including when the insert throws.
                    TheSqlConnection.Open()
                    ' The row count returned by ExecuteNonQuery is ignored. One row is expected
                    ' from the single-row INSERT.
                    Cmd.ExecuteNonQuery()
                End Using

            End Using

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new Entities object using the connection string found in the 'Entities' section of the application configuration file.
    ''' </summary>
    Public Sub New()
        ' Reads the connection string named Entities from the application configuration; this is
        ' the same value as SettingsConnectionString.
        MyBase.New("name=Entities", ContainerName)
        ' Every constructor runs Initialize, so proxy creation is off and the materialize handler
        ' is attached for every instance.
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' Initialize a new Entities object.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        ' The string can be a full entity connection string or a "name=" reference to
        ' configuration.
        MyBase.New(connectionString, ContainerName)
        ' Initialize runs once the base constructor has built the context, because it sets
        ' ContextOptions and subscribes to ObjectMaterialized on that object.
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' Initialize a new Entities object.
    ''' </summary>
    Public Sub New(ByVal connection As EntityConnection)
        ' The given EntityConnection is used as it is. The container name still comes from
        ' ContainerName, so entity set names resolve the same way as with the other constructors.
        MyBase.New(connection, ContainerName)
        Me.Initialize()
    End Sub

    ''' <summary>
    ''' Setup shared by all three constructors. Calling it a second time on one instance would
    ''' attach HandleObjectMaterialized twice, so it runs only from the constructors.
    ''' </summary>
    Private Sub Initialize()

        ' Proxy types would be subclasses generated at runtime. The audit filter compares exact
        ' types (GetType Is GetType(tblAuditEntry)) and checks IsAbstract, and those checks only
        ' hold for the plain entity classes.
        Me.ContextOptions.ProxyCreationEnabled = False

        ' The handler stays attached for the life of the context and runs once per entity loaded
        ' by a query.
        AddHandler Me.ObjectMaterialized, AddressOf HandleObjectMaterialized

    End Sub

    ''' <summary>
    ''' Every entity loaded by a query starts out marked Unchanged in its own tracker, so the
    ''' tracker and this context agree from the first read.
    ''' </summary>
    Private Sub HandleObjectMaterialized(ByVal sender As Object, ByVal e As ObjectMaterializedEventArgs)

        ' Entities that don't implement IObjectWithChangeTracker come back as Nothing here and are
        ' left exactly as materialized.
        Dim entity As IObjectWithChangeTracker = TryCast(e.Entity, IObjectWithChangeTracker)

        If entity IsNot Nothing Then

            ' MarkAsUnchanged can change whether tracking is on. The previous setting is restored
            ' in Finally, so a freshly loaded entity keeps its tracking mode even if marking
            ' throws.
            Dim originalChangeTrackingState As Boolean = entity.ChangeTracker.ChangeTrackingEnabled

            ' Example: if tracking was off before this call, it is off again afterwards, whatever
            ' MarkAsUnchanged set it to; if it was on, it stays on.
            Try
                entity.MarkAsUnchanged()
            Finally

                entity.ChangeTracker.ChangeTrackingEnabled = originalChangeTrackingState

            End Try

            ' Runs only after the tracker has been reset, so the stored key values reflect the
            ' freshly loaded state.
            Me.StoreReferenceKeyValues(entity)

        End If

    End Sub

#End Region

#Region "ObjectSet Properties"

    ''' <summary>
    ''' Each set is created on first access and cached for the life of this context. The string
    ''' passed must match the entity set name in the model exactly.
    ''' </summary>
    Public ReadOnly Property sysdiagrams() As ObjectSet(Of sysdiagram)
        Get
            If _sysdiagrams Is Nothing Then
                ' CreateObjectSet resolves "sysdiagrams" in the default container, which the
                ' constructors set to ContainerName. A name missing from the container, or a type
                ' that doesn't match the set, throws on this first read, not when the context is
                ' built.
                _sysdiagrams = MyBase.CreateObjectSet(Of sysdiagram)("sysdiagrams")
            End If
            ' Later reads skip the creation above and return this same instance, so every query
            ' started from sysdiagrams on one context begins from one ObjectSet.
            Return _sysdiagrams
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until sysdiagrams is first read. Once set, it is never cleared for the life of
    ''' the context, and a new Entities instance starts with it empty again.
    ''' </summary>
    Private _sysdiagrams As ObjectSet(Of sysdiagram)

    Public ReadOnly Property tblAccountTypes() As ObjectSet(Of tblAccountType)
        Get
            If _tblAccountTypes Is Nothing Then
                ' The entity type tblAccountType and the set name "tblAccountTypes" differ by a
                ' trailing s. The string, not the type name, is what the container is searched
                ' for.
                _tblAccountTypes = MyBase.CreateObjectSet(Of tblAccountType)("tblAccountTypes")
            End If
            ' Reading this property runs no database query. A query runs only when the returned
            ' set, or something composed on it, is enumerated.
            Return _tblAccountTypes
        End Get
    End Property
    Private _tblAccountTypes As ObjectSet(Of tblAccountType)

    Public ReadOnly Property tblActivities() As ObjectSet(Of tblActivity)
        Get
            If _tblActivities Is Nothing Then
                ' Here the set name changes the type's ending, tblActivity becoming
                ' "tblActivities", so neither name can be derived from the other by simply adding
                ' an s.
                _tblActivities = MyBase.CreateObjectSet(Of tblActivity)("tblActivities")
            End If
            Return _tblActivities
        End Get
    End Property
    Private _tblActivities As ObjectSet(Of tblActivity)

    Public ReadOnly Property tblActivityClassifications() As ObjectSet(Of tblActivityClassification)
        Get
            If _tblActivityClassifications Is Nothing Then
                ' tblActivityClassification objects loaded through this set pass through
                ' HandleObjectMaterialized, which resets their trackers only if the type
                ' implements IObjectWithChangeTracker.
                _tblActivityClassifications = MyBase.CreateObjectSet(Of tblActivityClassification)("tblActivityClassifications")
            End If
            Return _tblActivityClassifications
        End Get
    End Property
    Private _tblActivityClassifications As ObjectSet(Of tblActivityClassification)

    Public ReadOnly Property tblActivityGroups() As ObjectSet(Of tblActivityGroup)
        Get
            If _tblActivityGroups Is Nothing Then
                ' Changes made through this set are audited as top-level records only if
                ' tblActivityGroup implements IRecordCard and is not abstract. They can still be
                ' logged as children of another audited record.
                _tblActivityGroups = MyBase.CreateObjectSet(Of tblActivityGroup)("tblActivityGroups")
            End If
            Return _tblActivityGroups
        End Get
    End Property
    Private _tblActivityGroups As ObjectSet(Of tblActivityGroup)

    Public ReadOnly Property tblActivityPlans() As ObjectSet(Of tblActivityPlan)
        Get
            If _tblActivityPlans Is Nothing Then
                ' Proxy creation is switched off in Initialize, so queries on this set return
                ' plain tblActivityPlan instances, not runtime subclasses.
                _tblActivityPlans = MyBase.CreateObjectSet(Of tblActivityPlan)("tblActivityPlans")
            End If
            Return _tblActivityPlans
        End Get
    End Property
    Private _tblActivityPlans As ObjectSet(Of tblActivityPlan)

    Public ReadOnly Property tblActivityRateCharges() As ObjectSet(Of tblActivityRateCharge)
        Get
            If _tblActivityRateCharges Is Nothing Then
                ' If the tblActivityRateCharges set is renamed in the model, this string must
                ' change with it. Nothing checks it until the first read at run time.
                _tblActivityRateCharges = MyBase.CreateObjectSet(Of tblActivityRateCharge)("tblActivityRateCharges")
            End If
            Return _tblActivityRateCharges
        End Get
    End Property
    Private _tblActivityRateCharges As ObjectSet(Of tblActivityRateCharge)

    Public ReadOnly Property tblActivityRateRuleResults() As ObjectSet(Of tblActivityRateRuleResult)
        Get
            If _tblActivityRateRuleResults Is Nothing Then
                ' tblActivityRateRuleResult objects read from this set start Unchanged in their
                ' own trackers, matching the context's entry for them.
                _tblActivityRateRuleResults = MyBase.CreateObjectSet(Of tblActivityRateRuleResult)("tblActivityRateRuleResults")
            End If
            Return _tblActivityRateRuleResults
        End Get
    End Property
    Private _tblActivityRateRuleResults As ObjectSet(Of tblActivityRateRuleResult)

    Public ReadOnly Property tblActivityTypes() As ObjectSet(Of tblActivityType)
        Get
            If _tblActivityTypes Is Nothing Then
                ' Setting MergeOption on the returned set persists for later reads of
                ' tblActivityTypes on this context, because the same ObjectSet instance is handed
                ' back each time.
                _tblActivityTypes = MyBase.CreateObjectSet(Of tblActivityType)("tblActivityTypes")
            End If
            Return _tblActivityTypes
        End Get
    End Property
    Private _tblActivityTypes As ObjectSet(Of tblActivityType)

    Public ReadOnly Property tblAllocHours() As ObjectSet(Of tblAllocHour)
        Get
            If _tblAllocHours Is Nothing Then
                ' The set name keeps the type name tblAllocHour and appends s. The container must
                ' hold a set called exactly "tblAllocHours".
                _tblAllocHours = MyBase.CreateObjectSet(Of tblAllocHour)("tblAllocHours")
            End If
            Return _tblAllocHours
        End Get
    End Property
    Private _tblAllocHours As ObjectSet(Of tblAllocHour)

    Public ReadOnly Property tblAreas() As ObjectSet(Of tblArea)
        Get
            If _tblAreas Is Nothing Then
                ' Because the property is ReadOnly, callers can add, attach, delete and query
                ' through the set but cannot replace it.
                _tblAreas = MyBase.CreateObjectSet(Of tblArea)("tblAreas")
            End If
            Return _tblAreas
        End Get
    End Property
    Private _tblAreas As ObjectSet(Of tblArea)

    Public ReadOnly Property tblAssessments() As ObjectSet(Of tblAssessment)
        Get
            If _tblAssessments Is Nothing Then
                ' On a context built from an EntityConnection, this set is resolved in the same
                ' container as on one built from a connection string, because all constructors
                ' pass ContainerName.
                _tblAssessments = MyBase.CreateObjectSet(Of tblAssessment)("tblAssessments")
            End If
            Return _tblAssessments
        End Get
    End Property
    Private _tblAssessments As ObjectSet(Of tblAssessment)

    Public ReadOnly Property tblAssets() As ObjectSet(Of tblAsset)
        Get
            If _tblAssets Is Nothing Then
                ' tblAsset objects added through this set are saved by both SaveChanges and
                ' SaveChangesWithAudit; only the second also writes audit rows for them.
                _tblAssets = MyBase.CreateObjectSet(Of tblAsset)("tblAssets")
            End If
            Return _tblAssets
        End Get
    End Property
    Private _tblAssets As ObjectSet(Of tblAsset)

    ''' <summary>
    ''' SaveChangesWithAudit attaches its audit entries through this set.
    ''' </summary>
    Public ReadOnly Property tblAuditEntries() As ObjectSet(Of tblAuditEntry)
        Get
            If _tblAuditEntries Is Nothing Then
                ' Entities of type tblAuditEntry are skipped by the audit scan through an exact
                ' type comparison, so rows added through this set are never themselves audited.
                _tblAuditEntries = MyBase.CreateObjectSet(Of tblAuditEntry)("tblAuditEntries")
            End If
            ' SaveChangesWithAudit reads this property once per audit entry in its loop; every
            ' read after the first returns the cached set.
            Return _tblAuditEntries
        End Get
    End Property
    ''' <summary>
    ''' Nothing until tblAuditEntries is first read, which happens at the latest in
    ''' SaveChangesWithAudit when at least one audit entry was built.
    ''' </summary>
    Private _tblAuditEntries As ObjectSet(Of tblAuditEntry)

    Public ReadOnly Property tblAuditEntryDetails() As ObjectSet(Of tblAuditEntryDetail)
        Get
            If _tblAuditEntryDetails Is Nothing Then
                ' tblAuditEntryDetail is the second type excluded by exact type in
                ' SaveChangesWithAudit, so detail rows saved through this set don't generate audit
                ' entries either.
                _tblAuditEntryDetails = MyBase.CreateObjectSet(Of tblAuditEntryDetail)("tblAuditEntryDetails")
            End If
            Return _tblAuditEntryDetails
        End Get
    End Property
    ''' <summary>
    ''' Backing store for tblAuditEntryDetails. Nothing in this class assigns it except the getter
    ''' above.
    ''' </summary>
    Private _tblAuditEntryDetails As ObjectSet(Of tblAuditEntryDetail)

    Public ReadOnly Property tblBankCharges() As ObjectSet(Of tblBankCharge)
        Get
            If _tblBankCharges Is Nothing Then
                ' The set name is the type name tblBankCharge plus s, resolved in the container
                ' named by ContainerName.
                _tblBankCharges = MyBase.CreateObjectSet(Of tblBankCharge)("tblBankCharges")
            End If
            Return _tblBankCharges
        End Get
    End Property
    Private _tblBankCharges As ObjectSet(Of tblBankCharge)

    Public ReadOnly Property tblBillingPeriods() As ObjectSet(Of tblBillingPeriod)
        Get
            If _tblBillingPeriods Is Nothing Then
                ' A misspelt set name here would surface only when tblBillingPeriods is first
                ' read, as an exception from CreateObjectSet.
                _tblBillingPeriods = MyBase.CreateObjectSet(Of tblBillingPeriod)("tblBillingPeriods")
            End If
            Return _tblBillingPeriods
        End Get
    End Property
    Private _tblBillingPeriods As ObjectSet(Of tblBillingPeriod)

    Public ReadOnly Property tblBillingTypes() As ObjectSet(Of tblBillingType)
        Get
            If _tblBillingTypes Is Nothing Then
                ' Each Entities instance creates its own tblBillingTypes set, so sets and the
                ' entities they track are not shared between contexts.
                _tblBillingTypes = MyBase.CreateObjectSet(Of tblBillingType)("tblBillingTypes")
            End If
            Return _tblBillingTypes
        End Get
    End Property
    Private _tblBillingTypes As ObjectSet(Of tblBillingType)

    Public ReadOnly Property tblBusinessTypes() As ObjectSet(Of tblBusinessType)
        Get
            If _tblBusinessTypes Is Nothing Then
                ' tblBusinessType instances materialized from this set have their reference key
                ' values stored by HandleObjectMaterialized once their trackers have been reset.
                _tblBusinessTypes = MyBase.CreateObjectSet(Of tblBusinessType)("tblBusinessTypes")
            End If
            Return _tblBusinessTypes
        End Get
    End Property
    Private _tblBusinessTypes As ObjectSet(Of tblBusinessType)

    Public ReadOnly Property tblCalendarExcludeDates() As ObjectSet(Of tblCalendarExcludeDate)
        Get
            If _tblCalendarExcludeDates Is Nothing Then
                ' The type tblCalendarExcludeDate maps to the set "tblCalendarExcludeDates"; the
                ' string must match the model's set name letter for letter.
                _tblCalendarExcludeDates = MyBase.CreateObjectSet(Of tblCalendarExcludeDate)("tblCalendarExcludeDates")
            End If
            Return _tblCalendarExcludeDates
        End Get
    End Property
    Private _tblCalendarExcludeDates As ObjectSet(Of tblCalendarExcludeDate)

    Public ReadOnly Property tblCashes() As ObjectSet(Of tblCash)
        Get
            If _tblCashes Is Nothing Then
                ' Here the plural adds "es": the type is tblCash and the set is "tblCashes".
                _tblCashes = MyBase.CreateObjectSet(Of tblCash)("tblCashes")
            End If
            Return _tblCashes
        End Get
    End Property
    Private _tblCashes As ObjectSet(Of tblCash)

    Public ReadOnly Property tblCashPaids() As ObjectSet(Of tblCashPaid)
        Get
            If _tblCashPaids Is Nothing Then
                ' The set name "tblCashPaids" is the type name with a plain s appended, even
                ' though the base word is not a noun.
                _tblCashPaids = MyBase.CreateObjectSet(Of tblCashPaid)("tblCashPaids")
            End If
            Return _tblCashPaids
        End Get
    End Property
    Private _tblCashPaids As ObjectSet(Of tblCashPaid)

    Public ReadOnly Property tblCashReceiveds() As ObjectSet(Of tblCashReceived)
        Get
            If _tblCashReceiveds Is Nothing Then
                ' As with tblCashPaids, "tblCashReceiveds" is formed by appending s to the type
                ' name tblCashReceived.
                _tblCashReceiveds = MyBase.CreateObjectSet(Of tblCashReceived)("tblCashReceiveds")
            End If
            Return _tblCashReceiveds
        End Get
    End Property
    Private _tblCashReceiveds As ObjectSet(Of tblCashReceived)

    Public ReadOnly Property tblCheques() As ObjectSet(Of tblCheque)
        Get
            If _tblCheques Is Nothing Then
                ' tblCheque objects queried here start Unchanged in their trackers, so edits made
                ' afterwards are what their trackers record as changes.
                _tblCheques = MyBase.CreateObjectSet(Of tblCheque)("tblCheques")
            End If
            Return _tblCheques
        End Get
    End Property
    Private _tblCheques As ObjectSet(Of tblCheque)

    Public ReadOnly Property tblCLCredits() As ObjectSet(Of tblCLCredit)
        Get
            If _tblCLCredits Is Nothing Then
                ' The set name is case-sensitive in the model lookup, so the capitals in
                ' "tblCLCredits" must be kept as written.
                _tblCLCredits = MyBase.CreateObjectSet(Of tblCLCredit)("tblCLCredits")
            End If
            Return _tblCLCredits
        End Get
    End Property
    Private _tblCLCredits As ObjectSet(Of tblCLCredit)

    Public ReadOnly Property tblCLCreditLines() As ObjectSet(Of tblCLCreditLine)
        Get
            If _tblCLCreditLines Is Nothing Then
                ' CreateObjectSet runs only while _tblCLCreditLines is Nothing, so the cost of
                ' building the set is paid once per context.
                _tblCLCreditLines = MyBase.CreateObjectSet(Of tblCLCreditLine)("tblCLCreditLines")
            End If
            Return _tblCLCreditLines
        End Get
    End Property
    Private _tblCLCreditLines As ObjectSet(Of tblCLCreditLine)

    Public ReadOnly Property tblCLInvoices() As ObjectSet(Of tblCLInvoice)
        Get
            If _tblCLInvoices Is Nothing Then
                ' As elsewhere in this region, the first read creates the set and later reads
                ' return it from _tblCLInvoices.
                _tblCLInvoices = MyBase.CreateObjectSet(Of tblCLInvoice)("tblCLInvoices")
            End If
            Return _tblCLInvoices
        End Get
    End Property
    Private _tblCLInvoices As ObjectSet(Of tblCLInvoice)

    Public ReadOnly Property tblCLInvoiceLines() As ObjectSet(Of tblCLInvoiceLine)
        Get
            If _tblCLInvoiceLines Is Nothing Then
                ' tblCLInvoiceLine objects added through this set and then saved with
                ' SaveChangesWithAudit get a "C" audit entry only if the type qualifies as a
                ' record card or is reached as a child.
                _tblCLInvoiceLines = MyBase.CreateObjectSet(Of tblCLInvoiceLine)("tblCLInvoiceLines")
            End If
            Return _tblCLInvoiceLines
        End Get
    End Property
    Private _tblCLInvoiceLines As ObjectSet(Of tblCLInvoiceLine)

    Public ReadOnly Property tblCoachRoutes() As ObjectSet(Of tblCoachRoute)
        Get
            If _tblCoachRoutes Is Nothing Then
                ' The set for tblCoachRoute; no query runs until something enumerates it.
                _tblCoachRoutes = MyBase.CreateObjectSet(Of tblCoachRoute)("tblCoachRoutes")
            End If
            Return _tblCoachRoutes
        End Get
    End Property
    Private _tblCoachRoutes As ObjectSet(Of tblCoachRoute)

    Public ReadOnly Property tblCoachRouteStops() As ObjectSet(Of tblCoachRouteStop)
        Get
            If _tblCoachRouteStops Is Nothing Then
                ' "tblCoachRouteStops" is the type name tblCoachRouteStop plus s, resolved in the
                ' default container.
                _tblCoachRouteStops = MyBase.CreateObjectSet(Of tblCoachRouteStop)("tblCoachRouteStops")
            End If
            Return _tblCoachRouteStops
        End Get
    End Property
    Private _tblCoachRouteStops As ObjectSet(Of tblCoachRouteStop)

    Public ReadOnly Property tblConfigurations() As ObjectSet(Of tblConfiguration)
        Get
            If _tblConfigurations Is Nothing Then
                ' Because proxy creation is off, lazy loading through proxies does not apply to
                ' tblConfiguration objects read from this set.
                _tblConfigurations = MyBase.CreateObjectSet(Of tblConfiguration)("tblConfigurations")
            End If
            Return _tblConfigurations
        End Get
    End Property
    Private _tblConfigurations As ObjectSet(Of tblConfiguration)

    Public ReadOnly Property tblContactActivitySharedAttachments() As ObjectSet(Of tblContactActivitySharedAttachment)
        Get
            If _tblContactActivitySharedAttachments Is Nothing Then
                ' The long set name "tblContactActivitySharedAttachments" must match the model
                ' exactly; a mismatch throws on first read.
                _tblContactActivitySharedAttachments = MyBase.CreateObjectSet(Of tblContactActivitySharedAttachment)("tblContactActivitySharedAttachments")
            End If
            Return _tblContactActivitySharedAttachments
        End Get
    End Property
    Private _tblContactActivitySharedAttachments As ObjectSet(Of tblContactActivitySharedAttachment)

    Public ReadOnly Property tblContactAssociations() As ObjectSet(Of tblContactAssociation)
        Get
            If _tblContactAssociations Is Nothing Then
                ' tblContactAssociation objects read here go through HandleObjectMaterialized like
                ' those of every other set.
                _tblContactAssociations = MyBase.CreateObjectSet(Of tblContactAssociation)("tblContactAssociations")
            End If
            Return _tblContactAssociations
        End Get
    End Property
    Private _tblContactAssociations As ObjectSet(Of tblContactAssociation)

    Public ReadOnly Property tblContactCategories() As ObjectSet(Of tblContactCategory)
        Get
            If _tblContactCategories Is Nothing Then
                ' Another irregular plural: the type tblContactCategory maps to the set
                ' "tblContactCategories".
                _tblContactCategories = MyBase.CreateObjectSet(Of tblContactCategory)("tblContactCategories")
            End If
            Return _tblContactCategories
        End Get
    End Property
    Private _tblContactCategories As ObjectSet(Of tblContactCategory)

    Public ReadOnly Property tblContactDocuments() As ObjectSet(Of tblContactDocument)
        Get
            If _tblContactDocuments Is Nothing Then
                ' The first read of tblContactDocuments stores the new set in
                ' _tblContactDocuments, and every later read returns that stored set.
                _tblContactDocuments = MyBase.CreateObjectSet(Of tblContactDocument)("tblContactDocuments")
            End If
            Return _tblContactDocuments
        End Get
    End Property
    Private _tblContactDocuments As ObjectSet(Of tblContactDocument)

    Public ReadOnly Property tblContactLists() As ObjectSet(Of tblContactList)
        Get
            If _tblContactLists Is Nothing Then
                ' Entity SQL run on this context, as in GetServerDateTime, resolves set names such
                ' as tblContactLists in the same container as this call.
                _tblContactLists = MyBase.CreateObjectSet(Of tblContactList)("tblContactLists")
            End If
            Return _tblContactLists
        End Get
    End Property
    Private _tblContactLists As ObjectSet(Of tblContactList)

    Public ReadOnly Property tblContactListMembers() As ObjectSet(Of tblContactListMember)
        Get
            If _tblContactListMembers Is Nothing Then
                ' tblContactListMember objects removed from a collection on a tracked parent are
                ' found by LogChildEntities through the tracker's removed-items list, whichever
                ' set they were loaded from.
                _tblContactListMembers = MyBase.CreateObjectSet(Of tblContactListMember)("tblContactListMembers")
            End If
            Return _tblContactListMembers
        End Get
    End Property
    Private _tblContactListMembers As ObjectSet(Of tblContactListMember)

    Public ReadOnly Property tblContactPublishProfiles() As ObjectSet(Of tblContactPublishProfile)
        Get
            If _tblContactPublishProfiles Is Nothing Then
                ' The set name adds s to tblContactPublishProfile and is looked up in the
                ' container named by ContainerName.
                _tblContactPublishProfiles = MyBase.CreateObjectSet(Of tblContactPublishProfile)("tblContactPublishProfiles")
            End If
            Return _tblContactPublishProfiles
        End Get
    End Property
    Private _tblContactPublishProfiles As ObjectSet(Of tblContactPublishProfile)

    Public ReadOnly Property tblContractRates() As ObjectSet(Of tblContractRate)
        Get
            If _tblContractRates Is Nothing Then
                ' The set for tblContractRate is created lazily, so a context that never touches
                ' contract rates never builds it.
                _tblContractRates = MyBase.CreateObjectSet(Of tblContractRate)("tblContractRates")
            End If
            Return _tblContractRates
        End Get
    End Property
    Private _tblContractRates As ObjectSet(Of tblContractRate)

    Public ReadOnly Property tblContractRateDetails() As ObjectSet(Of tblContractRateDetail)
        Get
            If _tblContractRateDetails Is Nothing Then
                ' "tblContractRateDetails" must stay in step with the model's set name for
                ' tblContractRateDetail.
                _tblContractRateDetails = MyBase.CreateObjectSet(Of tblContractRateDetail)("tblContractRateDetails")
            End If
            Return _tblContractRateDetails
        End Get
    End Property
    Private _tblContractRateDetails As ObjectSet(Of tblContractRateDetail)

    Public ReadOnly Property tblCourses() As ObjectSet(Of tblCourse)
        Get
            If _tblCourses Is Nothing Then
                ' tblCourse objects loaded here start out Unchanged in their own trackers before
                ' any caller sees them.
                _tblCourses = MyBase.CreateObjectSet(Of tblCourse)("tblCourses")
            End If
            Return _tblCourses
        End Get
    End Property
    Private _tblCourses As ObjectSet(Of tblCourse)

    Public ReadOnly Property tblCourseModules() As ObjectSet(Of tblCourseModule)
        Get
            If _tblCourseModules Is Nothing Then
                ' The property returns the same set object on every read within one context.
                _tblCourseModules = MyBase.CreateObjectSet(Of tblCourseModule)("tblCourseModules")
            End If
            Return _tblCourseModules
        End Get
    End Property
    Private _tblCourseModules As ObjectSet(Of tblCourseModule)

    Public ReadOnly Property tblCreditReasons() As ObjectSet(Of tblCreditReason)
        Get
            If _tblCreditReasons Is Nothing Then
                ' A wrong entity type for this set name would throw on first read, because
                ' CreateObjectSet checks the set's element type against tblCreditReason.
                _tblCreditReasons = MyBase.CreateObjectSet(Of tblCreditReason)("tblCreditReasons")
            End If
            Return _tblCreditReasons
        End Get
    End Property
    Private _tblCreditReasons As ObjectSet(Of tblCreditReason)

    Public ReadOnly Property tblCreditTransfers() As ObjectSet(Of tblCreditTransfer)
        Get
            If _tblCreditTransfers Is Nothing Then
                ' tblCreditTransfer objects saved through SaveChangesWithAudit are audited by
                ' their context state: Added gives "C", Modified gives "U", Deleted gives "D".
                _tblCreditTransfers = MyBase.CreateObjectSet(Of tblCreditTransfer)("tblCreditTransfers")
            End If
            Return _tblCreditTransfers
        End Get
    End Property
    Private _tblCreditTransfers As ObjectSet(Of tblCreditTransfer)

    Public ReadOnly Property tblCurrentUsers() As ObjectSet(Of tblCurrentUser)
        Get
            If _tblCurrentUsers Is Nothing Then
                ' The set name adds s to the type name tblCurrentUser.
                _tblCurrentUsers = MyBase.CreateObjectSet(Of tblCurrentUser)("tblCurrentUsers")
            End If
            Return _tblCurrentUsers
        End Get
    End Property
    Private _tblCurrentUsers As ObjectSet(Of tblCurrentUser)

    Public ReadOnly Property tblDebitTransfers() As ObjectSet(Of tblDebitTransfer)
        Get
            If _tblDebitTransfers Is Nothing Then
                ' Queries on this set return plain tblDebitTransfer objects because Initialize
                ' disables proxies for the whole context.
                _tblDebitTransfers = MyBase.CreateObjectSet(Of tblDebitTransfer)("tblDebitTransfers")
            End If
            Return _tblDebitTransfers
        End Get
    End Property
    Private _tblDebitTransfers As ObjectSet(Of tblDebitTransfer)

    Public ReadOnly Property tblDebtorPaymentInterfaces() As ObjectSet(Of tblDebtorPaymentInterface)
        Get
            If _tblDebtorPaymentInterfaces Is Nothing Then
                ' tblDebtorPaymentInterface objects read here have their reference key values
                ' stored on materialization, after their trackers are marked Unchanged.
                _tblDebtorPaymentInterfaces = MyBase.CreateObjectSet(Of tblDebtorPaymentInterface)("tblDebtorPaymentInterfaces")
            End If
            Return _tblDebtorPaymentInterfaces
        End Get
    End Property
    Private _tblDebtorPaymentInterfaces As ObjectSet(Of tblDebtorPaymentInterface)

    Public ReadOnly Property tblDebtorPaymentInterfaceLines() As ObjectSet(Of tblDebtorPaymentInterfaceLine)
        Get
            If _tblDebtorPaymentInterfaceLines Is Nothing Then
                ' The set "tblDebtorPaymentInterfaceLines" belongs to the default container like
                ' every set in this region.
                _tblDebtorPaymentInterfaceLines = MyBase.CreateObjectSet(Of tblDebtorPaymentInterfaceLine)("tblDebtorPaymentInterfaceLines")
            End If
            Return _tblDebtorPaymentInterfaceLines
        End Get
    End Property
    Private _tblDebtorPaymentInterfaceLines As ObjectSet(Of tblDebtorPaymentInterfaceLine)

    Public ReadOnly Property tblDebtorsLetters() As ObjectSet(Of tblDebtorsLetter)
        Get
            If _tblDebtorsLetters Is Nothing Then
                ' The type name tblDebtorsLetter already carries an inner s, and the set name adds
                ' another at the end.
                _tblDebtorsLetters = MyBase.CreateObjectSet(Of tblDebtorsLetter)("tblDebtorsLetters")
            End If
            Return _tblDebtorsLetters
        End Get
    End Property
    Private _tblDebtorsLetters As ObjectSet(Of tblDebtorsLetter)

    Public ReadOnly Property tblDepartments() As ObjectSet(Of tblDepartment)
        Get
            If _tblDepartments Is Nothing Then
                ' The set is created on first read and kept in _tblDepartments until the context
                ' is discarded.
                _tblDepartments = MyBase.CreateObjectSet(Of tblDepartment)("tblDepartments")
            End If
            Return _tblDepartments
        End Get
    End Property
    Private _tblDepartments As ObjectSet(Of tblDepartment)

    Public ReadOnly Property tblDiaries() As ObjectSet(Of tblDiary)
        Get
            If _tblDiaries Is Nothing Then
                ' Here the plural replaces the final y: the type tblDiary maps to the set
                ' "tblDiaries".
                _tblDiaries = MyBase.CreateObjectSet(Of tblDiary)("tblDiaries")
            End If
            Return _tblDiaries
        End Get
    End Property
    Private _tblDiaries As ObjectSet(Of tblDiary)

    Public ReadOnly Property tblDiaryActivities() As ObjectSet(Of tblDiaryActivity)
        Get
            If _tblDiaryActivities Is Nothing Then
                ' The type tblDiaryActivity likewise maps to "tblDiaryActivities" with the y
                ' replaced.
                _tblDiaryActivities = MyBase.CreateObjectSet(Of tblDiaryActivity)("tblDiaryActivities")
            End If
            Return _tblDiaryActivities
        End Get
    End Property
    Private _tblDiaryActivities As ObjectSet(Of tblDiaryActivity)

    Public ReadOnly Property tblDiaryEvents() As ObjectSet(Of tblDiaryEvent)
        Get
            If _tblDiaryEvents Is Nothing Then
                ' tblDiaryEvent objects loaded here pass through HandleObjectMaterialized before a
                ' query returns them to the caller.
                _tblDiaryEvents = MyBase.CreateObjectSet(Of tblDiaryEvent)("tblDiaryEvents")
            End If
            Return _tblDiaryEvents
        End Get
    End Property
    Private _tblDiaryEvents As ObjectSet(Of tblDiaryEvent)

    Public ReadOnly Property tblDiaryEventActivities() As ObjectSet(Of tblDiaryEventActivity)
        Get
            If _tblDiaryEventActivities Is Nothing Then
                ' The set name must change with the model if the tblDiaryEventActivities set is
                ' renamed there.
                _tblDiaryEventActivities = MyBase.CreateObjectSet(Of tblDiaryEventActivity)("tblDiaryEventActivities")
            End If
            Return _tblDiaryEventActivities
        End Get
    End Property
    Private _tblDiaryEventActivities As ObjectSet(Of tblDiaryEventActivity)

    Public ReadOnly Property tblDiaryPupils() As ObjectSet(Of tblDiaryPupil)
        Get
            If _tblDiaryPupils Is Nothing Then
                ' The same tblDiaryPupils instance is returned on every read, so a MergeOption set
                ' on it applies to later queries from it on this context.
                _tblDiaryPupils = MyBase.CreateObjectSet(Of tblDiaryPupil)("tblDiaryPupils")
            End If
            Return _tblDiaryPupils
        End Get
    End Property
    Private _tblDiaryPupils As ObjectSet(Of tblDiaryPupil)

    Public ReadOnly Property tblDiaryTeachers() As ObjectSet(Of tblDiaryTeacher)
        Get
            If _tblDiaryTeachers Is Nothing Then
                ' The set for tblDiaryTeacher, built by CreateObjectSet on first access.
                _tblDiaryTeachers = MyBase.CreateObjectSet(Of tblDiaryTeacher)("tblDiaryTeachers")
            End If
            Return _tblDiaryTeachers
        End Get
    End Property
    Private _tblDiaryTeachers As ObjectSet(Of tblDiaryTeacher)

    Public ReadOnly Property tblDiaryTeacherActivities() As ObjectSet(Of tblDiaryTeacherActivity)
        Get
            If _tblDiaryTeacherActivities Is Nothing Then
                ' "tblDiaryTeacherActivities" follows the y-to-ies pattern of tblDiaryActivities.
                _tblDiaryTeacherActivities = MyBase.CreateObjectSet(Of tblDiaryTeacherActivity)("tblDiaryTeacherActivities")
            End If
            Return _tblDiaryTeacherActivities
        End Get
    End Property
    Private _tblDiaryTeacherActivities As ObjectSet(Of tblDiaryTeacherActivity)

    Public ReadOnly Property tblDiaryTeacherActivityBreaks() As ObjectSet(Of tblDiaryTeacherActivityBreak)
        Get
            If _tblDiaryTeacherActivityBreaks Is Nothing Then
                ' The type tblDiaryTeacherActivityBreak maps to a set name formed with a plain
                ' trailing s.
                _tblDiaryTeacherActivityBreaks = MyBase.CreateObjectSet(Of tblDiaryTeacherActivityBreak)("tblDiaryTeacherActivityBreaks")
            End If
            Return _tblDiaryTeacherActivityBreaks
        End Get
    End Property
    Private _tblDiaryTeacherActivityBreaks As ObjectSet(Of tblDiaryTeacherActivityBreak)

    Public ReadOnly Property tblDiaryUsers() As ObjectSet(Of tblDiaryUser)
        Get
            If _tblDiaryUsers Is Nothing Then
                ' tblDiaryUser objects deleted through this set and saved with audit produce "D"
                ' entries without field values, if audited.
                _tblDiaryUsers = MyBase.CreateObjectSet(Of tblDiaryUser)("tblDiaryUsers")
            End If
            Return _tblDiaryUsers
        End Get
    End Property
    Private _tblDiaryUsers As ObjectSet(Of tblDiaryUser)

    Public ReadOnly Property tblDiaryVenues() As ObjectSet(Of tblDiaryVenue)
        Get
            If _tblDiaryVenues Is Nothing Then
                ' The property is ReadOnly and has no setter, so the cached set cannot be swapped
                ' out for another.
                _tblDiaryVenues = MyBase.CreateObjectSet(Of tblDiaryVenue)("tblDiaryVenues")
            End If
            Return _tblDiaryVenues
        End Get
    End Property
    Private _tblDiaryVenues As ObjectSet(Of tblDiaryVenue)

    Public ReadOnly Property tblDLCreditLines() As ObjectSet(Of tblDLCreditLine)
        Get
            If _tblDLCreditLines Is Nothing Then
                ' The set for tblDLCreditLine is resolved in the container named by ContainerName,
                ' as for all the sets here.
                _tblDLCreditLines = MyBase.CreateObjectSet(Of tblDLCreditLine)("tblDLCreditLines")
            End If
            Return _tblDLCreditLines
        End Get
    End Property
    Private _tblDLCreditLines As ObjectSet(Of tblDLCreditLine)

    Public ReadOnly Property tblDLCreditLineSubmissions() As ObjectSet(Of tblDLCreditLineSubmission)
        Get
            If _tblDLCreditLineSubmissions Is Nothing Then
                ' "tblDLCreditLineSubmissions" must match the model's set name for
                ' tblDLCreditLineSubmission exactly.
                _tblDLCreditLineSubmissions = MyBase.CreateObjectSet(Of tblDLCreditLineSubmission)("tblDLCreditLineSubmissions")
            End If
            Return _tblDLCreditLineSubmissions
        End Get
    End Property
    Private _tblDLCreditLineSubmissions As ObjectSet(Of tblDLCreditLineSubmission)

    Public ReadOnly Property tblDLCreditSubmissions() As ObjectSet(Of tblDLCreditSubmission)
        Get
            If _tblDLCreditSubmissions Is Nothing Then
                ' The first read builds the set; the result is cached in _tblDLCreditSubmissions.
                _tblDLCreditSubmissions = MyBase.CreateObjectSet(Of tblDLCreditSubmission)("tblDLCreditSubmissions")
            End If
            Return _tblDLCreditSubmissions
        End Get
    End Property
    Private _tblDLCreditSubmissions As ObjectSet(Of tblDLCreditSubmission)

    Public ReadOnly Property tblDLInvoices() As ObjectSet(Of tblDLInvoice)
        Get
            If _tblDLInvoices Is Nothing Then
                ' tblDLInvoice objects read through this set start Unchanged in their trackers,
                ' matching their state entries.
                _tblDLInvoices = MyBase.CreateObjectSet(Of tblDLInvoice)("tblDLInvoices")
            End If
            Return _tblDLInvoices
        End Get
    End Property
    Private _tblDLInvoices As ObjectSet(Of tblDLInvoice)

    Public ReadOnly Property tblDocuments() As ObjectSet(Of tblDocument)
        Get
            If _tblDocuments Is Nothing Then
                ' The set for tblDocument; reading the property itself does not touch the
                ' database.
                _tblDocuments = MyBase.CreateObjectSet(Of tblDocument)("tblDocuments")
            End If
            Return _tblDocuments
        End Get
    End Property
    Private _tblDocuments As ObjectSet(Of tblDocument)

    Public ReadOnly Property tblDocumentVersions() As ObjectSet(Of tblDocumentVersion)
        Get
            If _tblDocumentVersions Is Nothing Then
                ' The type tblDocumentVersion maps to the set "tblDocumentVersions".
                _tblDocumentVersions = MyBase.CreateObjectSet(Of tblDocumentVersion)("tblDocumentVersions")
            End If
            Return _tblDocumentVersions
        End Get
    End Property
    Private _tblDocumentVersions As ObjectSet(Of tblDocumentVersion)

    ''' <summary>
    ''' LogSaveError writes failed saves with direct SQL to the same store table, not through this
    ''' set.
    ''' </summary>
    Public ReadOnly Property tblErrorLogs() As ObjectSet(Of tblErrorLog)
        Get
            If _tblErrorLogs Is Nothing Then
                ' Rows inserted by LogSaveError don't pass through any context, so they don't
                ' appear in this set's tracked objects until a query on it reads them back.
                _tblErrorLogs = MyBase.CreateObjectSet(Of tblErrorLog)("tblErrorLogs")
            End If
            ' Later reads return the cached set, the same as every other property in this region.
            Return _tblErrorLogs
        End Get
    End Property
    Private _tblErrorLogs As ObjectSet(Of tblErrorLog)

    Public ReadOnly Property tblEthnicGroups() As ObjectSet(Of tblEthnicGroup)
        Get
            If _tblEthnicGroups Is Nothing Then
                ' The set name adds s to the type name tblEthnicGroup.
                _tblEthnicGroups = MyBase.CreateObjectSet(Of tblEthnicGroup)("tblEthnicGroups")
            End If
            Return _tblEthnicGroups
        End Get
    End Property
    Private _tblEthnicGroups As ObjectSet(Of tblEthnicGroup)

    Public ReadOnly Property tblEventCategories() As ObjectSet(Of tblEventCategory)
        Get
            If _tblEventCategories Is Nothing Then
                ' The type tblEventCategory maps to the set "tblEventCategories", with y replaced
                ' by ies.
                _tblEventCategories = MyBase.CreateObjectSet(Of tblEventCategory)("tblEventCategories")
            End If
            Return _tblEventCategories
        End Get
    End Property
    Private _tblEventCategories As ObjectSet(Of tblEventCategory)

    Public ReadOnly Property tblEventCategoryRelationships() As ObjectSet(Of tblEventCategoryRelationship)
        Get
            If _tblEventCategoryRelationships Is Nothing Then
                ' "tblEventCategoryRelationships" is formed with a plain s; only names ending in y
                ' change form in this model.
                _tblEventCategoryRelationships = MyBase.CreateObjectSet(Of tblEventCategoryRelationship)("tblEventCategoryRelationships")
            End If
            Return _tblEventCategoryRelationships
        End Get
    End Property
    Private _tblEventCategoryRelationships As ObjectSet(Of tblEventCategoryRelationship)

    Public ReadOnly Property tblEventInterestSources() As ObjectSet(Of tblEventInterestSource)
        Get
            If _tblEventInterestSources Is Nothing Then
                ' tblEventInterestSource objects read here have their trackers reset by
                ' HandleObjectMaterialized.
                _tblEventInterestSources = MyBase.CreateObjectSet(Of tblEventInterestSource)("tblEventInterestSources")
            End If
            Return _tblEventInterestSources
        End Get
    End Property
    Private _tblEventInterestSources As ObjectSet(Of tblEventInterestSource)

    Public ReadOnly Property tblEventLevels() As ObjectSet(Of tblEventLevel)
        Get
            If _tblEventLevels Is Nothing Then
                ' The set is built once per context and kept in _tblEventLevels.
                _tblEventLevels = MyBase.CreateObjectSet(Of tblEventLevel)("tblEventLevels")
            End If
            Return _tblEventLevels
        End Get
    End Property
    Private _tblEventLevels As ObjectSet(Of tblEventLevel)

    Public ReadOnly Property tblEventPeriods() As ObjectSet(Of tblEventPeriod)
        Get
            If _tblEventPeriods Is Nothing Then
                ' A misnamed set string would throw here on first read, not at context
                ' construction.
                _tblEventPeriods = MyBase.CreateObjectSet(Of tblEventPeriod)("tblEventPeriods")
            End If
            Return _tblEventPeriods
        End Get
    End Property
    Private _tblEventPeriods As ObjectSet(Of tblEventPeriod)

    Public ReadOnly Property tblEventRelatedDocuments() As ObjectSet(Of tblEventRelatedDocument)
        Get
            If _tblEventRelatedDocuments Is Nothing Then
                ' The set for tblEventRelatedDocument is resolved in the default container.
                _tblEventRelatedDocuments = MyBase.CreateObjectSet(Of tblEventRelatedDocument)("tblEventRelatedDocuments")
            End If
            Return _tblEventRelatedDocuments
        End Get
    End Property
    Private _tblEventRelatedDocuments As ObjectSet(Of tblEventRelatedDocument)

    Public ReadOnly Property tblEventSections() As ObjectSet(Of tblEventSection)
        Get
            If _tblEventSections Is Nothing Then
                ' Queries on tblEventSections return plain entities, because Initialize turns
                ' proxy creation off.
                _tblEventSections = MyBase.CreateObjectSet(Of tblEventSection)("tblEventSections")
            End If
            Return _tblEventSections
        End Get
    End Property
    Private _tblEventSections As ObjectSet(Of tblEventSection)

    Public ReadOnly Property tblEventTypes() As ObjectSet(Of tblEventType)
        Get
            If _tblEventTypes Is Nothing Then
                ' The set name "tblEventTypes" must stay in step with the model.
                _tblEventTypes = MyBase.CreateObjectSet(Of tblEventType)("tblEventTypes")
            End If
            Return _tblEventTypes
        End Get
    End Property
    Private _tblEventTypes As ObjectSet(Of tblEventType)

    Public ReadOnly Property tblExams() As ObjectSet(Of tblExam)
        Get
            If _tblExams Is Nothing Then
                ' tblExam objects saved with SaveChangesWithAudit are audited according to their
                ' context state entries.
                _tblExams = MyBase.CreateObjectSet(Of tblExam)("tblExams")
            End If
            Return _tblExams
        End Get
    End Property
    Private _tblExams As ObjectSet(Of tblExam)

    Public ReadOnly Property tblExamBoards() As ObjectSet(Of tblExamBoard)
        Get
            If _tblExamBoards Is Nothing Then
                ' The same tblExamBoards instance is returned on every read of this property
                ' within one context.
                _tblExamBoards = MyBase.CreateObjectSet(Of tblExamBoard)("tblExamBoards")
            End If
            Return _tblExamBoards
        End Get
    End Property
    Private _tblExamBoards As ObjectSet(Of tblExamBoard)

    Public ReadOnly Property tblExpenses() As ObjectSet(Of tblExpense)
        Get
            If _tblExpenses Is Nothing Then
                ' The type tblExpense maps to the set "tblExpenses".
                _tblExpenses = MyBase.CreateObjectSet(Of tblExpense)("tblExpenses")
            End If
            Return _tblExpenses
        End Get
    End Property
    Private _tblExpenses As ObjectSet(Of tblExpense)

    Public ReadOnly Property tblExternalBadDebts() As ObjectSet(Of tblExternalBadDebt)
        Get
            If _tblExternalBadDebts Is Nothing Then
                ' tblExternalBadDebt objects loaded here start Unchanged in their own trackers.
                _tblExternalBadDebts = MyBase.CreateObjectSet(Of tblExternalBadDebt)("tblExternalBadDebts")
            End If
            Return _tblExternalBadDebts
        End Get
    End Property
    Private _tblExternalBadDebts As ObjectSet(Of tblExternalBadDebt)

    Public ReadOnly Property tblExternalOverdueLetters() As ObjectSet(Of tblExternalOverdueLetter)
        Get
            If _tblExternalOverdueLetters Is Nothing Then
                ' The set name adds s to tblExternalOverdueLetter.
                _tblExternalOverdueLetters = MyBase.CreateObjectSet(Of tblExternalOverdueLetter)("tblExternalOverdueLetters")
            End If
            Return _tblExternalOverdueLetters
        End Get
    End Property
    Private _tblExternalOverdueLetters As ObjectSet(Of tblExternalOverdueLetter)

    Public ReadOnly Property tblExternalPupils() As ObjectSet(Of tblExternalPupil)
        Get
            If _tblExternalPupils Is Nothing Then
                ' The set is created on first read and cached in _tblExternalPupils.
                _tblExternalPupils = MyBase.CreateObjectSet(Of tblExternalPupil)("tblExternalPupils")
            End If
            Return _tblExternalPupils
        End Get
    End Property
    Private _tblExternalPupils As ObjectSet(Of tblExternalPupil)

    Public ReadOnly Property tblExternalSyncBatches() As ObjectSet(Of tblExternalSyncBatch)
        Get
            If _tblExternalSyncBatches Is Nothing Then
                ' Here the plural adds "es": the type tblExternalSyncBatch maps to
                ' "tblExternalSyncBatches".
                _tblExternalSyncBatches = MyBase.CreateObjectSet(Of tblExternalSyncBatch)("tblExternalSyncBatches")
            End If
            Return _tblExternalSyncBatches
        End Get
    End Property
    Private _tblExternalSyncBatches As ObjectSet(Of tblExternalSyncBatch)

    Public ReadOnly Property tblExternalSyncBatchItems() As ObjectSet(Of tblExternalSyncBatchItem)
        Get
            If _tblExternalSyncBatchItems Is Nothing Then
                ' "tblExternalSyncBatchItems" uses a plain s, unlike the batches set above it.
                _tblExternalSyncBatchItems = MyBase.CreateObjectSet(Of tblExternalSyncBatchItem)("tblExternalSyncBatchItems")
            End If
            Return _tblExternalSyncBatchItems
        End Get
    End Property
    Private _tblExternalSyncBatchItems As ObjectSet(Of tblExternalSyncBatchItem)

    Public ReadOnly Property tblFaculties() As ObjectSet(Of tblFaculty)
        Get
            If _tblFaculties Is Nothing Then
                ' The type tblFaculty maps to "tblFaculties", with y replaced.
                _tblFaculties = MyBase.CreateObjectSet(Of tblFaculty)("tblFaculties")
            End If
            Return _tblFaculties
        End Get
    End Property
    Private _tblFaculties As ObjectSet(Of tblFaculty)

    Public ReadOnly Property tblFinancialPeriods() As ObjectSet(Of tblFinancialPeriod)
        Get
            If _tblFinancialPeriods Is Nothing Then
                ' tblFinancialPeriod objects read here pass through HandleObjectMaterialized.
                _tblFinancialPeriods = MyBase.CreateObjectSet(Of tblFinancialPeriod)("tblFinancialPeriods")
            End If
            Return _tblFinancialPeriods
        End Get
    End Property
    Private _tblFinancialPeriods As ObjectSet(Of tblFinancialPeriod)

    Public ReadOnly Property tblFinancialYears() As ObjectSet(Of tblFinancialYear)
        Get
            If _tblFinancialYears Is Nothing Then
                ' The set for tblFinancialYear; no query runs until it is enumerated.
                _tblFinancialYears = MyBase.CreateObjectSet(Of tblFinancialYear)("tblFinancialYears")
            End If
            Return _tblFinancialYears
        End Get
    End Property
    Private _tblFinancialYears As ObjectSet(Of tblFinancialYear)

    Public ReadOnly Property tblFunctionLogs() As ObjectSet(Of tblFunctionLog)
        Get
            If _tblFunctionLogs Is Nothing Then
                ' The set name adds s to tblFunctionLog.
                _tblFunctionLogs = MyBase.CreateObjectSet(Of tblFunctionLog)("tblFunctionLogs")
            End If
            Return _tblFunctionLogs
        End Get
    End Property
    Private _tblFunctionLogs As ObjectSet(Of tblFunctionLog)

    Public ReadOnly Property tblFundings() As ObjectSet(Of tblFunding)
        Get
            If _tblFundings Is Nothing Then
                ' The set is cached in _tblFundings after the first read.
                _tblFundings = MyBase.CreateObjectSet(Of tblFunding)("tblFundings")
            End If
            Return _tblFundings
        End Get
    End Property
    Private _tblFundings As ObjectSet(Of tblFunding)

    Public ReadOnly Property tblGenres() As ObjectSet(Of tblGenre)
        Get
            If _tblGenres Is Nothing Then
                ' A type that doesn't match this set's element type throws on first read.
                _tblGenres = MyBase.CreateObjectSet(Of tblGenre)("tblGenres")
            End If
            Return _tblGenres
        End Get
    End Property
    Private _tblGenres As ObjectSet(Of tblGenre)

    Public ReadOnly Property tblGovCompositions() As ObjectSet(Of tblGovComposition)
        Get
            If _tblGovCompositions Is Nothing Then
                ' tblGovComposition objects loaded here have their reference key values stored
                ' after their trackers are reset.
                _tblGovCompositions = MyBase.CreateObjectSet(Of tblGovComposition)("tblGovCompositions")
            End If
            Return _tblGovCompositions
        End Get
    End Property
    Private _tblGovCompositions As ObjectSet(Of tblGovComposition)

    Public ReadOnly Property tblGovDisclosureDocs() As ObjectSet(Of tblGovDisclosureDoc)
        Get
            If _tblGovDisclosureDocs Is Nothing Then
                ' The set name "tblGovDisclosureDocs" must match the model exactly.
                _tblGovDisclosureDocs = MyBase.CreateObjectSet(Of tblGovDisclosureDoc)("tblGovDisclosureDocs")
            End If
            Return _tblGovDisclosureDocs
        End Get
    End Property
    Private _tblGovDisclosureDocs As ObjectSet(Of tblGovDisclosureDoc)

    Public ReadOnly Property tblGovDisclosureDocTypes() As ObjectSet(Of tblGovDisclosureDocType)
        Get
            If _tblGovDisclosureDocTypes Is Nothing Then
                ' The type tblGovDisclosureDocType maps to a set name with a trailing s.
                _tblGovDisclosureDocTypes = MyBase.CreateObjectSet(Of tblGovDisclosureDocType)("tblGovDisclosureDocTypes")
            End If
            Return _tblGovDisclosureDocTypes
        End Get
    End Property
    Private _tblGovDisclosureDocTypes As ObjectSet(Of tblGovDisclosureDocType)

    Public ReadOnly Property tblGovFinishReasons() As ObjectSet(Of tblGovFinishReason)
        Get
            If _tblGovFinishReasons Is Nothing Then
                ' The set is resolved in the container named by ContainerName.
                _tblGovFinishReasons = MyBase.CreateObjectSet(Of tblGovFinishReason)("tblGovFinishReasons")
            End If
            Return _tblGovFinishReasons
        End Get
    End Property
    Private _tblGovFinishReasons As ObjectSet(Of tblGovFinishReason)

    Public ReadOnly Property tblGovMeetings() As ObjectSet(Of tblGovMeeting)
        Get
            If _tblGovMeetings Is Nothing Then
                ' Queries on tblGovMeetings return plain tblGovMeeting objects, since proxies are
                ' off.
                _tblGovMeetings = MyBase.CreateObjectSet(Of tblGovMeeting)("tblGovMeetings")
            End If
            Return _tblGovMeetings
        End Get
    End Property
    Private _tblGovMeetings As ObjectSet(Of tblGovMeeting)

    Public ReadOnly Property tblGovMeetingAttendees() As ObjectSet(Of tblGovMeetingAttendee)
        Get
            If _tblGovMeetingAttendees Is Nothing Then
                ' The set for tblGovMeetingAttendee, built lazily.
                _tblGovMeetingAttendees = MyBase.CreateObjectSet(Of tblGovMeetingAttendee)("tblGovMeetingAttendees")
            End If
            Return _tblGovMeetingAttendees
        End Get
    End Property
    Private _tblGovMeetingAttendees As ObjectSet(Of tblGovMeetingAttendee)

    Public ReadOnly Property tblGovPositions() As ObjectSet(Of tblGovPosition)
        Get
            If _tblGovPositions Is Nothing Then
                ' The same set instance is returned on each read of tblGovPositions.
                _tblGovPositions = MyBase.CreateObjectSet(Of tblGovPosition)("tblGovPositions")
            End If
            Return _tblGovPositions
        End Get
    End Property
    Private _tblGovPositions As ObjectSet(Of tblGovPosition)

    Public ReadOnly Property tblGovTypes() As ObjectSet(Of tblGovType)
        Get
            If _tblGovTypes Is Nothing Then
                ' tblGovType objects read here start Unchanged in their trackers.
                _tblGovTypes = MyBase.CreateObjectSet(Of tblGovType)("tblGovTypes")
            End If
            Return _tblGovTypes
        End Get
    End Property
    Private _tblGovTypes As ObjectSet(Of tblGovType)

    Public ReadOnly Property tblGroupMembers() As ObjectSet(Of tblGroupMember)
        Get
            If _tblGroupMembers Is Nothing Then
                ' The set name adds s to tblGroupMember.
                _tblGroupMembers = MyBase.CreateObjectSet(Of tblGroupMember)("tblGroupMembers")
            End If
            Return _tblGroupMembers
        End Get
    End Property
    Private _tblGroupMembers As ObjectSet(Of tblGroupMember)

    Public ReadOnly Property tblGroupMemberBillingPeriods() As ObjectSet(Of tblGroupMemberBillingPeriod)
        Get
            If _tblGroupMemberBillingPeriods Is Nothing Then
                ' The first read builds the set and stores it in _tblGroupMemberBillingPeriods.
                _tblGroupMemberBillingPeriods = MyBase.CreateObjectSet(Of tblGroupMemberBillingPeriod)("tblGroupMemberBillingPeriods")
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
    End Property
    Private _tblGroupMemberBillingPeriods As ObjectSet(Of tblGroupMemberBillingPeriod)

    Public ReadOnly Property tblInterestPaids() As ObjectSet(Of tblInterestPaid)
        Get
            If _tblInterestPaids Is Nothing Then
                ' tblInterestPaid objects saved with audit produce entries according to their
                ' context state.
                _tblInterestPaids = MyBase.CreateObjectSet(Of tblInterestPaid)("tblInterestPaids")
            End If
            Return _tblInterestPaids
        End Get
    End Property
    Private _tblInterestPaids As ObjectSet(Of tblInterestPaid)

    Public ReadOnly Property tblInterestReceiveds() As ObjectSet(Of tblInterestReceived)
        Get
            If _tblInterestReceiveds Is Nothing Then
                ' The set name "tblInterestReceiveds" is formed by appending s to the type name.
                _tblInterestReceiveds = MyBase.CreateObjectSet(Of tblInterestReceived)("tblInterestReceiveds")
            End If
            Return _tblInterestReceiveds
        End Get
    End Property
    Private _tblInterestReceiveds As ObjectSet(Of tblInterestReceived)

    Public ReadOnly Property tblInternalBillings() As ObjectSet(Of tblInternalBilling)
        Get
            If _tblInternalBillings Is Nothing Then
                ' The set for tblInternalBilling is resolved in the default container.
                _tblInternalBillings = MyBase.CreateObjectSet(Of tblInternalBilling)("tblInternalBillings")
            End If
            Return _tblInternalBillings
        End Get
    End Property
    Private _tblInternalBillings As ObjectSet(Of tblInternalBilling)

    Public ReadOnly Property tblInternalBillingLines() As ObjectSet(Of tblInternalBillingLine)
        Get
            If _tblInternalBillingLines Is Nothing Then
                ' A mismatch between this string and the model throws on first read.
                _tblInternalBillingLines = MyBase.CreateObjectSet(Of tblInternalBillingLine)("tblInternalBillingLines")
            End If
            Return _tblInternalBillingLines
        End Get
    End Property
    Private _tblInternalBillingLines As ObjectSet(Of tblInternalBillingLine)

    Public ReadOnly Property tblJobRoles() As ObjectSet(Of tblJobRole)
        Get
            If _tblJobRoles Is Nothing Then
                ' tblJobRole objects read here pass through HandleObjectMaterialized.
                _tblJobRoles = MyBase.CreateObjectSet(Of tblJobRole)("tblJobRoles")
            End If
            Return _tblJobRoles
        End Get
    End Property
    Private _tblJobRoles As ObjectSet(Of tblJobRole)

    Public ReadOnly Property tblJournals() As ObjectSet(Of tblJournal)
        Get
            If _tblJournals Is Nothing Then
                ' The set is cached in _tblJournals after the first access.
                _tblJournals = MyBase.CreateObjectSet(Of tblJournal)("tblJournals")
            End If
            Return _tblJournals
        End Get
    End Property
    Private _tblJournals As ObjectSet(Of tblJournal)

    Public ReadOnly Property tblJournalLines() As ObjectSet(Of tblJournalLine)
        Get
            If _tblJournalLines Is Nothing Then
                ' The set name adds s to tblJournalLine.
                _tblJournalLines = MyBase.CreateObjectSet(Of tblJournalLine)("tblJournalLines")
            End If
            Return _tblJournalLines
        End Get
    End Property
    Private _tblJournalLines As ObjectSet(Of tblJournalLine)

    Public ReadOnly Property tblLeaveReasons() As ObjectSet(Of tblLeaveReason)
        Get
            If _tblLeaveReasons Is Nothing Then
                ' The property is ReadOnly; only the getter's first run assigns the backing field.
                _tblLeaveReasons = MyBase.CreateObjectSet(Of tblLeaveReason)("tblLeaveReasons")
            End If
            Return _tblLeaveReasons
        End Get
    End Property
    Private _tblLeaveReasons As ObjectSet(Of tblLeaveReason)

    Public ReadOnly Property tblLedgerAllocations() As ObjectSet(Of tblLedgerAllocation)
        Get
            If _tblLedgerAllocations Is Nothing Then
                ' tblLedgerAllocation objects loaded here have their trackers reset on
                ' materialization.
                _tblLedgerAllocations = MyBase.CreateObjectSet(Of tblLedgerAllocation)("tblLedgerAllocations")
            End If
            Return _tblLedgerAllocations
        End Get
    End Property
    Private _tblLedgerAllocations As ObjectSet(Of tblLedgerAllocation)

    Public ReadOnly Property tblLedgerCodes() As ObjectSet(Of tblLedgerCode)
        Get
            If _tblLedgerCodes Is Nothing Then
                ' Queries on tblLedgerCodes return plain objects because proxies are disabled.
                _tblLedgerCodes = MyBase.CreateObjectSet(Of tblLedgerCode)("tblLedgerCodes")
            End If
            Return _tblLedgerCodes
        End Get
    End Property
    Private _tblLedgerCodes As ObjectSet(Of tblLedgerCode)

    ''' <summary>
    ''' The set name string and the entity type name differ; the string must match the model's set
    ''' name as written.
    ''' </summary>
    Public ReadOnly Property tblLiveProspectus() As ObjectSet(Of tblLiveProspectu)
        Get
            If _tblLiveProspectus Is Nothing Then
                ' Only the trailing s separates the type tblLiveProspectu from the set
                ' "tblLiveProspectus".
                _tblLiveProspectus = MyBase.CreateObjectSet(Of tblLiveProspectu)("tblLiveProspectus")
            End If
            Return _tblLiveProspectus
        End Get
    End Property
    Private _tblLiveProspectus As ObjectSet(Of tblLiveProspectu)

    Public ReadOnly Property tblLiveProspectusActivities() As ObjectSet(Of tblLiveProspectusActivity)
        Get
            If _tblLiveProspectusActivities Is Nothing Then
                ' The set name "tblLiveProspectusActivities" does not follow the same form as the
                ' tblLiveProspectus set above.
                _tblLiveProspectusActivities = MyBase.CreateObjectSet(Of tblLiveProspectusActivity)("tblLiveProspectusActivities")
            End If
            Return _tblLiveProspectusActivities
        End Get
    End Property
    Private _tblLiveProspectusActivities As ObjectSet(Of tblLiveProspectusActivity)

    Public ReadOnly Property tblLiveUsers() As ObjectSet(Of tblLiveUser)
        Get
            If _tblLiveUsers Is Nothing Then
                ' The set for tblLiveUser, built on first read.
                _tblLiveUsers = MyBase.CreateObjectSet(Of tblLiveUser)("tblLiveUsers")
            End If
            Return _tblLiveUsers
        End Get
    End Property
    Private _tblLiveUsers As ObjectSet(Of tblLiveUser)

    Public ReadOnly Property tblLoans() As ObjectSet(Of tblLoan)
        Get
            If _tblLoans Is Nothing Then
                ' tblLoan objects read here start Unchanged in their trackers.
                _tblLoans = MyBase.CreateObjectSet(Of tblLoan)("tblLoans")
            End If
            Return _tblLoans
        End Get
    End Property
    Private _tblLoans As ObjectSet(Of tblLoan)

    Public ReadOnly Property tblLookups() As ObjectSet(Of tblLookup)
        Get
            If _tblLookups Is Nothing Then
                ' The set is cached in _tblLookups after its first creation.
                _tblLookups = MyBase.CreateObjectSet(Of tblLookup)("tblLookups")
            End If
            Return _tblLookups
        End Get
    End Property
    Private _tblLookups As ObjectSet(Of tblLookup)

    Public ReadOnly Property tblMedias() As ObjectSet(Of tblMedia)
        Get
            If _tblMedias Is Nothing Then
                ' The type tblMedia maps to the set "tblMedias", with a plain s added.
                _tblMedias = MyBase.CreateObjectSet(Of tblMedia)("tblMedias")
            End If
            Return _tblMedias
        End Get
    End Property
    Private _tblMedias As ObjectSet(Of tblMedia)

    Public ReadOnly Property tblMediaTypes() As ObjectSet(Of tblMediaType)
        Get
            If _tblMediaTypes Is Nothing Then
                ' The set name adds s to tblMediaType.
                _tblMediaTypes = MyBase.CreateObjectSet(Of tblMediaType)("tblMediaTypes")
            End If
            Return _tblMediaTypes
        End Get
    End Property
    Private _tblMediaTypes As ObjectSet(Of tblMediaType)

    Public ReadOnly Property tblOnlineApplications() As ObjectSet(Of tblOnlineApplication)
        Get
            If _tblOnlineApplications Is Nothing Then
                ' tblOnlineApplication objects saved through SaveChangesWithAudit are audited by
                ' context state.
                _tblOnlineApplications = MyBase.CreateObjectSet(Of tblOnlineApplication)("tblOnlineApplications")
            End If
            Return _tblOnlineApplications
        End Get
    End Property
    Private _tblOnlineApplications As ObjectSet(Of tblOnlineApplication)

    Public ReadOnly Property tblOnlineApplicationLineConsents() As ObjectSet(Of tblOnlineApplicationLineConsent)
        Get
            If _tblOnlineApplicationLineConsents Is Nothing Then
                ' The set name "tblOnlineApplicationLineConsents" must match the model exactly.
                _tblOnlineApplicationLineConsents = MyBase.CreateObjectSet(Of tblOnlineApplicationLineConsent)("tblOnlineApplicationLineConsents")
            End If
            Return _tblOnlineApplicationLineConsents
        End Get
    End Property
    Private _tblOnlineApplicationLineConsents As ObjectSet(Of tblOnlineApplicationLineConsent)

    Public ReadOnly Property tblOnlineTuitions() As ObjectSet(Of tblOnlineTuition)
        Get
            If _tblOnlineTuitions Is Nothing Then
                ' The set is resolved in the container named by ContainerName.
                _tblOnlineTuitions = MyBase.CreateObjectSet(Of tblOnlineTuition)("tblOnlineTuitions")
            End If
            Return _tblOnlineTuitions
        End Get
    End Property
    Private _tblOnlineTuitions As ObjectSet(Of tblOnlineTuition)

    Public ReadOnly Property tblOnlineTuitionLines() As ObjectSet(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                ' The first read builds the set and caches it in _tblOnlineTuitionLines.
                _tblOnlineTuitionLines = MyBase.CreateObjectSet(Of tblOnlineTuitionLine)("tblOnlineTuitionLines")
            End If
            Return _tblOnlineTuitionLines
        End Get
    End Property
    Private _tblOnlineTuitionLines As ObjectSet(Of tblOnlineTuitionLine)

    Public ReadOnly Property tblOpportunities() As ObjectSet(Of tblOpportunity)
        Get
            If _tblOpportunities Is Nothing Then
                ' The type tblOpportunity maps to "tblOpportunities", with y replaced.
                _tblOpportunities = MyBase.CreateObjectSet(Of tblOpportunity)("tblOpportunities")
            End If
            Return _tblOpportunities
        End Get
    End Property
    Private _tblOpportunities As ObjectSet(Of tblOpportunity)

    Public ReadOnly Property tblOpportunityLines() As ObjectSet(Of tblOpportunityLine)
        Get
            If _tblOpportunityLines Is Nothing Then
                ' "tblOpportunityLines" uses a plain s.
                _tblOpportunityLines = MyBase.CreateObjectSet(Of tblOpportunityLine)("tblOpportunityLines")
            End If
            Return _tblOpportunityLines
        End Get
    End Property
    Private _tblOpportunityLines As ObjectSet(Of tblOpportunityLine)

    Public ReadOnly Property tblParameterAccountings() As ObjectSet(Of tblParameterAccounting)
        Get
            If _tblParameterAccountings Is Nothing Then
                ' tblParameterAccounting objects loaded here pass through
                ' HandleObjectMaterialized.
                _tblParameterAccountings = MyBase.CreateObjectSet(Of tblParameterAccounting)("tblParameterAccountings")
            End If
            Return _tblParameterAccountings
        End Get
    End Property
    Private _tblParameterAccountings As ObjectSet(Of tblParameterAccounting)

    Public ReadOnly Property tblPayScalePoints() As ObjectSet(Of tblPayScalePoint)
        Get
            If _tblPayScalePoints Is Nothing Then
                ' The set for tblPayScalePoint is created lazily.
                _tblPayScalePoints = MyBase.CreateObjectSet(Of tblPayScalePoint)("tblPayScalePoints")
            End If
            Return _tblPayScalePoints
        End Get
    End Property
    Private _tblPayScalePoints As ObjectSet(Of tblPayScalePoint)

    Public ReadOnly Property tblPayslips() As ObjectSet(Of tblPayslip)
        Get
            If _tblPayslips Is Nothing Then
                ' The same set instance is returned on each read of tblPayslips.
                _tblPayslips = MyBase.CreateObjectSet(Of tblPayslip)("tblPayslips")
            End If
            Return _tblPayslips
        End Get
    End Property
    Private _tblPayslips As ObjectSet(Of tblPayslip)

    Public ReadOnly Property tblPayslipLines() As ObjectSet(Of tblPayslipLine)
        Get
            If _tblPayslipLines Is Nothing Then
                ' The set name adds s to tblPayslipLine.
                _tblPayslipLines = MyBase.CreateObjectSet(Of tblPayslipLine)("tblPayslipLines")
            End If
            Return _tblPayslipLines
        End Get
    End Property
    Private _tblPayslipLines As ObjectSet(Of tblPayslipLine)

    Public ReadOnly Property tblPayslipSubLines() As ObjectSet(Of tblPayslipSubLine)
        Get
            If _tblPayslipSubLines Is Nothing Then
                ' tblPayslipSubLine objects read here start Unchanged in their trackers.
                _tblPayslipSubLines = MyBase.CreateObjectSet(Of tblPayslipSubLine)("tblPayslipSubLines")
            End If
            Return _tblPayslipSubLines
        End Get
    End Property
    Private _tblPayslipSubLines As ObjectSet(Of tblPayslipSubLine)

    Public ReadOnly Property tblProducts() As ObjectSet(Of tblProduct)
        Get
            If _tblProducts Is Nothing Then
                ' The set is cached in _tblProducts after the first read.
                _tblProducts = MyBase.CreateObjectSet(Of tblProduct)("tblProducts")
            End If
            Return _tblProducts
        End Get
    End Property
    Private _tblProducts As ObjectSet(Of tblProduct)

    Public ReadOnly Property tblProductGroups() As ObjectSet(Of tblProductGroup)
        Get
            If _tblProductGroups Is Nothing Then
                ' A misnamed set string throws here on first access.
                _tblProductGroups = MyBase.CreateObjectSet(Of tblProductGroup)("tblProductGroups")
            End If
            Return _tblProductGroups
        End Get
    End Property
    Private _tblProductGroups As ObjectSet(Of tblProductGroup)

    Public ReadOnly Property tblProspectus() As ObjectSet(Of tblProspectu)
        Get
            If _tblProspectus Is Nothing Then
                ' As with tblLiveProspectus, the type tblProspectu and the set "tblProspectus"
                ' differ only by the final s.
                _tblProspectus = MyBase.CreateObjectSet(Of tblProspectu)("tblProspectus")
            End If
            Return _tblProspectus
        End Get
    End Property
    Private _tblProspectus As ObjectSet(Of tblProspectu)

    Public ReadOnly Property tblProvisions() As ObjectSet(Of tblProvision)
        Get
            If _tblProvisions Is Nothing Then
                ' The set for tblProvision is resolved in the default container.
                _tblProvisions = MyBase.CreateObjectSet(Of tblProvision)("tblProvisions")
            End If
            Return _tblProvisions
        End Get
    End Property
    Private _tblProvisions As ObjectSet(Of tblProvision)

    Public ReadOnly Property tblProvisionPeriods() As ObjectSet(Of tblProvisionPeriod)
        Get
            If _tblProvisionPeriods Is Nothing Then
                ' tblProvisionPeriod objects saved with audit produce entries by context state.
                _tblProvisionPeriods = MyBase.CreateObjectSet(Of tblProvisionPeriod)("tblProvisionPeriods")
            End If
            Return _tblProvisionPeriods
        End Get
    End Property
    Private _tblProvisionPeriods As ObjectSet(Of tblProvisionPeriod)

    Public ReadOnly Property tblProvisionTypes() As ObjectSet(Of tblProvisionType)
        Get
            If _tblProvisionTypes Is Nothing Then
                ' The set name adds s to tblProvisionType.
                _tblProvisionTypes = MyBase.CreateObjectSet(Of tblProvisionType)("tblProvisionTypes")
            End If
            Return _tblProvisionTypes
        End Get
    End Property
    Private _tblProvisionTypes As ObjectSet(Of tblProvisionType)

    Public ReadOnly Property tblPupilApplications() As ObjectSet(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                ' The set is cached in _tblPupilApplications.
                _tblPupilApplications = MyBase.CreateObjectSet(Of tblPupilApplication)("tblPupilApplications")
            End If
            Return _tblPupilApplications
        End Get
    End Property
    Private _tblPupilApplications As ObjectSet(Of tblPupilApplication)

    Public ReadOnly Property tblPupilAttendances() As ObjectSet(Of tblPupilAttendance)
        Get
            If _tblPupilAttendances Is Nothing Then
                ' Queries on tblPupilAttendances return plain entities, since proxies are off.
                _tblPupilAttendances = MyBase.CreateObjectSet(Of tblPupilAttendance)("tblPupilAttendances")
            End If
            Return _tblPupilAttendances
        End Get
    End Property
    Private _tblPupilAttendances As ObjectSet(Of tblPupilAttendance)

    Public ReadOnly Property tblPupilCourseTuitions() As ObjectSet(Of tblPupilCourseTuition)
        Get
            If _tblPupilCourseTuitions Is Nothing Then
                ' tblPupilCourseTuition objects read here have their trackers reset.
                _tblPupilCourseTuitions = MyBase.CreateObjectSet(Of tblPupilCourseTuition)("tblPupilCourseTuitions")
            End If
            Return _tblPupilCourseTuitions
        End Get
    End Property
    Private _tblPupilCourseTuitions As ObjectSet(Of tblPupilCourseTuition)

    Public ReadOnly Property tblPupilPaths() As ObjectSet(Of tblPupilPath)
        Get
            If _tblPupilPaths Is Nothing Then
                ' The set name "tblPupilPaths" must stay in step with the model.
                _tblPupilPaths = MyBase.CreateObjectSet(Of tblPupilPath)("tblPupilPaths")
            End If
            Return _tblPupilPaths
        End Get
    End Property
    Private _tblPupilPaths As ObjectSet(Of tblPupilPath)

    Public ReadOnly Property tblPupilProvisions() As ObjectSet(Of tblPupilProvision)
        Get
            If _tblPupilProvisions Is Nothing Then
                ' The set for tblPupilProvision is built on first read.
                _tblPupilProvisions = MyBase.CreateObjectSet(Of tblPupilProvision)("tblPupilProvisions")
            End If
            Return _tblPupilProvisions
        End Get
    End Property
    Private _tblPupilProvisions As ObjectSet(Of tblPupilProvision)

    Public ReadOnly Property tblPupilSchools() As ObjectSet(Of tblPupilSchool)
        Get
            If _tblPupilSchools Is Nothing Then
                ' The same set instance is returned on each read of tblPupilSchools.
                _tblPupilSchools = MyBase.CreateObjectSet(Of tblPupilSchool)("tblPupilSchools")
            End If
            Return _tblPupilSchools
        End Get
    End Property
    Private _tblPupilSchools As ObjectSet(Of tblPupilSchool)

    Public ReadOnly Property tblPupilTuitions() As ObjectSet(Of tblPupilTuition)
        Get
            If _tblPupilTuitions Is Nothing Then
                ' tblPupilTuition objects loaded here start Unchanged in their trackers.
                _tblPupilTuitions = MyBase.CreateObjectSet(Of tblPupilTuition)("tblPupilTuitions")
            End If
            Return _tblPupilTuitions
        End Get
    End Property
    Private _tblPupilTuitions As ObjectSet(Of tblPupilTuition)

    Public ReadOnly Property tblPupilTuitionCredits() As ObjectSet(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                ' The set name adds s to tblPupilTuitionCredit.
                _tblPupilTuitionCredits = MyBase.CreateObjectSet(Of tblPupilTuitionCredit)("tblPupilTuitionCredits")
            End If
            Return _tblPupilTuitionCredits
        End Get
    End Property
    Private _tblPupilTuitionCredits As ObjectSet(Of tblPupilTuitionCredit)

    Public ReadOnly Property tblPupilTuitionDetails() As ObjectSet(Of tblPupilTuitionDetail)
        Get
            If _tblPupilTuitionDetails Is Nothing Then
                ' The set is cached in _tblPupilTuitionDetails.
                _tblPupilTuitionDetails = MyBase.CreateObjectSet(Of tblPupilTuitionDetail)("tblPupilTuitionDetails")
            End If
            Return _tblPupilTuitionDetails
        End Get
    End Property
    Private _tblPupilTuitionDetails As ObjectSet(Of tblPupilTuitionDetail)

    Public ReadOnly Property tblQuotes() As ObjectSet(Of tblQuote)
        Get
            If _tblQuotes Is Nothing Then
                ' tblQuote objects saved with SaveChangesWithAudit are audited by context state.
                _tblQuotes = MyBase.CreateObjectSet(Of tblQuote)("tblQuotes")
            End If
            Return _tblQuotes
        End Get
    End Property
    Private _tblQuotes As ObjectSet(Of tblQuote)

    Public ReadOnly Property tblQuoteLines() As ObjectSet(Of tblQuoteLine)
        Get
            If _tblQuoteLines Is Nothing Then
                ' The set for tblQuoteLine is resolved in the default container.
                _tblQuoteLines = MyBase.CreateObjectSet(Of tblQuoteLine)("tblQuoteLines")
            End If
            Return _tblQuoteLines
        End Get
    End Property
    Private _tblQuoteLines As ObjectSet(Of tblQuoteLine)

    Public ReadOnly Property tblRegisterKeys() As ObjectSet(Of tblRegisterKey)
        Get
            If _tblRegisterKeys Is Nothing Then
                ' The set name adds s to tblRegisterKey.
                _tblRegisterKeys = MyBase.CreateObjectSet(Of tblRegisterKey)("tblRegisterKeys")
            End If
            Return _tblRegisterKeys
        End Get
    End Property
    Private _tblRegisterKeys As ObjectSet(Of tblRegisterKey)

    Public ReadOnly Property tblRelationshipTypes() As ObjectSet(Of tblRelationshipType)
        Get
            If _tblRelationshipTypes Is Nothing Then
                ' tblRelationshipType objects read here pass through HandleObjectMaterialized.
                _tblRelationshipTypes = MyBase.CreateObjectSet(Of tblRelationshipType)("tblRelationshipTypes")
            End If
            Return _tblRelationshipTypes
        End Get
    End Property
    Private _tblRelationshipTypes As ObjectSet(Of tblRelationshipType)

    Public ReadOnly Property tblRemissionScales() As ObjectSet(Of tblRemissionScale)
        Get
            If _tblRemissionScales Is Nothing Then
                ' The set is cached in _tblRemissionScales.
                _tblRemissionScales = MyBase.CreateObjectSet(Of tblRemissionScale)("tblRemissionScales")
            End If
            Return _tblRemissionScales
        End Get
    End Property
    Private _tblRemissionScales As ObjectSet(Of tblRemissionScale)

    Public ReadOnly Property tblReportCommentCategories() As ObjectSet(Of tblReportCommentCategory)
        Get
            If _tblReportCommentCategories Is Nothing Then
                ' The type tblReportCommentCategory maps to "tblReportCommentCategories", with y
                ' replaced.
                _tblReportCommentCategories = MyBase.CreateObjectSet(Of tblReportCommentCategory)("tblReportCommentCategories")
            End If
            Return _tblReportCommentCategories
        End Get
    End Property
    Private _tblReportCommentCategories As ObjectSet(Of tblReportCommentCategory)

    Public ReadOnly Property tblReportDisciplines() As ObjectSet(Of tblReportDiscipline)
        Get
            If _tblReportDisciplines Is Nothing Then
                ' The set for tblReportDiscipline is created lazily.
                _tblReportDisciplines = MyBase.CreateObjectSet(Of tblReportDiscipline)("tblReportDisciplines")
            End If
            Return _tblReportDisciplines
        End Get
    End Property
    Private _tblReportDisciplines As ObjectSet(Of tblReportDiscipline)

    Public ReadOnly Property tblReportDisciplineComments() As ObjectSet(Of tblReportDisciplineComment)
        Get
            If _tblReportDisciplineComments Is Nothing Then
                ' The set name adds s to tblReportDisciplineComment.
                _tblReportDisciplineComments = MyBase.CreateObjectSet(Of tblReportDisciplineComment)("tblReportDisciplineComments")
            End If
            Return _tblReportDisciplineComments
        End Get
    End Property
    Private _tblReportDisciplineComments As ObjectSet(Of tblReportDisciplineComment)

    Public ReadOnly Property tblReportDisciplineTechniques() As ObjectSet(Of tblReportDisciplineTechnique)
        Get
            If _tblReportDisciplineTechniques Is Nothing Then
                ' The set "tblReportDisciplineTechniques" must match the model exactly.
                _tblReportDisciplineTechniques = MyBase.CreateObjectSet(Of tblReportDisciplineTechnique)("tblReportDisciplineTechniques")
            End If
            Return _tblReportDisciplineTechniques
        End Get
    End Property
    Private _tblReportDisciplineTechniques As ObjectSet(Of tblReportDisciplineTechnique)

    Public ReadOnly Property tblReportLevels() As ObjectSet(Of tblReportLevel)
        Get
            If _tblReportLevels Is Nothing Then
                ' tblReportLevel objects read here start Unchanged in their trackers.
                _tblReportLevels = MyBase.CreateObjectSet(Of tblReportLevel)("tblReportLevels")
            End If
            Return _tblReportLevels
        End Get
    End Property
    Private _tblReportLevels As ObjectSet(Of tblReportLevel)

    Public ReadOnly Property tblReportPupilProvisionLevels() As ObjectSet(Of tblReportPupilProvisionLevel)
        Get
            If _tblReportPupilProvisionLevels Is Nothing Then
                ' The set is cached in _tblReportPupilProvisionLevels.
                _tblReportPupilProvisionLevels = MyBase.CreateObjectSet(Of tblReportPupilProvisionLevel)("tblReportPupilProvisionLevels")
            End If
            Return _tblReportPupilProvisionLevels
        End Get
    End Property
    Private _tblReportPupilProvisionLevels As ObjectSet(Of tblReportPupilProvisionLevel)

    Public ReadOnly Property tblReportTechniques() As ObjectSet(Of tblReportTechnique)
        Get
            If _tblReportTechniques Is Nothing Then
                ' Queries on tblReportTechniques return plain entities.
                _tblReportTechniques = MyBase.CreateObjectSet(Of tblReportTechnique)("tblReportTechniques")
            End If
            Return _tblReportTechniques
        End Get
    End Property
    Private _tblReportTechniques As ObjectSet(Of tblReportTechnique)

    Public ReadOnly Property tblReportTechniqueCategories() As ObjectSet(Of tblReportTechniqueCategory)
        Get
            If _tblReportTechniqueCategories Is Nothing Then
                ' The type tblReportTechniqueCategory maps to "tblReportTechniqueCategories".
                _tblReportTechniqueCategories = MyBase.CreateObjectSet(Of tblReportTechniqueCategory)("tblReportTechniqueCategories")
            End If
            Return _tblReportTechniqueCategories
        End Get
    End Property
    Private _tblReportTechniqueCategories As ObjectSet(Of tblReportTechniqueCategory)

    Public ReadOnly Property tblReportTechniqueLevels() As ObjectSet(Of tblReportTechniqueLevel)
        Get
            If _tblReportTechniqueLevels Is Nothing Then
                ' The set name adds s to tblReportTechniqueLevel.
                _tblReportTechniqueLevels = MyBase.CreateObjectSet(Of tblReportTechniqueLevel)("tblReportTechniqueLevels")
            End If
            Return _tblReportTechniqueLevels
        End Get
    End Property
    Private _tblReportTechniqueLevels As ObjectSet(Of tblReportTechniqueLevel)

    Public ReadOnly Property tblResourceApplications() As ObjectSet(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                ' The set for tblResourceApplication is resolved in the default container.
                _tblResourceApplications = MyBase.CreateObjectSet(Of tblResourceApplication)("tblResourceApplications")
            End If
            Return _tblResourceApplications
        End Get
    End Property
    Private _tblResourceApplications As ObjectSet(Of tblResourceApplication)

    Public ReadOnly Property tblResourceCategories() As ObjectSet(Of tblResourceCategory)
        Get
            If _tblResourceCategories Is Nothing Then
                ' The type tblResourceCategory maps to "tblResourceCategories".
                _tblResourceCategories = MyBase.CreateObjectSet(Of tblResourceCategory)("tblResourceCategories")
            End If
            Return _tblResourceCategories
        End Get
    End Property
    Private _tblResourceCategories As ObjectSet(Of tblResourceCategory)

    Public ReadOnly Property tblResourceGroups() As ObjectSet(Of tblResourceGroup)
        Get
            If _tblResourceGroups Is Nothing Then
                ' The set is cached in _tblResourceGroups.
                _tblResourceGroups = MyBase.CreateObjectSet(Of tblResourceGroup)("tblResourceGroups")
            End If
            Return _tblResourceGroups
        End Get
    End Property
    Private _tblResourceGroups As ObjectSet(Of tblResourceGroup)

    Public ReadOnly Property tblResourceHireLoans() As ObjectSet(Of tblResourceHireLoan)
        Get
            If _tblResourceHireLoans Is Nothing Then
                ' tblResourceHireLoan objects loaded here have their trackers reset.
                _tblResourceHireLoans = MyBase.CreateObjectSet(Of tblResourceHireLoan)("tblResourceHireLoans")
            End If
            Return _tblResourceHireLoans
        End Get
    End Property
    Private _tblResourceHireLoans As ObjectSet(Of tblResourceHireLoan)

    Public ReadOnly Property tblResourceHireLoanAssignments() As ObjectSet(Of tblResourceHireLoanAssignment)
        Get
            If _tblResourceHireLoanAssignments Is Nothing Then
                ' The set name adds s to tblResourceHireLoanAssignment.
                _tblResourceHireLoanAssignments = MyBase.CreateObjectSet(Of tblResourceHireLoanAssignment)("tblResourceHireLoanAssignments")
            End If
            Return _tblResourceHireLoanAssignments
        End Get
    End Property
    Private _tblResourceHireLoanAssignments As ObjectSet(Of tblResourceHireLoanAssignment)

    Public ReadOnly Property tblResourceHireLoanBillingPeriods() As ObjectSet(Of tblResourceHireLoanBillingPeriod)
        Get
            If _tblResourceHireLoanBillingPeriods Is Nothing Then
                ' The set "tblResourceHireLoanBillingPeriods" must match the model.
                _tblResourceHireLoanBillingPeriods = MyBase.CreateObjectSet(Of tblResourceHireLoanBillingPeriod)("tblResourceHireLoanBillingPeriods")
            End If
            Return _tblResourceHireLoanBillingPeriods
        End Get
    End Property
    Private _tblResourceHireLoanBillingPeriods As ObjectSet(Of tblResourceHireLoanBillingPeriod)

    Public ReadOnly Property tblResourceHireLoanRequirements() As ObjectSet(Of tblResourceHireLoanRequirement)
        Get
            If _tblResourceHireLoanRequirements Is Nothing Then
                ' The set for tblResourceHireLoanRequirement is built on first read.
                _tblResourceHireLoanRequirements = MyBase.CreateObjectSet(Of tblResourceHireLoanRequirement)("tblResourceHireLoanRequirements")
            End If
            Return _tblResourceHireLoanRequirements
        End Get
    End Property
    Private _tblResourceHireLoanRequirements As ObjectSet(Of tblResourceHireLoanRequirement)

    Public ReadOnly Property tblResourceLocations() As ObjectSet(Of tblResourceLocation)
        Get
            If _tblResourceLocations Is Nothing Then
                ' tblResourceLocation objects read here start Unchanged in their trackers.
                _tblResourceLocations = MyBase.CreateObjectSet(Of tblResourceLocation)("tblResourceLocations")
            End If
            Return _tblResourceLocations
        End Get
    End Property
    Private _tblResourceLocations As ObjectSet(Of tblResourceLocation)

    Public ReadOnly Property tblResourceTypes() As ObjectSet(Of tblResourceType)
        Get
            If _tblResourceTypes Is Nothing Then
                ' The set is cached in _tblResourceTypes.
                _tblResourceTypes = MyBase.CreateObjectSet(Of tblResourceType)("tblResourceTypes")
            End If
            Return _tblResourceTypes
        End Get
    End Property
    Private _tblResourceTypes As ObjectSet(Of tblResourceType)

    Public ReadOnly Property tblReturnedReceipts() As ObjectSet(Of tblReturnedReceipt)
        Get
            If _tblReturnedReceipts Is Nothing Then
                ' The set name adds s to tblReturnedReceipt.
                _tblReturnedReceipts = MyBase.CreateObjectSet(Of tblReturnedReceipt)("tblReturnedReceipts")
            End If
            Return _tblReturnedReceipts
        End Get
    End Property
    Private _tblReturnedReceipts As ObjectSet(Of tblReturnedReceipt)

    Public ReadOnly Property tblSchedules() As ObjectSet(Of tblSchedule)
        Get
            If _tblSchedules Is Nothing Then
                ' tblSchedule objects saved with audit produce entries by context state.
                _tblSchedules = MyBase.CreateObjectSet(Of tblSchedule)("tblSchedules")
            End If
            Return _tblSchedules
        End Get
    End Property
    Private _tblSchedules As ObjectSet(Of tblSchedule)

    Public ReadOnly Property tblSchoolBillings() As ObjectSet(Of tblSchoolBilling)
        Get
            If _tblSchoolBillings Is Nothing Then
                ' The set for tblSchoolBilling is resolved in the default container.
                _tblSchoolBillings = MyBase.CreateObjectSet(Of tblSchoolBilling)("tblSchoolBillings")
            End If
            Return _tblSchoolBillings
        End Get
    End Property
    Private _tblSchoolBillings As ObjectSet(Of tblSchoolBilling)

    Public ReadOnly Property tblSchoolTypes() As ObjectSet(Of tblSchoolType)
        Get
            If _tblSchoolTypes Is Nothing Then
                ' Queries on tblSchoolTypes return plain entities.
                _tblSchoolTypes = MyBase.CreateObjectSet(Of tblSchoolType)("tblSchoolTypes")
            End If
            Return _tblSchoolTypes
        End Get
    End Property
    Private _tblSchoolTypes As ObjectSet(Of tblSchoolType)

    Public ReadOnly Property tblShares() As ObjectSet(Of tblShare)
        Get
            If _tblShares Is Nothing Then
                ' The set is cached in _tblShares.
                _tblShares = MyBase.CreateObjectSet(Of tblShare)("tblShares")
            End If
            Return _tblShares
        End Get
    End Property
    Private _tblShares As ObjectSet(Of tblShare)

    Public ReadOnly Property tblSMSLogs() As ObjectSet(Of tblSMSLog)
        Get
            If _tblSMSLogs Is Nothing Then
                ' The set name adds s to tblSMSLog.
                _tblSMSLogs = MyBase.CreateObjectSet(Of tblSMSLog)("tblSMSLogs")
            End If
            Return _tblSMSLogs
        End Get
    End Property
    Private _tblSMSLogs As ObjectSet(Of tblSMSLog)

    Public ReadOnly Property tblSMSReplies() As ObjectSet(Of tblSMSReply)
        Get
            If _tblSMSReplies Is Nothing Then
                ' The type tblSMSReply maps to "tblSMSReplies", with y replaced.
                _tblSMSReplies = MyBase.CreateObjectSet(Of tblSMSReply)("tblSMSReplies")
            End If
            Return _tblSMSReplies
        End Get
    End Property
    Private _tblSMSReplies As ObjectSet(Of tblSMSReply)

    Public ReadOnly Property tblSponsors() As ObjectSet(Of tblSponsor)
        Get
            If _tblSponsors Is Nothing Then
                ' tblSponsor objects read here pass through HandleObjectMaterialized.
                _tblSponsors = MyBase.CreateObjectSet(Of tblSponsor)("tblSponsors")
            End If
            Return _tblSponsors
        End Get
    End Property
    Private _tblSponsors As ObjectSet(Of tblSponsor)

    Public ReadOnly Property tblSubscriptions() As ObjectSet(Of tblSubscription)
        Get
            If _tblSubscriptions Is Nothing Then
                ' The set for tblSubscription is created lazily.
                _tblSubscriptions = MyBase.CreateObjectSet(Of tblSubscription)("tblSubscriptions")
            End If
            Return _tblSubscriptions
        End Get
    End Property
    Private _tblSubscriptions As ObjectSet(Of tblSubscription)

    Public ReadOnly Property tblSubscriptionApplications() As ObjectSet(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplications Is Nothing Then
                ' The set name adds s to tblSubscriptionApplication.
                _tblSubscriptionApplications = MyBase.CreateObjectSet(Of tblSubscriptionApplication)("tblSubscriptionApplications")
            End If
            Return _tblSubscriptionApplications
        End Get
    End Property
    Private _tblSubscriptionApplications As ObjectSet(Of tblSubscriptionApplication)

    Public ReadOnly Property tblSubscriptionMembers() As ObjectSet(Of tblSubscriptionMember)
        Get
            If _tblSubscriptionMembers Is Nothing Then
                ' The set is cached in _tblSubscriptionMembers.
                _tblSubscriptionMembers = MyBase.CreateObjectSet(Of tblSubscriptionMember)("tblSubscriptionMembers")
            End If
            Return _tblSubscriptionMembers
        End Get
    End Property
    Private _tblSubscriptionMembers As ObjectSet(Of tblSubscriptionMember)

    Public ReadOnly Property tblSubscriptionMemberBillingPeriods() As ObjectSet(Of tblSubscriptionMemberBillingPeriod)
        Get
            If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                ' The set "tblSubscriptionMemberBillingPeriods" must match the model exactly.
                _tblSubscriptionMemberBillingPeriods = MyBase.CreateObjectSet(Of tblSubscriptionMemberBillingPeriod)("tblSubscriptionMemberBillingPeriods")
            End If
            Return _tblSubscriptionMemberBillingPeriods
        End Get
    End Property
    Private _tblSubscriptionMemberBillingPeriods As ObjectSet(Of tblSubscriptionMemberBillingPeriod)

    Public ReadOnly Property tblSubsidies() As ObjectSet(Of tblSubsidy)
        Get
            If _tblSubsidies Is Nothing Then
                ' The type tblSubsidy maps to "tblSubsidies", with y replaced.
                _tblSubsidies = MyBase.CreateObjectSet(Of tblSubsidy)("tblSubsidies")
            End If
            Return _tblSubsidies
        End Get
    End Property
    Private _tblSubsidies As ObjectSet(Of tblSubsidy)

    Public ReadOnly Property tblSummons() As ObjectSet(Of tblSummon)
        Get
            If _tblSummons Is Nothing Then
                ' The type tblSummon maps to the set "tblSummons" with a plain s added.
                _tblSummons = MyBase.CreateObjectSet(Of tblSummon)("tblSummons")
            End If
            Return _tblSummons
        End Get
    End Property
    Private _tblSummons As ObjectSet(Of tblSummon)

    Public ReadOnly Property tblTaskResults() As ObjectSet(Of tblTaskResult)
        Get
            If _tblTaskResults Is Nothing Then
                ' tblTaskResult objects read here start Unchanged in their trackers.
                _tblTaskResults = MyBase.CreateObjectSet(Of tblTaskResult)("tblTaskResults")
            End If
            Return _tblTaskResults
        End Get
    End Property
    Private _tblTaskResults As ObjectSet(Of tblTaskResult)

    Public ReadOnly Property tblTeacherActivities() As ObjectSet(Of tblTeacherActivity)
        Get
            If _tblTeacherActivities Is Nothing Then
                ' The type tblTeacherActivity maps to "tblTeacherActivities".
                _tblTeacherActivities = MyBase.CreateObjectSet(Of tblTeacherActivity)("tblTeacherActivities")
            End If
            Return _tblTeacherActivities
        End Get
    End Property
    Private _tblTeacherActivities As ObjectSet(Of tblTeacherActivity)

    Public ReadOnly Property tblTeacherContracts() As ObjectSet(Of tblTeacherContract)
        Get
            If _tblTeacherContracts Is Nothing Then
                ' The set for tblTeacherContract is resolved in the default container.
                _tblTeacherContracts = MyBase.CreateObjectSet(Of tblTeacherContract)("tblTeacherContracts")
            End If
            Return _tblTeacherContracts
        End Get
    End Property
    Private _tblTeacherContracts As ObjectSet(Of tblTeacherContract)

    Public ReadOnly Property tblTeacherContractLineDetails() As ObjectSet(Of tblTeacherContractLineDetail)
        Get
            If _tblTeacherContractLineDetails Is Nothing Then
                ' The set name adds s to tblTeacherContractLineDetail.
                _tblTeacherContractLineDetails = MyBase.CreateObjectSet(Of tblTeacherContractLineDetail)("tblTeacherContractLineDetails")
            End If
            Return _tblTeacherContractLineDetails
        End Get
    End Property
    Private _tblTeacherContractLineDetails As ObjectSet(Of tblTeacherContractLineDetail)

    Public ReadOnly Property tblTeacherContractYears() As ObjectSet(Of tblTeacherContractYear)
        Get
            If _tblTeacherContractYears Is Nothing Then
                ' The set is cached in _tblTeacherContractYears.
                _tblTeacherContractYears = MyBase.CreateObjectSet(Of tblTeacherContractYear)("tblTeacherContractYears")
            End If
            Return _tblTeacherContractYears
        End Get
    End Property
    Private _tblTeacherContractYears As ObjectSet(Of tblTeacherContractYear)

    Public ReadOnly Property tblTeacherFTEs() As ObjectSet(Of tblTeacherFTE)
        Get
            If _tblTeacherFTEs Is Nothing Then
                ' The set name adds s to tblTeacherFTE, keeping the capitals as written.
                _tblTeacherFTEs = MyBase.CreateObjectSet(Of tblTeacherFTE)("tblTeacherFTEs")
            End If
            Return _tblTeacherFTEs
        End Get
    End Property
    Private _tblTeacherFTEs As ObjectSet(Of tblTeacherFTE)

    Public ReadOnly Property tblTeacherPayments() As ObjectSet(Of tblTeacherPayment)
        Get
            If _tblTeacherPayments Is Nothing Then
                ' tblTeacherPayment objects saved with audit produce entries by context state.
                _tblTeacherPayments = MyBase.CreateObjectSet(Of tblTeacherPayment)("tblTeacherPayments")
            End If
            Return _tblTeacherPayments
        End Get
    End Property
    Private _tblTeacherPayments As ObjectSet(Of tblTeacherPayment)

    Public ReadOnly Property tblTeacherPayScales() As ObjectSet(Of tblTeacherPayScale)
        Get
            If _tblTeacherPayScales Is Nothing Then
                ' The set for tblTeacherPayScale is built on first read.
                _tblTeacherPayScales = MyBase.CreateObjectSet(Of tblTeacherPayScale)("tblTeacherPayScales")
            End If
            Return _tblTeacherPayScales
        End Get
    End Property
    Private _tblTeacherPayScales As ObjectSet(Of tblTeacherPayScale)

    Public ReadOnly Property tblTeacherQualifications() As ObjectSet(Of tblTeacherQualification)
        Get
            If _tblTeacherQualifications Is Nothing Then
                ' tblTeacherQualification objects read here have their trackers reset.
                _tblTeacherQualifications = MyBase.CreateObjectSet(Of tblTeacherQualification)("tblTeacherQualifications")
            End If
            Return _tblTeacherQualifications
        End Get
    End Property
    Private _tblTeacherQualifications As ObjectSet(Of tblTeacherQualification)

    Public ReadOnly Property tblTransTypes() As ObjectSet(Of tblTransType)
        Get
            If _tblTransTypes Is Nothing Then
                ' The set name adds s to tblTransType.
                _tblTransTypes = MyBase.CreateObjectSet(Of tblTransType)("tblTransTypes")
            End If
            Return _tblTransTypes
        End Get
    End Property
    Private _tblTransTypes As ObjectSet(Of tblTransType)

    Public ReadOnly Property tblUpdateLogBatches() As ObjectSet(Of tblUpdateLogBatch)
        Get
            If _tblUpdateLogBatches Is Nothing Then
                ' The batch GUID made in SaveChangesWithAudit is not written through this set; in
                ' this class it reaches the database only as the UpdateLogBatchID column of an
                ' error row.
                _tblUpdateLogBatches = MyBase.CreateObjectSet(Of tblUpdateLogBatch)("tblUpdateLogBatches")
            End If
            Return _tblUpdateLogBatches
        End Get
    End Property
    Private _tblUpdateLogBatches As ObjectSet(Of tblUpdateLogBatch)

    Public ReadOnly Property tblUpdateLogBatchItems() As ObjectSet(Of tblUpdateLogBatchItem)
        Get
            If _tblUpdateLogBatchItems Is Nothing Then
                ' The set for tblUpdateLogBatchItem is created lazily.
                _tblUpdateLogBatchItems = MyBase.CreateObjectSet(Of tblUpdateLogBatchItem)("tblUpdateLogBatchItems")
            End If
            Return _tblUpdateLogBatchItems
        End Get
    End Property
    Private _tblUpdateLogBatchItems As ObjectSet(Of tblUpdateLogBatchItem)

    Public ReadOnly Property tblUserDataBits() As ObjectSet(Of tblUserDataBit)
        Get
            If _tblUserDataBits Is Nothing Then
                ' The set name adds s to tblUserDataBit.
                _tblUserDataBits = MyBase.CreateObjectSet(Of tblUserDataBit)("tblUserDataBits")
            End If
            Return _tblUserDataBits
        End Get
    End Property
    Private _tblUserDataBits As ObjectSet(Of tblUserDataBit)

    Public ReadOnly Property tblUserDataInts() As ObjectSet(Of tblUserDataInt)
        Get
            If _tblUserDataInts Is Nothing Then
                ' The set is cached in _tblUserDataInts.
                _tblUserDataInts = MyBase.CreateObjectSet(Of tblUserDataInt)("tblUserDataInts")
            End If
            Return _tblUserDataInts
        End Get
    End Property
    Private _tblUserDataInts As ObjectSet(Of tblUserDataInt)

    Public ReadOnly Property tblUserDataReals() As ObjectSet(Of tblUserDataReal)
        Get
            If _tblUserDataReals Is Nothing Then
                ' tblUserDataReal objects read here start Unchanged in their trackers.
                _tblUserDataReals = MyBase.CreateObjectSet(Of tblUserDataReal)("tblUserDataReals")
            End If
            Return _tblUserDataReals
        End Get
    End Property
    Private _tblUserDataReals As ObjectSet(Of tblUserDataReal)

    Public ReadOnly Property tblUserDataSmallDateTimes() As ObjectSet(Of tblUserDataSmallDateTime)
        Get
            If _tblUserDataSmallDateTimes Is Nothing Then
                ' The set name adds s to tblUserDataSmallDateTime.
                _tblUserDataSmallDateTimes = MyBase.CreateObjectSet(Of tblUserDataSmallDateTime)("tblUserDataSmallDateTimes")
            End If
            Return _tblUserDataSmallDateTimes
        End Get
    End Property
    Private _tblUserDataSmallDateTimes As ObjectSet(Of tblUserDataSmallDateTime)

    Public ReadOnly Property tblUserDataTexts() As ObjectSet(Of tblUserDataText)
        Get
            If _tblUserDataTexts Is Nothing Then
                ' The set for tblUserDataText is resolved in the default container.
                _tblUserDataTexts = MyBase.CreateObjectSet(Of tblUserDataText)("tblUserDataTexts")
            End If
            Return _tblUserDataTexts
        End Get
    End Property
    Private _tblUserDataTexts As ObjectSet(Of tblUserDataText)

    Public ReadOnly Property tblUserDataValueLists() As ObjectSet(Of tblUserDataValueList)
        Get
            If _tblUserDataValueLists Is Nothing Then
                ' Queries on tblUserDataValueLists return plain entities.
                _tblUserDataValueLists = MyBase.CreateObjectSet(Of tblUserDataValueList)("tblUserDataValueLists")
            End If
            Return _tblUserDataValueLists
        End Get
    End Property
    Private _tblUserDataValueLists As ObjectSet(Of tblUserDataValueList)

    Public ReadOnly Property tblUserFields() As ObjectSet(Of tblUserField)
        Get
            If _tblUserFields Is Nothing Then
                ' The set is cached in _tblUserFields.
                _tblUserFields = MyBase.CreateObjectSet(Of tblUserField)("tblUserFields")
            End If
            Return _tblUserFields
        End Get
    End Property
    Private _tblUserFields As ObjectSet(Of tblUserField)

    Public ReadOnly Property tblUserFieldValueListItems() As ObjectSet(Of tblUserFieldValueListItem)
        Get
            If _tblUserFieldValueListItems Is Nothing Then
                ' The set name adds s to tblUserFieldValueListItem.
                _tblUserFieldValueListItems = MyBase.CreateObjectSet(Of tblUserFieldValueListItem)("tblUserFieldValueListItems")
            End If
            Return _tblUserFieldValueListItems
        End Get
    End Property
    Private _tblUserFieldValueListItems As ObjectSet(Of tblUserFieldValueListItem)

    Public ReadOnly Property tblUserGroups() As ObjectSet(Of tblUserGroup)
        Get
            If _tblUserGroups Is Nothing Then
                ' tblUserGroup objects read here pass through HandleObjectMaterialized.
                _tblUserGroups = MyBase.CreateObjectSet(Of tblUserGroup)("tblUserGroups")
            End If
            Return _tblUserGroups
        End Get
    End Property
    Private _tblUserGroups As ObjectSet(Of tblUserGroup)

    Public ReadOnly Property tblUserGroupRights() As ObjectSet(Of tblUserGroupRight)
        Get
            If _tblUserGroupRights Is Nothing Then
                ' The set for tblUserGroupRight is built on first read.
                _tblUserGroupRights = MyBase.CreateObjectSet(Of tblUserGroupRight)("tblUserGroupRights")
            End If
            Return _tblUserGroupRights
        End Get
    End Property
    Private _tblUserGroupRights As ObjectSet(Of tblUserGroupRight)

    Public ReadOnly Property tblUserRights() As ObjectSet(Of tblUserRight)
        Get
            If _tblUserRights Is Nothing Then
                ' The set name adds s to tblUserRight.
                _tblUserRights = MyBase.CreateObjectSet(Of tblUserRight)("tblUserRights")
            End If
            Return _tblUserRights
        End Get
    End Property
    Private _tblUserRights As ObjectSet(Of tblUserRight)

    Public ReadOnly Property tblUserTabs() As ObjectSet(Of tblUserTab)
        Get
            If _tblUserTabs Is Nothing Then
                ' The set is cached in _tblUserTabs.
                _tblUserTabs = MyBase.CreateObjectSet(Of tblUserTab)("tblUserTabs")
            End If
            Return _tblUserTabs
        End Get
    End Property
    Private _tblUserTabs As ObjectSet(Of tblUserTab)

    Public ReadOnly Property tblVATCodes() As ObjectSet(Of tblVATCode)
        Get
            If _tblVATCodes Is Nothing Then
                ' The set name adds s to tblVATCode, keeping the capitals as written.
                _tblVATCodes = MyBase.CreateObjectSet(Of tblVATCode)("tblVATCodes")
            End If
            Return _tblVATCodes
        End Get
    End Property
    Private _tblVATCodes As ObjectSet(Of tblVATCode)

    Public ReadOnly Property tblVenueRooms() As ObjectSet(Of tblVenueRoom)
        Get
            If _tblVenueRooms Is Nothing Then
                ' tblVenueRoom objects read here start Unchanged in their trackers.
                _tblVenueRooms = MyBase.CreateObjectSet(Of tblVenueRoom)("tblVenueRooms")
            End If
            Return _tblVenueRooms
        End Get
    End Property
    Private _tblVenueRooms As ObjectSet(Of tblVenueRoom)

    Public ReadOnly Property tblActivityRateRules() As ObjectSet(Of tblActivityRateRule)
        Get
            If _tblActivityRateRules Is Nothing Then
                ' The set for tblActivityRateRule is resolved in the default container.
                _tblActivityRateRules = MyBase.CreateObjectSet(Of tblActivityRateRule)("tblActivityRateRules")
            End If
            Return _tblActivityRateRules
        End Get
    End Property
    Private _tblActivityRateRules As ObjectSet(Of tblActivityRateRule)

    Public ReadOnly Property tblEventCancelReasons() As ObjectSet(Of tblEventCancelReason)
        Get
            If _tblEventCancelReasons Is Nothing Then
                ' The set name adds s to tblEventCancelReason.
                _tblEventCancelReasons = MyBase.CreateObjectSet(Of tblEventCancelReason)("tblEventCancelReasons")
            End If
            Return _tblEventCancelReasons
        End Get
    End Property
    Private _tblEventCancelReasons As ObjectSet(Of tblEventCancelReason)

    Public ReadOnly Property tblCommitteeMembers() As ObjectSet(Of tblCommitteeMember)
        Get
            If _tblCommitteeMembers Is Nothing Then
                ' The set is cached in _tblCommitteeMembers.
                _tblCommitteeMembers = MyBase.CreateObjectSet(Of tblCommitteeMember)("tblCommitteeMembers")
            End If
            Return _tblCommitteeMembers
        End Get
    End Property
    Private _tblCommitteeMembers As ObjectSet(Of tblCommitteeMember)

    Public ReadOnly Property tblCommitteeMemberTypes() As ObjectSet(Of tblCommitteeMemberType)
        Get
            If _tblCommitteeMemberTypes Is Nothing Then
                ' The set name adds s to tblCommitteeMemberType.
                _tblCommitteeMemberTypes = MyBase.CreateObjectSet(Of tblCommitteeMemberType)("tblCommitteeMemberTypes")
            End If
            Return _tblCommitteeMemberTypes
        End Get
    End Property
    Private _tblCommitteeMemberTypes As ObjectSet(Of tblCommitteeMemberType)

    Public ReadOnly Property tblCommitteeMeetings() As ObjectSet(Of tblCommitteeMeeting)
        Get
            If _tblCommitteeMeetings Is Nothing Then
                ' tblCommitteeMeeting objects saved with audit produce entries by context state.
                _tblCommitteeMeetings = MyBase.CreateObjectSet(Of tblCommitteeMeeting)("tblCommitteeMeetings")
            End If
            Return _tblCommitteeMeetings
        End Get
    End Property
    Private _tblCommitteeMeetings As ObjectSet(Of tblCommitteeMeeting)

    Public ReadOnly Property tblCommitteeMeetingAttendees() As ObjectSet(Of tblCommitteeMeetingAttendee)
        Get
            If _tblCommitteeMeetingAttendees Is Nothing Then
                ' The set for tblCommitteeMeetingAttendee is created lazily.
                _tblCommitteeMeetingAttendees = MyBase.CreateObjectSet(Of tblCommitteeMeetingAttendee)("tblCommitteeMeetingAttendees")
            End If
            Return _tblCommitteeMeetingAttendees
        End Get
    End Property
    Private _tblCommitteeMeetingAttendees As ObjectSet(Of tblCommitteeMeetingAttendee)

    Public ReadOnly Property tblActivityRates() As ObjectSet(Of tblActivityRate)
        Get
            If _tblActivityRates Is Nothing Then
                ' The set name adds s to tblActivityRate.
                _tblActivityRates = MyBase.CreateObjectSet(Of tblActivityRate)("tblActivityRates")
            End If
            Return _tblActivityRates
        End Get
    End Property
    Private _tblActivityRates As ObjectSet(Of tblActivityRate)

    Public ReadOnly Property tblEventDelegateAddOns() As ObjectSet(Of tblEventDelegateAddOn)
        Get
            If _tblEventDelegateAddOns Is Nothing Then
                ' The set is cached in _tblEventDelegateAddOns.
                _tblEventDelegateAddOns = MyBase.CreateObjectSet(Of tblEventDelegateAddOn)("tblEventDelegateAddOns")
            End If
            Return _tblEventDelegateAddOns
        End Get
    End Property
    Private _tblEventDelegateAddOns As ObjectSet(Of tblEventDelegateAddOn)

    Public ReadOnly Property tblOnlineApplicationAddOns() As ObjectSet(Of tblOnlineApplicationAddOn)
        Get
            If _tblOnlineApplicationAddOns Is Nothing Then
                ' The set name adds s to tblOnlineApplicationAddOn.
                _tblOnlineApplicationAddOns = MyBase.CreateObjectSet(Of tblOnlineApplicationAddOn)("tblOnlineApplicationAddOns")
            End If
            Return _tblOnlineApplicationAddOns
        End Get
    End Property
    Private _tblOnlineApplicationAddOns As ObjectSet(Of tblOnlineApplicationAddOn)

    Public ReadOnly Property tblInvoiceSets() As ObjectSet(Of tblInvoiceSet)
        Get
            If _tblInvoiceSets Is Nothing Then
                ' tblInvoiceSet objects read here have their trackers reset.
                _tblInvoiceSets = MyBase.CreateObjectSet(Of tblInvoiceSet)("tblInvoiceSets")
            End If
            Return _tblInvoiceSets
        End Get
    End Property
    Private _tblInvoiceSets As ObjectSet(Of tblInvoiceSet)

    Public ReadOnly Property tblEvents() As ObjectSet(Of tblEvent)
        Get
            If _tblEvents Is Nothing Then
                ' The set for tblEvent is resolved in the default container.
                _tblEvents = MyBase.CreateObjectSet(Of tblEvent)("tblEvents")
            End If
            Return _tblEvents
        End Get
    End Property
    Private _tblEvents As ObjectSet(Of tblEvent)

    Public ReadOnly Property tblParameterEvents() As ObjectSet(Of tblParameterEvent)
        Get
            If _tblParameterEvents Is Nothing Then
                ' The set name adds s to tblParameterEvent.
                _tblParameterEvents = MyBase.CreateObjectSet(Of tblParameterEvent)("tblParameterEvents")
            End If
            Return _tblParameterEvents
        End Get
    End Property
    Private _tblParameterEvents As ObjectSet(Of tblParameterEvent)

    Public ReadOnly Property tblBanks() As ObjectSet(Of tblBank)
        Get
            If _tblBanks Is Nothing Then
                ' The set is cached in _tblBanks.
                _tblBanks = MyBase.CreateObjectSet(Of tblBank)("tblBanks")
            End If
            Return _tblBanks
        End Get
    End Property
    Private _tblBanks As ObjectSet(Of tblBank)

    Public ReadOnly Property tblCentres() As ObjectSet(Of tblCentre)
        Get
            If _tblCentres Is Nothing Then
                ' The set name adds s to tblCentre.
                _tblCentres = MyBase.CreateObjectSet(Of tblCentre)("tblCentres")
            End If
            Return _tblCentres
        End Get
    End Property
    Private _tblCentres As ObjectSet(Of tblCentre)

    Public ReadOnly Property tblContactActivities() As ObjectSet(Of tblContactActivity)
        Get
            If _tblContactActivities Is Nothing Then
                ' The type tblContactActivity maps to "tblContactActivities", with y replaced.
                _tblContactActivities = MyBase.CreateObjectSet(Of tblContactActivity)("tblContactActivities")
            End If
            Return _tblContactActivities
        End Get
    End Property
    Private _tblContactActivities As ObjectSet(Of tblContactActivity)

    Public ReadOnly Property tblContactActivityAttachments() As ObjectSet(Of tblContactActivityAttachment)
        Get
            If _tblContactActivityAttachments Is Nothing Then
                ' The set name adds s to tblContactActivityAttachment.
                _tblContactActivityAttachments = MyBase.CreateObjectSet(Of tblContactActivityAttachment)("tblContactActivityAttachments")
            End If
            Return _tblContactActivityAttachments
        End Get
    End Property
    Private _tblContactActivityAttachments As ObjectSet(Of tblContactActivityAttachment)

    Public ReadOnly Property tblContactActivityAttachmentImages() As ObjectSet(Of tblContactActivityAttachmentImage)
        Get
            If _tblContactActivityAttachmentImages Is Nothing Then
                ' The set for tblContactActivityAttachmentImage is built on first read.
                _tblContactActivityAttachmentImages = MyBase.CreateObjectSet(Of tblContactActivityAttachmentImage)("tblContactActivityAttachmentImages")
            End If
            Return _tblContactActivityAttachmentImages
        End Get
    End Property
    Private _tblContactActivityAttachmentImages As ObjectSet(Of tblContactActivityAttachmentImage)

    Public ReadOnly Property tblCreditors() As ObjectSet(Of tblCreditor)
        Get
            If _tblCreditors Is Nothing Then
                ' tblCreditor objects read here start Unchanged in their trackers.
                _tblCreditors = MyBase.CreateObjectSet(Of tblCreditor)("tblCreditors")
            End If
            Return _tblCreditors
        End Get
    End Property
    Private _tblCreditors As ObjectSet(Of tblCreditor)

    Public ReadOnly Property tblEmployees() As ObjectSet(Of tblEmployee)
        Get
            If _tblEmployees Is Nothing Then
                ' The set is cached in _tblEmployees.
                _tblEmployees = MyBase.CreateObjectSet(Of tblEmployee)("tblEmployees")
            End If
            Return _tblEmployees
        End Get
    End Property
    Private _tblEmployees As ObjectSet(Of tblEmployee)

    Public ReadOnly Property tblGroups() As ObjectSet(Of tblGroup)
        Get
            If _tblGroups Is Nothing Then
                ' The set name adds s to tblGroup.
                _tblGroups = MyBase.CreateObjectSet(Of tblGroup)("tblGroups")
            End If
            Return _tblGroups
        End Get
    End Property
    Private _tblGroups As ObjectSet(Of tblGroup)

    Public ReadOnly Property tblNTCs() As ObjectSet(Of tblNTC)
        Get
            If _tblNTCs Is Nothing Then
                ' The set name adds s to tblNTC, keeping the capitals as written.
                _tblNTCs = MyBase.CreateObjectSet(Of tblNTC)("tblNTCs")
            End If
            Return _tblNTCs
        End Get
    End Property
    Private _tblNTCs As ObjectSet(Of tblNTC)

    Public ReadOnly Property tblNTDs() As ObjectSet(Of tblNTD)
        Get
            If _tblNTDs Is Nothing Then
                ' The set name adds s to tblNTD, keeping the capitals as written.
                _tblNTDs = MyBase.CreateObjectSet(Of tblNTD)("tblNTDs")
            End If
            Return _tblNTDs
        End Get
    End Property
    Private _tblNTDs As ObjectSet(Of tblNTD)

    Public ReadOnly Property tblRepairers() As ObjectSet(Of tblRepairer)
        Get
            If _tblRepairers Is Nothing Then
                ' The set for tblRepairer is resolved in the default container.
                _tblRepairers = MyBase.CreateObjectSet(Of tblRepairer)("tblRepairers")
            End If
            Return _tblRepairers
        End Get
    End Property
    Private _tblRepairers As ObjectSet(Of tblRepairer)

    Public ReadOnly Property tblSchools() As ObjectSet(Of tblSchool)
        Get
            If _tblSchools Is Nothing Then
                ' Queries on tblSchools return plain entities.
                _tblSchools = MyBase.CreateObjectSet(Of tblSchool)("tblSchools")
            End If
            Return _tblSchools
        End Get
    End Property
    Private _tblSchools As ObjectSet(Of tblSchool)

    Public ReadOnly Property tblTeacherContractYearAllowances() As ObjectSet(Of tblTeacherContractYearAllowance)
        Get
            If _tblTeacherContractYearAllowances Is Nothing Then
                ' The set name adds s to tblTeacherContractYearAllowance.
                _tblTeacherContractYearAllowances = MyBase.CreateObjectSet(Of tblTeacherContractYearAllowance)("tblTeacherContractYearAllowances")
            End If
            Return _tblTeacherContractYearAllowances
        End Get
    End Property
    Private _tblTeacherContractYearAllowances As ObjectSet(Of tblTeacherContractYearAllowance)

    Public ReadOnly Property tblEventAddOns() As ObjectSet(Of tblEventAddOn)
        Get
            If _tblEventAddOns Is Nothing Then
                ' The set is cached in _tblEventAddOns.
                _tblEventAddOns = MyBase.CreateObjectSet(Of tblEventAddOn)("tblEventAddOns")
            End If
            Return _tblEventAddOns
        End Get
    End Property
    Private _tblEventAddOns As ObjectSet(Of tblEventAddOn)

    Public ReadOnly Property tblParameterFinances() As ObjectSet(Of tblParameterFinance)
        Get
            If _tblParameterFinances Is Nothing Then
                ' The set name adds s to tblParameterFinance.
                _tblParameterFinances = MyBase.CreateObjectSet(Of tblParameterFinance)("tblParameterFinances")
            End If
            Return _tblParameterFinances
        End Get
    End Property
    Private _tblParameterFinances As ObjectSet(Of tblParameterFinance)

    Public ReadOnly Property tblGovAppointments() As ObjectSet(Of tblGovAppointment)
        Get
            If _tblGovAppointments Is Nothing Then
                ' tblGovAppointment objects saved with audit produce entries by context state.
                _tblGovAppointments = MyBase.CreateObjectSet(Of tblGovAppointment)("tblGovAppointments")
            End If
            Return _tblGovAppointments
        End Get
    End Property
    Private _tblGovAppointments As ObjectSet(Of tblGovAppointment)

    Public ReadOnly Property tblGovApptPositions() As ObjectSet(Of tblGovApptPosition)
        Get
            If _tblGovApptPositions Is Nothing Then
                ' The set name adds s to tblGovApptPosition.
                _tblGovApptPositions = MyBase.CreateObjectSet(Of tblGovApptPosition)("tblGovApptPositions")
            End If
            Return _tblGovApptPositions
        End Get
    End Property
    Private _tblGovApptPositions As ObjectSet(Of tblGovApptPosition)

    Public ReadOnly Property tblInvalidLogIns() As ObjectSet(Of tblInvalidLogIn)
        Get
            If _tblInvalidLogIns Is Nothing Then
                ' The set for tblInvalidLogIn is created lazily.
                _tblInvalidLogIns = MyBase.CreateObjectSet(Of tblInvalidLogIn)("tblInvalidLogIns")
            End If
            Return _tblInvalidLogIns
        End Get
    End Property
    Private _tblInvalidLogIns As ObjectSet(Of tblInvalidLogIn)

    Public ReadOnly Property tblEventDelegates() As ObjectSet(Of tblEventDelegate)
        Get
            If _tblEventDelegates Is Nothing Then
                ' The set is cached in _tblEventDelegates.
                _tblEventDelegates = MyBase.CreateObjectSet(Of tblEventDelegate)("tblEventDelegates")
            End If
            Return _tblEventDelegates
        End Get
    End Property
    Private _tblEventDelegates As ObjectSet(Of tblEventDelegate)

    Public ReadOnly Property tblEventGroupBookings() As ObjectSet(Of tblEventGroupBooking)
        Get
            If _tblEventGroupBookings Is Nothing Then
                ' The set name adds s to tblEventGroupBooking.
                _tblEventGroupBookings = MyBase.CreateObjectSet(Of tblEventGroupBooking)("tblEventGroupBookings")
            End If
            Return _tblEventGroupBookings
        End Get
    End Property
    Private _tblEventGroupBookings As ObjectSet(Of tblEventGroupBooking)

    Public ReadOnly Property tblEventSchedules() As ObjectSet(Of tblEventSchedule)
        Get
            If _tblEventSchedules Is Nothing Then
                ' tblEventSchedule objects read here pass through HandleObjectMaterialized.
                _tblEventSchedules = MyBase.CreateObjectSet(Of tblEventSchedule)("tblEventSchedules")
            End If
            Return _tblEventSchedules
        End Get
    End Property
    Private _tblEventSchedules As ObjectSet(Of tblEventSchedule)

    Public ReadOnly Property tblEventScheduleTeachers() As ObjectSet(Of tblEventScheduleTeacher)
        Get
            If _tblEventScheduleTeachers Is Nothing Then
                ' The set name adds s to tblEventScheduleTeacher.
                _tblEventScheduleTeachers = MyBase.CreateObjectSet(Of tblEventScheduleTeacher)("tblEventScheduleTeachers")
            End If
            Return _tblEventScheduleTeachers
        End Get
    End Property
    Private _tblEventScheduleTeachers As ObjectSet(Of tblEventScheduleTeacher)

    Public ReadOnly Property tblContacts() As ObjectSet(Of tblContact)
        Get
            If _tblContacts Is Nothing Then
                ' The set for tblContact is resolved in the default container.
                _tblContacts = MyBase.CreateObjectSet(Of tblContact)("tblContacts")
            End If
            Return _tblContacts
        End Get
    End Property
    Private _tblContacts As ObjectSet(Of tblContact)

    Public ReadOnly Property tblGovernors() As ObjectSet(Of tblGovernor)
        Get
            If _tblGovernors Is Nothing Then
                ' The set is cached in _tblGovernors.
                _tblGovernors = MyBase.CreateObjectSet(Of tblGovernor)("tblGovernors")
            End If
            Return _tblGovernors
        End Get
    End Property
    Private _tblGovernors As ObjectSet(Of tblGovernor)

    Public ReadOnly Property tblTeachers() As ObjectSet(Of tblTeacher)
        Get
            If _tblTeachers Is Nothing Then
                ' tblTeacher objects read here start Unchanged in their trackers.
                _tblTeachers = MyBase.CreateObjectSet(Of tblTeacher)("tblTeachers")
            End If
            Return _tblTeachers
        End Get
    End Property
    Private _tblTeachers As ObjectSet(Of tblTeacher)

    Public ReadOnly Property tblGovApplications() As ObjectSet(Of tblGovApplication)
        Get
            If _tblGovApplications Is Nothing Then
                ' The set name adds s to tblGovApplication.
                _tblGovApplications = MyBase.CreateObjectSet(Of tblGovApplication)("tblGovApplications")
            End If
            Return _tblGovApplications
        End Get
    End Property
    Private _tblGovApplications As ObjectSet(Of tblGovApplication)

    Public ReadOnly Property tblOfstedInspections() As ObjectSet(Of tblOfstedInspection)
        Get
            If _tblOfstedInspections Is Nothing Then
                ' The set name adds s to tblOfstedInspection.
                _tblOfstedInspections = MyBase.CreateObjectSet(Of tblOfstedInspection)("tblOfstedInspections")
            End If
            Return _tblOfstedInspections
        End Get
    End Property
    Private _tblOfstedInspections As ObjectSet(Of tblOfstedInspection)

    Public ReadOnly Property tblOfstedGrades() As ObjectSet(Of tblOfstedGrade)
        Get
            If _tblOfstedGrades Is Nothing Then
                ' The set for tblOfstedGrade is built on first read.
                _tblOfstedGrades = MyBase.CreateObjectSet(Of tblOfstedGrade)("tblOfstedGrades")
            End If
            Return _tblOfstedGrades
        End Get
    End Property
    Private _tblOfstedGrades As ObjectSet(Of tblOfstedGrade)

    Public ReadOnly Property tblCommittees() As ObjectSet(Of tblCommittee)
        Get
            If _tblCommittees Is Nothing Then
                ' The set name adds s to tblCommittee.
                _tblCommittees = MyBase.CreateObjectSet(Of tblCommittee)("tblCommittees")
            End If
            Return _tblCommittees
        End Get
    End Property
    Private _tblCommittees As ObjectSet(Of tblCommittee)

    Public ReadOnly Property tblGovPosCompositions() As ObjectSet(Of tblGovPosComposition)
        Get
            If _tblGovPosCompositions Is Nothing Then
                ' The set is cached in _tblGovPosCompositions.
                _tblGovPosCompositions = MyBase.CreateObjectSet(Of tblGovPosComposition)("tblGovPosCompositions")
            End If
            Return _tblGovPosCompositions
        End Get
    End Property
    Private _tblGovPosCompositions As ObjectSet(Of tblGovPosComposition)

    Public ReadOnly Property tblGroupWaitingLists() As ObjectSet(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                ' The set name adds s to tblGroupWaitingList.
                _tblGroupWaitingLists = MyBase.CreateObjectSet(Of tblGroupWaitingList)("tblGroupWaitingLists")
            End If
            Return _tblGroupWaitingLists
        End Get
    End Property
    Private _tblGroupWaitingLists As ObjectSet(Of tblGroupWaitingList)

    Public ReadOnly Property tblPupilWaitingLists() As ObjectSet(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                ' The set name adds s to tblPupilWaitingList.
                _tblPupilWaitingLists = MyBase.CreateObjectSet(Of tblPupilWaitingList)("tblPupilWaitingLists")
            End If
            Return _tblPupilWaitingLists
        End Get
    End Property
    Private _tblPupilWaitingLists As ObjectSet(Of tblPupilWaitingList)

    Public ReadOnly Property tblPupilBillingPeriods() As ObjectSet(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriods Is Nothing Then
                ' The set for tblPupilBillingPeriod is resolved in the default container.
                _tblPupilBillingPeriods = MyBase.CreateObjectSet(Of tblPupilBillingPeriod)("tblPupilBillingPeriods")
            End If
            Return _tblPupilBillingPeriods
        End Get
    End Property
    Private _tblPupilBillingPeriods As ObjectSet(Of tblPupilBillingPeriod)

    Public ReadOnly Property vw_DebtorsLedger() As ObjectSet(Of vw_DebtorsLedger)
        Get
            If _vw_DebtorsLedger Is Nothing Then
                ' Here the property, the set name and the entity type are all vw_DebtorsLedger;
                ' the set name is not pluralised.
                _vw_DebtorsLedger = MyBase.CreateObjectSet(Of vw_DebtorsLedger)("vw_DebtorsLedger")
            End If
            Return _vw_DebtorsLedger
        End Get
    End Property
    ''' <summary>
    ''' The backing field keeps the leading underscore pattern, giving _vw_DebtorsLedger.
    ''' </summary>
    Private _vw_DebtorsLedger As ObjectSet(Of vw_DebtorsLedger)

    Public ReadOnly Property vwAllBillingPeriods() As ObjectSet(Of vwAllBillingPeriod)
        Get
            If _vwAllBillingPeriods Is Nothing Then
                ' The set name adds s to vwAllBillingPeriod.
                _vwAllBillingPeriods = MyBase.CreateObjectSet(Of vwAllBillingPeriod)("vwAllBillingPeriods")
            End If
            Return _vwAllBillingPeriods
        End Get
    End Property
    Private _vwAllBillingPeriods As ObjectSet(Of vwAllBillingPeriod)

    Public ReadOnly Property vwCentres() As ObjectSet(Of vwCentre)
        Get
            If _vwCentres Is Nothing Then
                ' vwCentre objects read here pass through HandleObjectMaterialized, which does
                ' nothing unless the type implements IObjectWithChangeTracker.
                _vwCentres = MyBase.CreateObjectSet(Of vwCentre)("vwCentres")
            End If
            Return _vwCentres
        End Get
    End Property
    Private _vwCentres As ObjectSet(Of vwCentre)

    Public ReadOnly Property vwContactListMembers() As ObjectSet(Of vwContactListMember)
        Get
            If _vwContactListMembers Is Nothing Then
                ' The set is cached in _vwContactListMembers.
                _vwContactListMembers = MyBase.CreateObjectSet(Of vwContactListMember)("vwContactListMembers")
            End If
            Return _vwContactListMembers
        End Get
    End Property
    Private _vwContactListMembers As ObjectSet(Of vwContactListMember)

    Public ReadOnly Property vwGovApptPositions() As ObjectSet(Of vwGovApptPosition)
        Get
            If _vwGovApptPositions Is Nothing Then
                ' The set name adds s to vwGovApptPosition.
                _vwGovApptPositions = MyBase.CreateObjectSet(Of vwGovApptPosition)("vwGovApptPositions")
            End If
            Return _vwGovApptPositions
        End Get
    End Property
    Private _vwGovApptPositions As ObjectSet(Of vwGovApptPosition)

    Public ReadOnly Property vwGovernors() As ObjectSet(Of vwGovernor)
        Get
            If _vwGovernors Is Nothing Then
                ' The set for vwGovernor is created lazily.
                _vwGovernors = MyBase.CreateObjectSet(Of vwGovernor)("vwGovernors")
            End If
            Return _vwGovernors
        End Get
    End Property
    Private _vwGovernors As ObjectSet(Of vwGovernor)

    Public ReadOnly Property vwGovernorAppointments() As ObjectSet(Of vwGovernorAppointment)
        Get
            If _vwGovernorAppointments Is Nothing Then
                ' The set name adds s to vwGovernorAppointment.
                _vwGovernorAppointments = MyBase.CreateObjectSet(Of vwGovernorAppointment)("vwGovernorAppointments")
            End If
            Return _vwGovernorAppointments
        End Get
    End Property
    Private _vwGovernorAppointments As ObjectSet(Of vwGovernorAppointment)

    Public ReadOnly Property vwGroups() As ObjectSet(Of vwGroup)
        Get
            If _vwGroups Is Nothing Then
                ' The set is cached in _vwGroups.
                _vwGroups = MyBase.CreateObjectSet(Of vwGroup)("vwGroups")
            End If
            Return _vwGroups
        End Get
    End Property
    Private _vwGroups As ObjectSet(Of vwGroup)

    Public ReadOnly Property vwLessons() As ObjectSet(Of vwLesson)
        Get
            If _vwLessons Is Nothing Then
                ' The set name adds s to vwLesson.
                _vwLessons = MyBase.CreateObjectSet(Of vwLesson)("vwLessons")
            End If
            Return _vwLessons
        End Get
    End Property
    Private _vwLessons As ObjectSet(Of vwLesson)

    Public ReadOnly Property vwMainContacts() As ObjectSet(Of vwMainContact)
        Get
            If _vwMainContacts Is Nothing Then
                ' The set for vwMainContact is resolved in the default container.
                _vwMainContacts = MyBase.CreateObjectSet(Of vwMainContact)("vwMainContacts")
            End If
            Return _vwMainContacts
        End Get
    End Property
    Private _vwMainContacts As ObjectSet(Of vwMainContact)

    Public ReadOnly Property vwNotes() As ObjectSet(Of vwNote)
        Get
            If _vwNotes Is Nothing Then
                ' The set name adds s to vwNote.
                _vwNotes = MyBase.CreateObjectSet(Of vwNote)("vwNotes")
            End If
            Return _vwNotes
        End Get
    End Property
    Private _vwNotes As ObjectSet(Of vwNote)

    Public ReadOnly Property vwOpportunities() As ObjectSet(Of vwOpportunity)
        Get
            If _vwOpportunities Is Nothing Then
                ' The type vwOpportunity maps to "vwOpportunities", with y replaced.
                _vwOpportunities = MyBase.CreateObjectSet(Of vwOpportunity)("vwOpportunities")
            End If
            Return _vwOpportunities
        End Get
    End Property
    Private _vwOpportunities As ObjectSet(Of vwOpportunity)

    Public ReadOnly Property vwPupils() As ObjectSet(Of vwPupil)
        Get
            If _vwPupils Is Nothing Then
                ' The set is cached in _vwPupils.
                _vwPupils = MyBase.CreateObjectSet(Of vwPupil)("vwPupils")
            End If
            Return _vwPupils
        End Get
    End Property
    Private _vwPupils As ObjectSet(Of vwPupil)

    Public ReadOnly Property vwPupilNotes() As ObjectSet(Of vwPupilNote)
        Get
            If _vwPupilNotes Is Nothing Then
                ' The set name adds s to vwPupilNote.
                _vwPupilNotes = MyBase.CreateObjectSet(Of vwPupilNote)("vwPupilNotes")
            End If
            Return _vwPupilNotes
        End Get
    End Property
    Private _vwPupilNotes As ObjectSet(Of vwPupilNote)

    Public ReadOnly Property vwPupilSubscriptions() As ObjectSet(Of vwPupilSubscription)
        Get
            If _vwPupilSubscriptions Is Nothing Then
                ' The set for vwPupilSubscription is built on first read.
                _vwPupilSubscriptions = MyBase.CreateObjectSet(Of vwPupilSubscription)("vwPupilSubscriptions")
            End If
            Return _vwPupilSubscriptions
        End Get
    End Property
    Private _vwPupilSubscriptions As ObjectSet(Of vwPupilSubscription)

    Public ReadOnly Property vwPupilWaitingLists() As ObjectSet(Of vwPupilWaitingList)
        Get
            If _vwPupilWaitingLists Is Nothing Then
                ' The set name adds s to vwPupilWaitingList.
                _vwPupilWaitingLists = MyBase.CreateObjectSet(Of vwPupilWaitingList)("vwPupilWaitingLists")
            End If
            Return _vwPupilWaitingLists
        End Get
    End Property
    Private _vwPupilWaitingLists As ObjectSet(Of vwPupilWaitingList)

    Public ReadOnly Property vwResources() As ObjectSet(Of vwResource)
        Get
            If _vwResources Is Nothing Then
                ' The set is cached in _vwResources.
                _vwResources = MyBase.CreateObjectSet(Of vwResource)("vwResources")
            End If
            Return _vwResources
        End Get
    End Property
    Private _vwResources As ObjectSet(Of vwResource)

    Public ReadOnly Property vwResourceHireLoans() As ObjectSet(Of vwResourceHireLoan)
        Get
            If _vwResourceHireLoans Is Nothing Then
                ' The set name adds s to vwResourceHireLoan.
                _vwResourceHireLoans = MyBase.CreateObjectSet(Of vwResourceHireLoan)("vwResourceHireLoans")
            End If
            Return _vwResourceHireLoans
        End Get
    End Property
    Private _vwResourceHireLoans As ObjectSet(Of vwResourceHireLoan)

    Public ReadOnly Property vwSessions() As ObjectSet(Of vwSession)
        Get
            If _vwSessions Is Nothing Then
                ' The set for vwSession is resolved in the default container.
                _vwSessions = MyBase.CreateObjectSet(Of vwSession)("vwSessions")
            End If
            Return _vwSessions
        End Get
    End Property
    Private _vwSessions As ObjectSet(Of vwSession)

    Public ReadOnly Property vwTeachers() As ObjectSet(Of vwTeacher)
        Get
            If _vwTeachers Is Nothing Then
                ' The set name adds s to vwTeacher.
                _vwTeachers = MyBase.CreateObjectSet(Of vwTeacher)("vwTeachers")
            End If
            Return _vwTeachers
        End Get
    End Property
    Private _vwTeachers As ObjectSet(Of vwTeacher)

    Public ReadOnly Property vwUsers() As ObjectSet(Of vwUser)
        Get
            If _vwUsers Is Nothing Then
                ' The set is cached in _vwUsers.
                _vwUsers = MyBase.CreateObjectSet(Of vwUser)("vwUsers")
            End If
            Return _vwUsers
        End Get
    End Property
    Private _vwUsers As ObjectSet(Of vwUser)

    Public ReadOnly Property tblParents() As ObjectSet(Of tblParent)
        Get
            If _tblParents Is Nothing Then
                ' The set name adds s to tblParent.
                _tblParents = MyBase.CreateObjectSet(Of tblParent)("tblParents")
            End If
            Return _tblParents
        End Get
    End Property
    Private _tblParents As ObjectSet(Of tblParent)

    Public ReadOnly Property tblPupils() As ObjectSet(Of tblPupil)
        Get
            If _tblPupils Is Nothing Then
                ' tblPupil objects read here start Unchanged in their trackers.
                _tblPupils = MyBase.CreateObjectSet(Of tblPupil)("tblPupils")
            End If
            Return _tblPupils
        End Get
    End Property
    Private _tblPupils As ObjectSet(Of tblPupil)

    Public ReadOnly Property tblDebtors() As ObjectSet(Of tblDebtor)
        Get
            If _tblDebtors Is Nothing Then
                ' The set for tblDebtor is created lazily.
                _tblDebtors = MyBase.CreateObjectSet(Of tblDebtor)("tblDebtors")
            End If
            Return _tblDebtors
        End Get
    End Property
    Private _tblDebtors As ObjectSet(Of tblDebtor)

    Public ReadOnly Property tblDebtorRemissions() As ObjectSet(Of tblDebtorRemission)
        Get
            If _tblDebtorRemissions Is Nothing Then
                ' The set name adds s to tblDebtorRemission.
                _tblDebtorRemissions = MyBase.CreateObjectSet(Of tblDebtorRemission)("tblDebtorRemissions")
            End If
            Return _tblDebtorRemissions
        End Get
    End Property
    Private _tblDebtorRemissions As ObjectSet(Of tblDebtorRemission)

    Public ReadOnly Property tblRemissions() As ObjectSet(Of tblRemission)
        Get
            If _tblRemissions Is Nothing Then
                ' The set is cached in _tblRemissions.
                _tblRemissions = MyBase.CreateObjectSet(Of tblRemission)("tblRemissions")
            End If
            Return _tblRemissions
        End Get
    End Property
    Private _tblRemissions As ObjectSet(Of tblRemission)

    Public ReadOnly Property vwDebtors() As ObjectSet(Of vwDebtor)
        Get
            If _vwDebtors Is Nothing Then
                ' The set name adds s to vwDebtor.
                _vwDebtors = MyBase.CreateObjectSet(Of vwDebtor)("vwDebtors")
            End If
            Return _vwDebtors
        End Get
    End Property
    Private _vwDebtors As ObjectSet(Of vwDebtor)

    Public ReadOnly Property tblDLCredits() As ObjectSet(Of tblDLCredit)
        Get
            If _tblDLCredits Is Nothing Then
                ' tblDLCredit objects saved with audit produce entries by context state.
                _tblDLCredits = MyBase.CreateObjectSet(Of tblDLCredit)("tblDLCredits")
            End If
            Return _tblDLCredits
        End Get
    End Property
    Private _tblDLCredits As ObjectSet(Of tblDLCredit)

    Public ReadOnly Property vwPupilResourceHireLoans() As ObjectSet(Of vwPupilResourceHireLoan)
        Get
            If _vwPupilResourceHireLoans Is Nothing Then
                ' The set name adds s to vwPupilResourceHireLoan.
                _vwPupilResourceHireLoans = MyBase.CreateObjectSet(Of vwPupilResourceHireLoan)("vwPupilResourceHireLoans")
            End If
            Return _vwPupilResourceHireLoans
        End Get
    End Property
    Private _vwPupilResourceHireLoans As ObjectSet(Of vwPupilResourceHireLoan)

    Public ReadOnly Property vwTeacherSessions() As ObjectSet(Of vwTeacherSession)
        Get
            If _vwTeacherSessions Is Nothing Then
                ' The set for vwTeacherSession is resolved in the default container.
                _vwTeacherSessions = MyBase.CreateObjectSet(Of vwTeacherSession)("vwTeacherSessions")
            End If
            Return _vwTeacherSessions
        End Get
    End Property
    Private _vwTeacherSessions As ObjectSet(Of vwTeacherSession)

    Public ReadOnly Property tblReportComments() As ObjectSet(Of tblReportComment)
        Get
            If _tblReportComments Is Nothing Then
                ' The set is cached in _tblReportComments.
                _tblReportComments = MyBase.CreateObjectSet(Of tblReportComment)("tblReportComments")
            End If
            Return _tblReportComments
        End Get
    End Property
    Private _tblReportComments As ObjectSet(Of tblReportComment)

    Public ReadOnly Property vwPupilGroupMemberships() As ObjectSet(Of vwPupilGroupMembership)
        Get
            If _vwPupilGroupMemberships Is Nothing Then
                ' The set name adds s to vwPupilGroupMembership.
                _vwPupilGroupMemberships = MyBase.CreateObjectSet(Of vwPupilGroupMembership)("vwPupilGroupMemberships")
            End If
            Return _vwPupilGroupMemberships
        End Get
    End Property
    Private _vwPupilGroupMemberships As ObjectSet(Of vwPupilGroupMembership)

    Public ReadOnly Property vwPupilEvents() As ObjectSet(Of vwPupilEvent)
        Get
            If _vwPupilEvents Is Nothing Then
                ' The set name adds s to vwPupilEvent.
                _vwPupilEvents = MyBase.CreateObjectSet(Of vwPupilEvent)("vwPupilEvents")
            End If
            Return _vwPupilEvents
        End Get
    End Property
    Private _vwPupilEvents As ObjectSet(Of vwPupilEvent)

    Public ReadOnly Property tblParameterEducations() As ObjectSet(Of tblParameterEducation)
        Get
            If _tblParameterEducations Is Nothing Then
                ' The set for tblParameterEducation is built on first read.
                _tblParameterEducations = MyBase.CreateObjectSet(Of tblParameterEducation)("tblParameterEducations")
            End If
            Return _tblParameterEducations
        End Get
    End Property
    Private _tblParameterEducations As ObjectSet(Of tblParameterEducation)

    Public ReadOnly Property vwPupilLessons() As ObjectSet(Of vwPupilLesson)
        Get
            If _vwPupilLessons Is Nothing Then
                ' The set name adds s to vwPupilLesson.
                _vwPupilLessons = MyBase.CreateObjectSet(Of vwPupilLesson)("vwPupilLessons")
            End If
            Return _vwPupilLessons
        End Get
    End Property
    Private _vwPupilLessons As ObjectSet(Of vwPupilLesson)

    Public ReadOnly Property vwSchools() As ObjectSet(Of vwSchool)
        Get
            If _vwSchools Is Nothing Then
                ' The set is cached in _vwSchools.
                _vwSchools = MyBase.CreateObjectSet(Of vwSchool)("vwSchools")
            End If
            Return _vwSchools
        End Get
    End Property
    Private _vwSchools As ObjectSet(Of vwSchool)

    Public ReadOnly Property tblResourceRepairs() As ObjectSet(Of tblResourceRepair)
        Get
            If _tblResourceRepairs Is Nothing Then
                ' The set name adds s to tblResourceRepair.
                _tblResourceRepairs = MyBase.CreateObjectSet(Of tblResourceRepair)("tblResourceRepairs")
            End If
            Return _tblResourceRepairs
        End Get
    End Property
    Private _tblResourceRepairs As ObjectSet(Of tblResourceRepair)

    Public ReadOnly Property tblSubjects() As ObjectSet(Of tblSubject)
        Get
            If _tblSubjects Is Nothing Then
                ' tblSubject objects read here pass through HandleObjectMaterialized.
                _tblSubjects = MyBase.CreateObjectSet(Of tblSubject)("tblSubjects")
            End If
            Return _tblSubjects
        End Get
    End Property
    Private _tblSubjects As ObjectSet(Of tblSubject)

    Public ReadOnly Property tblPayScales() As ObjectSet(Of tblPayScale)
        Get
            If _tblPayScales Is Nothing Then
                ' The set name adds s to tblPayScale.
                _tblPayScales = MyBase.CreateObjectSet(Of tblPayScale)("tblPayScales")
            End If
            Return _tblPayScales
        End Get
    End Property
    Private _tblPayScales As ObjectSet(Of tblPayScale)

    Public ReadOnly Property tblOnlineApplicationLines() As ObjectSet(Of tblOnlineApplicationLine)
        Get
            If _tblOnlineApplicationLines Is Nothing Then
                ' The set for tblOnlineApplicationLine is created lazily.
                _tblOnlineApplicationLines = MyBase.CreateObjectSet(Of tblOnlineApplicationLine)("tblOnlineApplicationLines")
            End If
            Return _tblOnlineApplicationLines
        End Get
    End Property
    Private _tblOnlineApplicationLines As ObjectSet(Of tblOnlineApplicationLine)

    Public ReadOnly Property tblDebtorBillingAdjustments() As ObjectSet(Of tblDebtorBillingAdjustment)
        Get
            If _tblDebtorBillingAdjustments Is Nothing Then
                ' The set name adds s to tblDebtorBillingAdjustment.
                _tblDebtorBillingAdjustments = MyBase.CreateObjectSet(Of tblDebtorBillingAdjustment)("tblDebtorBillingAdjustments")
            End If
            Return _tblDebtorBillingAdjustments
        End Get
    End Property
    Private _tblDebtorBillingAdjustments As ObjectSet(Of tblDebtorBillingAdjustment)

    Public ReadOnly Property tblParameterPortals() As ObjectSet(Of tblParameterPortal)
        Get
            If _tblParameterPortals Is Nothing Then
                ' The set is cached in _tblParameterPortals.
                _tblParameterPortals = MyBase.CreateObjectSet(Of tblParameterPortal)("tblParameterPortals")
            End If
            Return _tblParameterPortals
        End Get
    End Property
    Private _tblParameterPortals As ObjectSet(Of tblParameterPortal)

    Public ReadOnly Property tblDLInvoiceLines() As ObjectSet(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                ' The set name adds s to tblDLInvoiceLine.
                _tblDLInvoiceLines = MyBase.CreateObjectSet(Of tblDLInvoiceLine)("tblDLInvoiceLines")
            End If
            Return _tblDLInvoiceLines
        End Get
    End Property
    Private _tblDLInvoiceLines As ObjectSet(Of tblDLInvoiceLine)

    Public ReadOnly Property tblResources() As ObjectSet(Of tblResource)
        Get
            If _tblResources Is Nothing Then
                ' tblResource objects read here start Unchanged in their trackers.
                _tblResources = MyBase.CreateObjectSet(Of tblResource)("tblResources")
            End If
            Return _tblResources
        End Get
    End Property
    Private _tblResources As ObjectSet(Of tblResource)

    Public ReadOnly Property vwActivityPlans() As ObjectSet(Of vwActivityPlan)
        Get
            If _vwActivityPlans Is Nothing Then
                ' The set name adds s to vwActivityPlan.
                _vwActivityPlans = MyBase.CreateObjectSet(Of vwActivityPlan)("vwActivityPlans")
            End If
            Return _vwActivityPlans
        End Get
    End Property
    Private _vwActivityPlans As ObjectSet(Of vwActivityPlan)

    Public ReadOnly Property tblTeacherPayClaims() As ObjectSet(Of tblTeacherPayClaim)
        Get
            If _tblTeacherPayClaims Is Nothing Then
                ' The set for tblTeacherPayClaim is resolved in the default container.
                _tblTeacherPayClaims = MyBase.CreateObjectSet(Of tblTeacherPayClaim)("tblTeacherPayClaims")
            End If
            Return _tblTeacherPayClaims
        End Get
    End Property
    Private _tblTeacherPayClaims As ObjectSet(Of tblTeacherPayClaim)

    Public ReadOnly Property tblUsers() As ObjectSet(Of tblUser)
        Get
            If _tblUsers Is Nothing Then
                ' The set is cached in _tblUsers.
                _tblUsers = MyBase.CreateObjectSet(Of tblUser)("tblUsers")
            End If
            Return _tblUsers
        End Get
    End Property
    Private _tblUsers As ObjectSet(Of tblUser)

    Public ReadOnly Property tblPublishErrors() As ObjectSet(Of tblPublishError)
        Get
            If _tblPublishErrors Is Nothing Then
                ' The set name adds s to tblPublishError; like every set here, a mismatch with the
                ' model throws on this first read.
                _tblPublishErrors = MyBase.CreateObjectSet(Of tblPublishError)("tblPublishErrors")
            End If
            ' This returns the cached set on every read after the first, for the life of the
            ' context.
            Return _tblPublishErrors
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until tblPublishErrors is first read, and is never reset afterwards on this
    ''' instance.
    ''' </summary>
    Private _tblPublishErrors As ObjectSet(Of tblPublishError)

#End Region

End Class

End Namespace
