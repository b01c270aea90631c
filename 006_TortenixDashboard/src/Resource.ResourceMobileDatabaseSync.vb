' Keeps a desktop copy of a mobile SQL Server Compact database in step with the server database.
' SyncMobileDatabase first pushes the changes queued in the mobile tblSyncQueue up to the server,
' where UpdateServerDatabase saves resources, hires, requirements, assignments and repairs, and
' the sent queue entries are then stamped. Only when that push leaves no message does it either
' rebuild the mobile database or pull the server's lists down, reconciling each mobile table with
' them by Guid key. Errors that stop a stage go into a Messages list and per-record save failures
' go into Warnings; both are handed to the completion delegate of the shared
' InitialiseDatabaseState, whose other delegates receive the status text and progress throughout.
' TestSync runs the same push steps on supplied test changes without touching the queue.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

Partial Public Class ResourceMobileDatabaseSync

    '--------------------------------------------------------------------------
    '
    '   Function   : SyncMobileDatabase
    '   Purpose    : synchronises data in the mobile database with the main database
    '                on the server. Synchornise from mobile to main first then
    '                from main to mobile. This will match any changes made on the
    '                server or web to the mobile device with the next sync.
    '
    '   Parameter(s): State - Initialise Database State
    '   Returns(s)  : None
    '
    Public Sub SyncMobileDatabase(ByVal state As frmResourceSync.InitialiseDatabaseState)

        ' Messages carries errors that halt a stage, and its count below decides whether the
        ' server-to-device step runs at all. Warnings carries per-record failures, which never
        ' block that step.
        Dim Messages As New List(Of String)
        Dim Warnings As New List(Of String)

        ' Device changes go up before anything comes down, so the lists pulled afterwards already
        ' hold the device's edits. A push that fails leaves its queue entries unstamped for the
        ' next run.
        SynchroniseMobileDatabaseChangesToServer(state, Messages, Warnings)

        'If there are no messages, initialise when an application update is required, otherwise update from server
        If Messages.Count = 0 Then
            ' A single message, for example the missing-database message, skips both the rebuild
            ' and the pull, so nothing on the device is rebuilt or overwritten in this run.
            If state.ApplicationUpdateRequired Then
                Dim Initialise As New ResourceMobileDatabaseInitialise
                ' When an application update is flagged, the rebuild takes the place of the
                ' incremental pull. It receives the same state and runs only after a push that
                ' produced no message.
                Initialise.InitialiseDatabase(state)
            Else
                ' Any pull error is added to the same Messages list that later goes to the
                ' completion delegate.
                SynchroniseServerChangesToMobileDatabase(state, Messages)
            End If
        End If

        'Add any warnings to the end of the response messages
        If Warnings.Count > 0 Then
            ' The blank entries and the heading set the warnings apart from the messages. With one
            ' message and two warnings, the list ends with six entries: the message, " ",
            ' "WARNINGS", " ", and the two warnings.
            Messages.Add(" ")
            Messages.Add("WARNINGS")
            Messages.Add(" ")
            Messages.AddRange(Warnings)
        End If

        'Complete Sync
        state.SyncCompleteDelegate.DynamicInvoke(False, False, Messages)


    End Sub

    ''' <summary>
    ''' Reads the changes waiting in the mobile database's tblSyncQueue (no SyncDate yet), pushes them
    ''' to the server through UpdateServerDatabase and stamps their queue entries as sent. A missing
    ''' mobile database or an error that stops the push is added to Messages; failed saves of single
    ''' records come back in Warnings.
    ''' </summary>
    Private Sub SynchroniseMobileDatabaseChangesToServer(ByVal State As frmResourceSync.InitialiseDatabaseState,
                                                         ByVal Messages As List(Of String),
                                                         ByVal Warnings As List(Of String))

        ' The file is checked before any connection is made, so the user gets a message that names
        ' the path and asks for a re-initialise. In that case the five lists stay empty and the
        ' push does not run.
        Dim dbPath As String = ResourceMobileShared.FilePath_Desktop_MobileDatabase
        If Not IO.File.Exists(dbPath) Then
            Messages.Add(String.Format("The mobile database '{0}' could not be found. Please re-initialise the mobile database.", dbPath))
            Exit Sub
        End If

        ' There is one list per queued table, and each item pairs a queue entry with the record as
        ' it is read now. A record queued twice, say added and then changed, gives two items with
        ' the same current values, so it is inserted and then updated with those values.
        Dim ResourceSyncItems As New List(Of ResourceSyncItem)
        Dim ResourceHireLoanAssignmentSyncItems As New List(Of ResourceHireLoanAssignmentSyncItem)
        Dim ResourceHireLoanRequirementSyncItems As New List(Of ResourceHireLoanRequirementSyncItem)
        Dim ResourceHireLoanSyncItems As New List(Of ResourceHireLoanSyncItem)
        Dim ResourceRepairSyncItems As New List(Of ResourceRepairSyncItem)

        Try
            ' One connection serves reading the queue, reading each record and stamping the
            ' entries, and it stays open while the server is being updated in between.
            Using cnn As New Microsoft.SqlServerCe.Client.SqlCeConnection(String.Format("Data Source={0}", dbPath))
                cnn.Open()

                ' The status delegate is invoked late bound, so it must be set. A Nothing delegate
                ' throws here, and the push ends with a message.
                State.SetStatustTextDelegate.DynamicInvoke("Reading Mobile Database Changes")
                Dim SyncQueues As List(Of SyncQueue) = GetCESyncQueue(cnn)

                ' Each queue entry names the table and key of a record added or changed on the
                ' device; the record is read as it stands now. A record no longer on the device has
                ' nothing to send.
                For Each Queue As SyncQueue In SyncQueues
                    ' Lower-casing makes the match ignore case, so "tblResource" and "TBLRESOURCE"
                    ' both select the first case. Entries that name any other table match no case
                    ' and add nothing, yet they are still stamped below.
                    Select Case Queue.TableName.ToLower
                        Case "tblresource"
                            Dim dto As dtoResourceSyncResource = GetCEResource(cnn, Queue.RecordID)
                            ' The queue entry travels with the record so that UpdateServerDatabase
                            ' can read its RowState and choose between an insert and an update.
                            If dto IsNot Nothing Then ResourceSyncItems.Add(New ResourceSyncItem With {.SyncQueue = Queue, .dtoResourceSyncResource = dto})
                        Case "tblresourcehireloan"
                            Dim dto As dtoResourceSyncResourceHireLoan = GetCEResourceHireLoan(cnn, Queue.RecordID)
                            If dto IsNot Nothing Then ResourceHireLoanSyncItems.Add(New ResourceHireLoanSyncItem With {.SyncQueue = Queue, .dtoResourceSyncResourceHireLoan = dto})
                        Case "tblresourcehireloanrequirement"
                            Dim dto As dtoResourceSyncResourceHireLoanRequirement = GetCEResourceHireLoanRequirement(cnn, Queue.RecordID)
                            If dto IsNot Nothing Then ResourceHireLoanRequirementSyncItems.Add(New ResourceHireLoanRequirementSyncItem With {.SyncQueue = Queue, .dtoResourceSyncResourceHireLoanRequirement = dto})
                        Case "tblresourcehireloanassignment"
                            Dim dto As dtoResourceSyncResourceHireLoanAssignment = GetCEResourceHireLoanAssignment(cnn, Queue.RecordID)
                            If dto IsNot Nothing Then ResourceHireLoanAssignmentSyncItems.Add(New ResourceHireLoanAssignmentSyncItem With {.SyncQueue = Queue, .dtoResourceSyncResourceHireLoanAssignment = dto})
                        Case "tblresourcerepair"
                            Dim dto As dtoResourceSyncResourceRepair = GetCEResourceRepair(cnn, Queue.RecordID)
                            If dto IsNot Nothing Then ResourceRepairSyncItems.Add(New ResourceRepairSyncItem With {.SyncQueue = Queue, .dtoResourceSyncResourceRepair = dto})
                    End Select
                Next

                ' Per-record save failures come back through Warnings and do not stop the stamping
                ' below. Any exception that escapes skips the stamping, so every entry read stays
                ' unsent.
                UpdateServerDatabase(State _
                                   , ResourceSyncItems _
                                   , ResourceHireLoanSyncItems _
                                   , ResourceHireLoanRequirementSyncItems _
                                   , ResourceHireLoanAssignmentSyncItems _
                                   , ResourceRepairSyncItems _
                                   , Warnings)

                ' The push has run through: every entry read is stamped, so it is not sent again.
                For Each Queue As SyncQueue In SyncQueues
                    ' Stamping also covers entries whose records were gone, whose tables matched
                    ' no case and whose saves ended as warnings. Because the loop stamps entry by
                    ' entry, an error partway through leaves the earlier entries stamped and the
                    ' rest unsent.
                    UpdateCESyncQueue(cnn, Queue.SyncQueue)
                Next
            End Using

        Catch ex As Exception
            ' A message here makes Messages non-empty, so SyncMobileDatabase neither rebuilds nor
            ' pulls in this run.
            Messages.Add(String.Format("An Error has occurred during 'Updating Server Database'; [{0}]", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' The queue entries of the mobile database not yet sent, in the order they were made.
    ''' </summary>
    Private Function GetCESyncQueue(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection) As List(Of SyncQueue)
        Dim ret As New List(Of SyncQueue)
        ' Rows that have a SyncDate were already sent and are filtered out. Ordering by the
        ' SyncQueue number keeps the entries in queue order, so an Added entry comes before a
        ' later Modified entry for the same record.
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select SyncQueue, TableName, RecordID, RowState from tblSyncQueue where SyncDate is null order by SyncQueue", cnn)
            Using rdr As Microsoft.SqlServerCe.Client.SqlCeDataReader = cmd.ExecuteReader()
                Do While rdr.Read()
                    ' The casts expect no NULLs. A NULL TableName or RecordID makes CStr or CType
                    ' throw; the caller turns that into a message, and no entry is stamped.
                    ' RowState holds the numeric DataRowState value that is later compared with
                    ' Added and Modified.
                    ret.Add(New SyncQueue With {.SyncQueue = CInt(rdr("SyncQueue")),
                                                .TableName = CStr(rdr("TableName")),
                                                .RecordID = CType(rdr("RecordID"), Guid),
                                                .RowState = CInt(rdr("RowState"))})
                Loop
            End Using
        End Using
        ' An empty queue gives an empty list. The push then runs with five empty lists and only
        ' sets the status text and a progress maximum of zero for each section.
        Return ret
    End Function

    ''' <summary>
    ''' Brings the mobile tables into line with the server's lists: records the device has and the
    ''' server has are updated, records only the server has are inserted, and records only the
    ''' device has are deleted (hires and resources are kept, as no delete is written for them).
    ''' Parents are written before the records that refer to them. An error stops the pass and is
    ''' added to Messages.
    ''' </summary>
    Private Sub SynchroniseServerChangesToMobileDatabase(ByVal State As frmResourceSync.InitialiseDatabaseState,
                                                         ByVal Messages As List(Of String))

        ' The prefix is both the status text and the name used in the error message, so a failure
        ' reads "An Error has occurred during 'Updating Mobile Database'; [...]".
        Dim StatusPrefix As String = "Updating Mobile Database"
        ' The delegates are held as plain [Delegate] and called through DynamicInvoke, so their
        ' argument types are checked only at run time. A mismatch or a Nothing delegate throws and
        ' becomes a message.
        Dim dText As [Delegate] = State.SetStatustTextDelegate
        Dim dMaximum As [Delegate] = State.SetProgressMaximumDelegate
        Dim dValue As [Delegate] = State.SetProgressValueDelegate
        Dim dbPath As String = ResourceMobileShared.FilePath_Desktop_MobileDatabase

        Try
            ' A single connection is used for every table's key read and writes. The server proxy
            ' lives inside it, so both are disposed when the pass ends or fails.
            Using cnn As New Microsoft.SqlServerCe.Client.SqlCeConnection(String.Format("Data Source={0}", dbPath))
                cnn.Open()
                ' Common.ConnectionKey selects the server connection for the proxy. Each Get call
                ' below returns the list that one mobile table is matched against.
                Using Proxy As New ResourceSync(Common.ConnectionKey)

                    dText.DynamicInvoke(StatusPrefix)

                    ' Every table goes through the same three steps built from two key sets. With
                    ' device keys {A, B} and server rows {B, C}: Except gives {A}, which is
                    ' deleted; B is on both sides and is updated from the server row; C is only on
                    ' the server and is inserted. Keys is read once per table before any write, so
                    ' all three sets come from the same snapshot.
                    Dim Repairers As List(Of dtoResourceSyncRepairer) = Proxy.GetRepairers()
                    Dim Keys As List(Of Guid) = GetCEKeys(cnn, "tblRepairer", "RepairerId")
                    ' Except also drops repeated keys, so each surplus device key is passed only
                    ' once.
                    DeleteRepairers(cnn, Keys.Except(Repairers.Select(Function(r) r.RepairerId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    ' Keys.Contains scans the list, so each filter costs server rows times device
                    ' rows comparisons. With 2,000 rows on each side, that is up to four million
                    ' comparisons per filter.
                    UpdateRepairers(cnn, Repairers.Where(Function(r) Keys.Contains(r.RepairerId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertRepairers(cnn, Repairers.Where(Function(r) Not Keys.Contains(r.RepairerId)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    Dim Schools As List(Of dtoResourceSyncSchool) = Proxy.GetSchools()
                    ' Keys is reused, but GetCEKeys reads the table again, so each table's sets
                    ' reflect the device as it stands at that point.
                    Keys = GetCEKeys(cnn, "tblSchool", "SchoolId")
                    DeleteSchools(cnn, Keys.Except(Schools.Select(Function(r) r.SchoolId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateSchools(cnn, Schools.Where(Function(r) Keys.Contains(r.SchoolId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertSchools(cnn, Schools.Where(Function(r) Not Keys.Contains(r.SchoolId)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    Dim Teachers As List(Of dtoResourceSyncTeacher) = Proxy.GetTeachers()
                    Keys = GetCEKeys(cnn, "tblTeacher", "TeacherId")
                    DeleteTeachers(cnn, Keys.Except(Teachers.Select(Function(r) r.TeacherId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateTeachers(cnn, Teachers.Where(Function(r) Keys.Contains(r.TeacherId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertTeachers(cnn, Teachers.Where(Function(r) Not Keys.Contains(r.TeacherId)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    Dim Locations As List(Of dtoResourceSyncResourceLocation) = Proxy.GetResourceLocations()
                    ' GetCEKeys casts every key to Guid, so each key column named here, including
                    ' ResourceLocation and ResourceType, must hold Guid values or the pass throws.
                    Keys = GetCEKeys(cnn, "tblResourceLocation", "ResourceLocation")
                    DeleteResourceLocations(cnn, Keys.Except(Locations.Select(Function(r) r.ResourceLocation)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateResourceLocations(cnn, Locations.Where(Function(r) Keys.Contains(r.ResourceLocation)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceLocations(cnn, Locations.Where(Function(r) Not Keys.Contains(r.ResourceLocation)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    Dim ResourceTypes As List(Of dtoResourceSyncResourceType) = Proxy.GetResourceTypes()
                    Keys = GetCEKeys(cnn, "tblResourceType", "ResourceType")
                    DeleteResourceTypes(cnn, Keys.Except(ResourceTypes.Select(Function(r) r.ResourceType)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateResourceTypes(cnn, ResourceTypes.Where(Function(r) Keys.Contains(r.ResourceType)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceTypes(cnn, ResourceTypes.Where(Function(r) Not Keys.Contains(r.ResourceType)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    ' Resources come after locations and types, which a resource refers to through
                    ' its ResourceLocation and ResourceType fields.
                    Dim Resources As List(Of dtoResourceSyncResource) = Proxy.GetResources()
                    Keys = GetCEKeys(cnn, "tblResource", "ResourceId")
                    UpdateResources(cnn, Resources.Where(Function(r) Keys.Contains(r.ResourceId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResources(cnn, Resources.Where(Function(r) Not Keys.Contains(r.ResourceId)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    Dim Hires As List(Of dtoResourceSyncResourceHireLoan) = Proxy.GetResourceHireLoans()
                    Keys = GetCEKeys(cnn, "tblResourceHireLoan", "HireId")
                    UpdateResourceHireLoans(cnn, Hires.Where(Function(r) Keys.Contains(r.HireId)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceHireLoans(cnn, Hires.Where(Function(r) Not Keys.Contains(r.HireId)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    ' Requirements carry a HireID, so they are handled after the hires they belong
                    ' to.
                    Dim Requirements As List(Of dtoResourceSyncResourceHireLoanRequirement) = Proxy.GetResourceHireLoanRequirements()
                    Keys = GetCEKeys(cnn, "tblResourceHireLoanRequirement", "ResourceHireLoanRequirement")
                    DeleteResourceHireLoanRequirements(cnn, Keys.Except(Requirements.Select(Function(r) r.ResourceHireLoanRequirement)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateResourceHireLoanRequirements(cnn, Requirements.Where(Function(r) Keys.Contains(r.ResourceHireLoanRequirement)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceHireLoanRequirements(cnn, Requirements.Where(Function(r) Not Keys.Contains(r.ResourceHireLoanRequirement)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    ' Assignments refer to a requirement and a resource, and both are written
                    ' earlier in this pass.
                    Dim Assignments As List(Of dtoResourceSyncResourceHireLoanAssignment) = Proxy.GetResourceHireLoanAssignments()
                    Keys = GetCEKeys(cnn, "tblResourceHireLoanAssignment", "ResourceHireLoanAssignment")
                    DeleteResourceHireLoanAssignments(cnn, Keys.Except(Assignments.Select(Function(r) r.ResourceHireLoanAssignment)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateResourceHireLoanAssignments(cnn, Assignments.Where(Function(r) Keys.Contains(r.ResourceHireLoanAssignment)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceHireLoanAssignments(cnn, Assignments.Where(Function(r) Not Keys.Contains(r.ResourceHireLoanAssignment)).ToList, StatusPrefix, dText, dMaximum, dValue)

                    ' Repairs refer to a resource and, optionally, a repairer; repairers are the
                    ' first table written.
                    Dim Repairs As List(Of dtoResourceSyncResourceRepair) = Proxy.GetResourceRepairs()
                    Keys = GetCEKeys(cnn, "tblResourceRepair", "ResourceRepairID")
                    DeleteResourceRepairs(cnn, Keys.Except(Repairs.Select(Function(r) r.ResourceRepairID)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    UpdateResourceRepairs(cnn, Repairs.Where(Function(r) Keys.Contains(r.ResourceRepairID)).ToList, StatusPrefix, dText, dMaximum, dValue)
                    InsertResourceRepairs(cnn, Repairs.Where(Function(r) Not Keys.Contains(r.ResourceRepairID)).ToList, StatusPrefix, dText, dMaximum, dValue)

                End Using
            End Using

            ' The bar is reset and the completion text shown only after every table has gone
            ' through and the connection and proxy are disposed. After an error, the bar stays
            ' where it stopped.
            dValue.DynamicInvoke(0)
            dMaximum.DynamicInvoke(0)
            dText.DynamicInvoke("Synchronisation Complete.")

        Catch ex As Exception
            Messages.Add(String.Format("An Error has occurred during '{0}'; [{1}]", StatusPrefix, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' The keys of every row of a mobile table.
    ''' </summary>
    Private Function GetCEKeys(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, TableName As String, KeyColumn As String) As List(Of Guid)
        Dim ret As New List(Of Guid)
        ' The names go into square brackets, so names with spaces or reserved words still work. In
        ' this file they come from literals, never from data.
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand(String.Format("select [{0}] from [{1}]", KeyColumn, TableName), cnn)
            Using rdr As Microsoft.SqlServerCe.Client.SqlCeDataReader = cmd.ExecuteReader()
                Do While rdr.Read()
                    ' Column 0 is the key just selected. A NULL key throws on the Guid cast and
                    ' ends the whole pull with a message.
                    ret.Add(CType(rdr(0), Guid))
                Loop
            End Using
        End Using
        ' An empty table gives an empty list, which turns every server row for that table into an
        ' insert.
        Return ret
    End Function

#Region "Test Sync"

    ''' <summary>
    ''' Runs the push steps of UpdateServerDatabase on changes supplied by GetTestMobileChanges
    ''' rather than read from tblSyncQueue, using a state built from the arguments. It stamps
    ''' nothing, pulls nothing and calls no completion delegate, and its warnings stay in a local
    ''' list. Exceptions are not caught here and reach the caller.
    ''' </summary>
    Public Sub TestSync(ByVal UpdateContext As UpdateContext,
                        ByVal SetProgressMaximumDelegate As dsetProgressMaximum,
                        ByVal SetProgressValueDelegate As dsetProgressValue,
                        ByVal SetStatustTextDelegate As dSetProgressText)

        ' Only the fields the push steps read are set. The three progress delegates must not be
        ' Nothing, because every section calls them.
        Dim State As New frmResourceSync.InitialiseDatabaseState
        State.UpdateContext = UpdateContext
        State.SetProgressMaximumDelegate = SetProgressMaximumDelegate
        State.SetProgressValueDelegate = SetProgressValueDelegate
        State.SetStatustTextDelegate = SetStatustTextDelegate
        ' SyncCompleteDelegate can be Nothing here because this path never invokes it.
        State.SyncCompleteDelegate = Nothing
        State.ApplicationUpdateRequired = False

        Dim Warnings As New List(Of String)
        Dim CurrentProcess As String = ""

        Dim ResourceSyncItems As New List(Of ResourceSyncItem)
        Dim ResourceHireLoanAssignmentSyncItems As New List(Of ResourceHireLoanAssignmentSyncItem)
        Dim ResourceHireLoanRequirementSyncItems As New List(Of ResourceHireLoanRequirementSyncItem)
        Dim ResourceHireLoanSyncItems As New List(Of ResourceHireLoanSyncItem)
        Dim ResourceRepairSyncItems As New List(Of ResourceRepairSyncItem)

        ' GetTestMobileChanges fills the five lists in place. Its argument order puts assignments
        ' before requirements and hires, unlike the push order below.
        Me.GetTestMobileChanges(ResourceSyncItems _
                              , ResourceHireLoanAssignmentSyncItems _
                              , ResourceHireLoanRequirementSyncItems _
                              , ResourceHireLoanSyncItems _
                              , ResourceRepairSyncItems _
                              , State.SetProgressMaximumDelegate _
                              , State.SetProgressValueDelegate _
                              , State.SetStatustTextDelegate)

        'Items
        CurrentProcess = "Updating Server Database"
        ' From here the steps are the same as in UpdateServerDatabase, section by section, and the
        ' comments there explain each one.
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceSyncItems.Count)

        Dim ResourceProgressValue As Integer = 0
        For Each SyncItem As ResourceSyncItem In ResourceSyncItems

            ResourceProgressValue += 1

            State.SetProgressValueDelegate.DynamicInvoke(ResourceProgressValue)
            State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resources ({1}/{2})", CurrentProcess, ResourceProgressValue, ResourceSyncItems.Count))

            ' Only Added and Modified are handled. An item with any other RowState is counted in
            ' the progress but saved nowhere.
            Select Case SyncItem.SyncQueue.RowState

                Case DataRowState.Added

                    Dim tblResource As New tblResource
                    With SyncItem.dtoResourceSyncResource
                        tblResource.Barcode = .Barcode
                        tblResource.DateLastStockTake = .DateLastStockTake
                        tblResource.DateLastTested = .DateLastTested
                        tblResource.DisposedOfDate = .DisposedOfDate
                        tblResource.DisposedOfReason = .DisposedOfReason
                        tblResource.RefID = .RefID
                        tblResource.ResourceLocation = .ResourceLocation
                        tblResource.ResourceStatus = CInt(.ResourceStatus)
                        tblResource.ResourceType = .ResourceType
                        tblResource.SerialNo = .SerialNo
                        tblResource.ResourceID = .ResourceId
                        tblResource.Notes = .Notes
                    End With

                    tblResource.ChangeTracker.State = ObjectState.Added

                    Try
                        Using daResource As New Resource(Common.ConnectionKey)
                            daResource.UpdateResource(State.UpdateContext, tblResource)
                        End Using
                    Catch ex As Exception
                        Warnings.Add(String.Format("{0} Creating Resource with REFID:{1} [{2}] Failed with Error {3}", CurrentProcess,
                                                    SyncItem.dtoResourceSyncResource.RefID,
                                                    SyncItem.dtoResourceSyncResource.ResourceId.ToString("D"),
                                                    ex.Message))
                    End Try
                Case DataRowState.Modified

                    ' The server's copy is fetched first and then overwritten, so fields the
                    ' device does not send keep their server values.
                    Dim tblResource As tblResource
                    Using daResource As New Resource(Common.ConnectionKey)
                        tblResource = daResource.GetResource(SyncItem.dtoResourceSyncResource.ResourceId)
                    End Using

                    If tblResource Is Nothing Then
                        Warnings.Add(String.Format("{0} Resource with REFID:{1} [{2}] could not be found in the server database",
                                                    CurrentProcess,
                                                    SyncItem.dtoResourceSyncResource.RefID,
                                                    SyncItem.dtoResourceSyncResource.ResourceId.ToString("D")))
                    Else
                        With SyncItem.dtoResourceSyncResource
                            tblResource.Barcode = .Barcode
                            tblResource.DateLastStockTake = .DateLastStockTake
                            tblResource.DateLastTested = .DateLastTested
                            tblResource.DisposedOfDate = .DisposedOfDate
                            tblResource.DisposedOfReason = .DisposedOfReason
                            tblResource.RefID = .RefID
                            tblResource.ResourceLocation = .ResourceLocation
                            tblResource.ResourceStatus = CInt(.ResourceStatus)
                            tblResource.ResourceType = .ResourceType
                            tblResource.SerialNo = .SerialNo
                            tblResource.Notes = .Notes
                        End With

                        tblResource.ChangeTracker.State = ObjectState.Modified

                        Try
                            Using daResource As New Resource(Common.ConnectionKey)
                                daResource.UpdateResource(State.UpdateContext, tblResource)
                            End Using
                        Catch ex As Exception
                            Warnings.Add(String.Format("{0} Updating Resource with REFID:{1} [{2}] Failed with Error {3}", CurrentProcess,
                                                        SyncItem.dtoResourceSyncResource.RefID,
                                                        SyncItem.dtoResourceSyncResource.ResourceId.ToString("D"),
                                                        ex.Message))
                        End Try
                    End If
            End Select
        Next

        'Loan and Hire
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanSyncItems.Count)

        Dim HireProgressValue As Integer = 0
        For Each SyncItem As ResourceHireLoanSyncItem In ResourceHireLoanSyncItems
            Try
                HireProgressValue += 1
                State.SetProgressValueDelegate.DynamicInvoke(HireProgressValue)
                State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Hires ({1}/{2})", CurrentProcess, HireProgressValue, ResourceHireLoanSyncItems.Count))

                Dim SchoolName As String = ""

                ' HireType decides which contact table must hold ContactId: "S" and "X" check
                ' schools, "C" centres and "T" teachers. Any other type skips the check and goes
                ' straight to the save.
                If SyncItem.dtoResourceSyncResourceHireLoan.HireType = "S" _
                        OrElse SyncItem.dtoResourceSyncResourceHireLoan.HireType = "X" Then

                    Dim tblSchool As New tblSchool
                    Using daSchool As New School(Common.ConnectionKey)
                        tblSchool = daSchool.GetSchool(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblSchool Is Nothing Then
                        Warnings.Add(String.Format("{0} School: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If

                ElseIf SyncItem.dtoResourceSyncResourceHireLoan.HireType = "C" Then

                    Dim tblCentre As tblCentre
                    Using daCentre As New Centre(Common.ConnectionKey)
                        tblCentre = daCentre.GetCentre(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblCentre Is Nothing Then
                        Warnings.Add(String.Format("{0} Centre: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If

                ElseIf SyncItem.dtoResourceSyncResourceHireLoan.HireType = "T" Then
                    Dim tblTeacher As New tblTeacher
                    Using oTeacher As New Teacher(Common.ConnectionKey)
                        tblTeacher = oTeacher.GetTeacher(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblTeacher Is Nothing Then
                        Warnings.Add(String.Format("{0} Teacher: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If
                End If

                Select Case SyncItem.SyncQueue.RowState

                    Case DataRowState.Added

                        Dim tblResourceHireLoan As New tblResourceHireLoan
                        With SyncItem.dtoResourceSyncResourceHireLoan
                            tblResourceHireLoan.ContactID = .ContactId
                            tblResourceHireLoan.HireID = .HireId
                            tblResourceHireLoan.DateHireAgreementEnds = .DateHireAgreementEnds
                            tblResourceHireLoan.DateOfAgreement = .DateOfAgreement
                            tblResourceHireLoan.DateSignedHireAgreement = .DateSignedHireAgreement
                            tblResourceHireLoan.HireNotes = .HireNotes
                            tblResourceHireLoan.HireType = .HireType
                            tblResourceHireLoan.IsHire = .IsHire
                        End With

                        tblResourceHireLoan.StartTrackingAll()

                        Try
                            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                                daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                            End Using
                        Catch ex As Exception
                            Warnings.Add(String.Format("{0} Updating Resource Hire for: {1} Failed with Error: {2}", CurrentProcess, SchoolName, ex.Message))
                        End Try

                    Case DataRowState.Modified

                        Dim tblResourceHireLoan As tblResourceHireLoan
                        Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                            tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoan(
                            SyncItem.dtoResourceSyncResourceHireLoan.HireId)
                        End Using

                        If tblResourceHireLoan Is Nothing Then
                        Else
                            tblResourceHireLoan.StartTrackingAll()

                            With SyncItem.dtoResourceSyncResourceHireLoan
                                tblResourceHireLoan.ContactID = .ContactId
                                tblResourceHireLoan.DateHireAgreementEnds = .DateHireAgreementEnds
                                tblResourceHireLoan.DateOfAgreement = .DateOfAgreement
                                tblResourceHireLoan.DateSignedHireAgreement = .DateSignedHireAgreement
                                tblResourceHireLoan.HireNotes = .HireNotes
                                tblResourceHireLoan.HireType = .HireType
                            End With

                            Try
                                Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                                    daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                End Using
                            Catch ex As Exception
                                Warnings.Add(String.Format("{0} Updating Resource Hire for: {1} Failed with Error: {2}", CurrentProcess, SchoolName, ex.Message))
                            End Try
                        End If
                End Select

            Catch ex As Exception
                Throw
            End Try
        Next

        'Loan and Hire Requirements
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanRequirementSyncItems.Count)

        Dim ProgressValue As Integer = 0

        ' The Resource data access opened here stays open through the assignment and repair
        ' sections, which use it for their resource lookups.
        Using daResource As New Resource(Common.ConnectionKey)
            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)

                For Each SyncItem As ResourceHireLoanRequirementSyncItem In ResourceHireLoanRequirementSyncItems


                    ProgressValue += 1
                    State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                    State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Requirements ({1}/{2})", CurrentProcess, ProgressValue, ResourceHireLoanRequirementSyncItems.Count))

                    Select Case SyncItem.SyncQueue.RowState

                        Case DataRowState.Added

                            Dim tblResourceHireLoanRequirement As New tblResourceHireLoanRequirement
                            With SyncItem.dtoResourceSyncResourceHireLoanRequirement
                                tblResourceHireLoanRequirement.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                tblResourceHireLoanRequirement.HireID = .HireID
                                tblResourceHireLoanRequirement.ResourceType = .ResourceType
                                tblResourceHireLoanRequirement.Quantity = .Quantity
                            End With

                            Dim tblResourceHireLoan As tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoan(tblResourceHireLoanRequirement.HireID)
                            If tblResourceHireLoan Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Record for Requirement with ID:{1} could not be found in the server database", CurrentProcess, tblResourceHireLoanRequirement.ResourceHireLoanRequirement))
                            Else
                                tblResourceHireLoan.StartTrackingAll()
                                tblResourceHireLoan.tblResourceHireLoanRequirements.Add(tblResourceHireLoanRequirement)

                                Try
                                    daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Requirement for Hire: {1} Failed with Error: {2}", CurrentProcess, tblResourceHireLoan.HireID, ex.Message))
                                End Try
                            End If

                        Case DataRowState.Modified

                            Dim tblResourceHireLoan As tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoanByRequirement(SyncItem.dtoResourceSyncResourceHireLoanRequirement.ResourceHireLoanRequirement)

                            If tblResourceHireLoan Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Record could not be found in the server database", CurrentProcess))
                            Else
                                tblResourceHireLoan.StartTrackingAll()

                                Dim tblResourceHireLoanRequirement As tblResourceHireLoanRequirement = tblResourceHireLoan.tblResourceHireLoanRequirements.SingleOrDefault(Function(hlr) hlr.ResourceHireLoanRequirement = SyncItem.dtoResourceSyncResourceHireLoanRequirement.ResourceHireLoanRequirement)

                                If tblResourceHireLoanRequirement Is Nothing Then
                                    Warnings.Add(String.Format("{0} Hire Requirement Record for Hire:{1} could not be found in the server database", CurrentProcess, tblResourceHireLoan.HireID))
                                Else
                                    With SyncItem.dtoResourceSyncResourceHireLoanRequirement
                                        tblResourceHireLoanRequirement.HireID = .HireID
                                        tblResourceHireLoanRequirement.ResourceType = .ResourceType
                                        tblResourceHireLoanRequirement.Quantity = .Quantity
                                    End With

                                    Try
                                        daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                    Catch ex As Exception
                                        Warnings.Add(String.Format("{0} Updating Resource Requirement for Hire: {1} Failed with Error: {2}", CurrentProcess, tblResourceHireLoan.HireID, ex.Message))
                                    End Try
                                End If
                            End If
                    End Select
                Next
            End Using

            'Hire Processing
            State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
            State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanAssignmentSyncItems.Count)
            ProgressValue = 0

            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                For Each SyncItem As ResourceHireLoanAssignmentSyncItem In ResourceHireLoanAssignmentSyncItems
                    Dim mSyncItem = SyncItem

                    ProgressValue += 1

                    State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                    State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Assignments ({1}/{2})", CurrentProcess, ProgressValue, ResourceHireLoanAssignmentSyncItems.Count))

                    ' When the server does not have the resource, the assignment is skipped
                    ' without a warning.
                    Dim tblResource As tblResource = daResource.GetResource(mSyncItem.dtoResourceSyncResourceHireLoanAssignment.ResourceId)

                    If tblResource Is Nothing Then
                        Continue For
                    End If

                    Select Case mSyncItem.SyncQueue.RowState

                        Case DataRowState.Added

                            Dim tblResourceHireLoanAssignment As New tblResourceHireLoanAssignment
                            With mSyncItem.dtoResourceSyncResourceHireLoanAssignment
                                tblResourceHireLoanAssignment.DateProvided = .DateProvided
                                tblResourceHireLoanAssignment.DateReturned = .DateReturned
                                tblResourceHireLoanAssignment.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                tblResourceHireLoanAssignment.ResourceID = .ResourceId
                                tblResourceHireLoanAssignment.ResourceHireLoanAssignment = .ResourceHireLoanAssignment
                            End With

                            Try
                                daResourceHireLoan.UpdateResourceHireLoanAssignment(State.UpdateContext, tblResourceHireLoanAssignment)
                            Catch ex As Exception
                                Warnings.Add(String.Format("{0} Updating Resource Assignment for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                            End Try

                        Case DataRowState.Modified

                            Dim tblResourceHireLoanAssignment As tblResourceHireLoanAssignment
                            tblResourceHireLoanAssignment = daResourceHireLoan.GetResourceHireLoanAssignment(mSyncItem.dtoResourceSyncResourceHireLoanAssignment.ResourceHireLoanAssignment)

                            If tblResourceHireLoanAssignment Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Assignment Record for Resource with REFID:{1} could not be found in the server database", CurrentProcess, tblResource.RefID))
                            Else
                                With mSyncItem.dtoResourceSyncResourceHireLoanAssignment
                                    tblResourceHireLoanAssignment.DateProvided = .DateProvided
                                    tblResourceHireLoanAssignment.DateReturned = .DateReturned
                                    tblResourceHireLoanAssignment.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                    tblResourceHireLoanAssignment.ResourceID = .ResourceId
                                End With

                                Try
                                    daResourceHireLoan.UpdateResourceHireLoanAssignment(State.UpdateContext, tblResourceHireLoanAssignment)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Assignment for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                End Try
                            End If
                    End Select
                Next
            End Using

            State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
            State.SetProgressMaximumDelegate.DynamicInvoke(ResourceRepairSyncItems.Count)
            ProgressValue = 0

            'Repairs
            Using daResourceRepairs As New ResourceRepairs(Common.ConnectionKey)
                For Each SyncItem As ResourceRepairSyncItem In ResourceRepairSyncItems
                    Try
                        Dim mSyncItem = SyncItem

                        ProgressValue += 1

                        State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                        State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Assignments ({1}/{2})", CurrentProcess, ProgressValue, ResourceRepairSyncItems.Count))

                        Dim tblResource As tblResource = daResource.GetResource(mSyncItem.dtoResourceSyncResourceRepair.ResourceID)
                        Dim tblRepairer As tblRepairer = Nothing
                        ' RepairerID is nullable, and the repairer is looked up only when it has a
                        ' value.
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing Then
                            tblRepairer = daResourceRepairs.GetRepairer(mSyncItem.dtoResourceSyncResourceRepair.RepairerID.Value)
                        End If

                        If tblResource Is Nothing Then
                            Continue For
                        End If

                        ' A repairer that is named but not on the server skips the repair without
                        ' a warning, just as a missing resource does.
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing AndAlso tblRepairer Is Nothing Then
                            Continue For
                        End If

                        Select Case mSyncItem.SyncQueue.RowState

                            Case DataRowState.Added

                                Dim tblResourceRepair As New tblResourceRepair
                                tblResourceRepair.StartTrackingAll()

                                With mSyncItem.dtoResourceSyncResourceRepair
                                    tblResourceRepair.CostOfRepair = .CostOfRepair
                                    tblResourceRepair.Notes = .Notes
                                    tblResourceRepair.RepairerID = .RepairerID
                                    tblResourceRepair.ResourceID = .ResourceID
                                    tblResourceRepair.ReturnedFromRepair = .ReturnedFromRepair
                                    tblResourceRepair.SentToRepair = .SentToRepair
                                    tblResourceRepair.ResourceRepairID = .ResourceRepairID
                                End With

                                Try
                                    daResourceRepairs.UpdateResourceRepair(State.UpdateContext, tblResourceRepair)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Repair for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                End Try

                            Case DataRowState.Modified

                                Dim tblResourceRepair As tblResourceRepair = daResourceRepairs.GetResourceRepair(mSyncItem.dtoResourceSyncResourceRepair.ResourceRepairID)

                                If tblResourceRepair Is Nothing Then
                                    Warnings.Add(String.Format("{0} Resource Repair Record for Resource with REFID:{1} could not be found in the server database", CurrentProcess, tblResource.RefID))
                                Else
                                    With mSyncItem.dtoResourceSyncResourceRepair
                                        tblResourceRepair.CostOfRepair = .CostOfRepair
                                        tblResourceRepair.Notes = .Notes
                                        tblResourceRepair.RepairerID = .RepairerID
                                        tblResourceRepair.ResourceID = .ResourceID
                                        tblResourceRepair.ReturnedFromRepair = .ReturnedFromRepair
                                        tblResourceRepair.SentToRepair = .SentToRepair
                                    End With


                                    Try
                                        daResourceRepairs.UpdateResourceRepair(State.UpdateContext, tblResourceRepair)
                                    Catch ex As Exception
                                        Warnings.Add(String.Format("{0} Updating Resource Repair for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                    End Try
                                End If
                        End Select
                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Pushes mobile changes to the server in this order: resources, hires, requirements,
    ''' assignments, repairs. Parents go first because later sections look up their resource or hire
    ''' on the server. Each section reports progress through the state's delegates, so none of them
    ''' may be Nothing. Failed saves are added to Warnings; any other error is thrown.
    ''' </summary>
    Private Sub UpdateServerDatabase(ByVal State As frmResourceSync.InitialiseDatabaseState,
                                     ByVal ResourceSyncItems As List(Of ResourceSyncItem),
                                     ByVal ResourceHireLoanSyncItems As List(Of ResourceHireLoanSyncItem),
                                     ByVal ResourceHireLoanRequirementSyncItems As List(Of ResourceHireLoanRequirementSyncItem),
                                     ByVal ResourceHireLoanAssignmentSyncItems As List(Of ResourceHireLoanAssignmentSyncItem),
                                     ByVal ResourceRepairSyncItems As List(Of ResourceRepairSyncItem),
                                     ByVal Warnings As List(Of String))

        ' CurrentProcess starts every status line and warning. It is set once and never changes,
        ' so all sections report under "Updating Server Database".
        Dim CurrentProcess As String = ""

        'Items
        CurrentProcess = "Updating Server Database"
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        ' Each section sets the progress maximum to its own item count and counts from 1, so the
        ' bar restarts for each section. With three resources, the text runs from "Updating Server
        ' Database Updating Resources (1/3)" to "(3/3)".
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceSyncItems.Count)

        Dim ResourceProgressValue As Integer = 0
        For Each SyncItem As ResourceSyncItem In ResourceSyncItems

            ResourceProgressValue += 1

            State.SetProgressValueDelegate.DynamicInvoke(ResourceProgressValue)
            State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resources ({1}/{2})", CurrentProcess, ResourceProgressValue, ResourceSyncItems.Count))

            ' The queue entry's RowState picks the branch. Only Added and Modified are handled, so
            ' an item with any other state is counted but not saved.
            Select Case SyncItem.SyncQueue.RowState

                Case DataRowState.Added

                    ' The device's ResourceID is copied, so the server row keeps the Guid the
                    ' device uses. Later assignments and repairs in this push find the resource by
                    ' that key.
                    Dim tblResource As New tblResource
                    With SyncItem.dtoResourceSyncResource
                        tblResource.Barcode = .Barcode
                        tblResource.DateLastStockTake = .DateLastStockTake
                        tblResource.DateLastTested = .DateLastTested
                        tblResource.DisposedOfDate = .DisposedOfDate
                        tblResource.DisposedOfReason = .DisposedOfReason
                        tblResource.RefID = .RefID
                        tblResource.ResourceLocation = .ResourceLocation
                        ' This conversion sits outside the Try, so a value that CInt cannot
                        ' convert ends the whole push instead of adding a warning.
                        tblResource.ResourceStatus = CInt(.ResourceStatus)
                        tblResource.ResourceType = .ResourceType
                        tblResource.SerialNo = .SerialNo
                        tblResource.ResourceID = .ResourceId
                        tblResource.Notes = .Notes
                    End With

                    ' The tracker state set by hand is what separates this insert from the
                    ' Modified branch, which passes the same entity type to the same
                    ' UpdateResource call.
                    tblResource.ChangeTracker.State = ObjectState.Added

                    Try
                        ' A new Resource data access is made and disposed for each save, and only
                        ' the save is inside the Try. A failure becomes a warning naming the RefID
                        ' and the Guid in its hyphenated "D" form, and the loop goes on.
                        Using daResource As New Resource(Common.ConnectionKey)
                            daResource.UpdateResource(State.UpdateContext, tblResource)
                        End Using
                    Catch ex As Exception
                        Warnings.Add(String.Format("{0} Creating Resource with REFID:{1} [{2}] Failed with Error {3}", CurrentProcess,
                                                    SyncItem.dtoResourceSyncResource.RefID,
                                                    SyncItem.dtoResourceSyncResource.ResourceId.ToString("D"),
                                                    ex.Message))
                    End Try
                ' When a Modified entry's resource is not on the server, it is reported but not
                ' inserted.
                Case DataRowState.Modified

                    Dim tblResource As tblResource
                    Using daResource As New Resource(Common.ConnectionKey)
                        ' This lookup is outside any Try, so a server error while reading ends the
                        ' push. In the caller, that leaves every queue entry unsent.
                        tblResource = daResource.GetResource(SyncItem.dtoResourceSyncResource.ResourceId)
                    End Using

                    If tblResource Is Nothing Then
                        Warnings.Add(String.Format("{0} Resource with REFID:{1} [{2}] could not be found in the server database",
                                                    CurrentProcess,
                                                    SyncItem.dtoResourceSyncResource.RefID,
                                                    SyncItem.dtoResourceSyncResource.ResourceId.ToString("D")))
                    Else
                        ' ResourceID is not reassigned because the fetched row already has it.
                        ' Every other device field overwrites the server's value, including fields
                        ' the device holds as Nothing.
                        With SyncItem.dtoResourceSyncResource
                            tblResource.Barcode = .Barcode
                            tblResource.DateLastStockTake = .DateLastStockTake
                            tblResource.DateLastTested = .DateLastTested
                            tblResource.DisposedOfDate = .DisposedOfDate
                            tblResource.DisposedOfReason = .DisposedOfReason
                            tblResource.RefID = .RefID
                            tblResource.ResourceLocation = .ResourceLocation
                            tblResource.ResourceStatus = CInt(.ResourceStatus)
                            tblResource.ResourceType = .ResourceType
                            tblResource.SerialNo = .SerialNo
                            tblResource.Notes = .Notes
                        End With

                        tblResource.ChangeTracker.State = ObjectState.Modified

                        Try
                            Using daResource As New Resource(Common.ConnectionKey)
                                daResource.UpdateResource(State.UpdateContext, tblResource)
                            End Using
                        Catch ex As Exception
                            Warnings.Add(String.Format("{0} Updating Resource with REFID:{1} [{2}] Failed with Error {3}", CurrentProcess,
                                                        SyncItem.dtoResourceSyncResource.RefID,
                                                        SyncItem.dtoResourceSyncResource.ResourceId.ToString("D"),
                                                        ex.Message))
                        End Try
                    End If
            End Select
        Next

        'Loan and Hire
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        ' The status text goes back to the bare process name, and then the bar is rescaled to the
        ' hire count.
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanSyncItems.Count)

        Dim HireProgressValue As Integer = 0
        For Each SyncItem As ResourceHireLoanSyncItem In ResourceHireLoanSyncItems
            Try
                HireProgressValue += 1
                State.SetProgressValueDelegate.DynamicInvoke(HireProgressValue)
                State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Hires ({1}/{2})", CurrentProcess, HireProgressValue, ResourceHireLoanSyncItems.Count))

                Dim SchoolName As String = ""

                ' HireType decides which server table must hold ContactId before the hire is
                ' saved: "S" and "X" look in schools, "C" in centres, "T" in teachers, and any
                ' other type skips the check. With HireType "C" and a ContactId the server's
                ' centres lack, a warning is added and Continue For skips this hire entirely.
                If SyncItem.dtoResourceSyncResourceHireLoan.HireType = "S" _
                        OrElse SyncItem.dtoResourceSyncResourceHireLoan.HireType = "X" Then

                    Dim tblSchool As New tblSchool
                    ' Each contact lookup opens and disposes its own data access. Only whether a
                    ' row came back is used, not its contents.
                    Using daSchool As New School(Common.ConnectionKey)
                        tblSchool = daSchool.GetSchool(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblSchool Is Nothing Then
                        Warnings.Add(String.Format("{0} School: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If

                ElseIf SyncItem.dtoResourceSyncResourceHireLoan.HireType = "C" Then

                    Dim tblCentre As tblCentre
                    Using daCentre As New Centre(Common.ConnectionKey)
                        tblCentre = daCentre.GetCentre(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblCentre Is Nothing Then
                        Warnings.Add(String.Format("{0} Centre: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If

                ElseIf SyncItem.dtoResourceSyncResourceHireLoan.HireType = "T" Then
                    Dim tblTeacher As New tblTeacher
                    Using oTeacher As New Teacher(Common.ConnectionKey)
                        tblTeacher = oTeacher.GetTeacher(SyncItem.dtoResourceSyncResourceHireLoan.ContactId)
                    End Using
                    If tblTeacher Is Nothing Then
                        Warnings.Add(String.Format("{0} Teacher: {1} could not be found in the server database", CurrentProcess, SchoolName))
                        Continue For
                    End If
                End If

                Select Case SyncItem.SyncQueue.RowState

                    Case DataRowState.Added

                        ' As with resources, the device's HireId is copied, so the requirements
                        ' pushed next can find this hire on the server by the same key.
                        Dim tblResourceHireLoan As New tblResourceHireLoan
                        With SyncItem.dtoResourceSyncResourceHireLoan
                            tblResourceHireLoan.ContactID = .ContactId
                            tblResourceHireLoan.HireID = .HireId
                            tblResourceHireLoan.DateHireAgreementEnds = .DateHireAgreementEnds
                            tblResourceHireLoan.DateOfAgreement = .DateOfAgreement
                            tblResourceHireLoan.DateSignedHireAgreement = .DateSignedHireAgreement
                            tblResourceHireLoan.HireNotes = .HireNotes
                            tblResourceHireLoan.HireType = .HireType
                            tblResourceHireLoan.IsHire = .IsHire
                        End With

                        ' Tracking starts only after the fields are filled, and unlike the
                        ' resource section, no tracker state is set by hand.
                        tblResourceHireLoan.StartTrackingAll()

                        Try
                            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                                daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                            End Using
                        Catch ex As Exception
                            Warnings.Add(String.Format("{0} Updating Resource Hire for: {1} Failed with Error: {2}", CurrentProcess, SchoolName, ex.Message))
                        End Try

                    Case DataRowState.Modified

                        Dim tblResourceHireLoan As tblResourceHireLoan
                        Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                            ' A server error from this lookup does not become a warning; the hire
                            ' loop's Catch rethrows it and the push ends.
                            tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoan(
                            SyncItem.dtoResourceSyncResourceHireLoan.HireId)
                        End Using

                        ' When the server does not have the hire, there is no warning and no
                        ' insert, and the loop moves on to the next item.
                        If tblResourceHireLoan Is Nothing Then
                        Else
                            ' Tracking starts before the device values are copied, so the
                            ' assignments below happen while the entity is tracking changes.
                            tblResourceHireLoan.StartTrackingAll()

                            ' HireID and IsHire are not copied, so the server keeps its own values
                            ' for them.
                            With SyncItem.dtoResourceSyncResourceHireLoan
                                tblResourceHireLoan.ContactID = .ContactId
                                tblResourceHireLoan.DateHireAgreementEnds = .DateHireAgreementEnds
                                tblResourceHireLoan.DateOfAgreement = .DateOfAgreement
                                tblResourceHireLoan.DateSignedHireAgreement = .DateSignedHireAgreement
                                tblResourceHireLoan.HireNotes = .HireNotes
                                tblResourceHireLoan.HireType = .HireType
                            End With

                            Try
                                Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                                    daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                End Using
                            Catch ex As Exception
                                Warnings.Add(String.Format("{0} Updating Resource Hire for: {1} Failed with Error: {2}", CurrentProcess, SchoolName, ex.Message))
                            End Try
                        End If
                End Select

            Catch ex As Exception
                ' Rethrows unchanged. Any error not already turned into a warning, such as a
                ' failed contact lookup, ends the push and skips every later section.
                Throw
            End Try
        Next

        'Loan and Hire Requirements
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanRequirementSyncItems.Count)

        Dim ProgressValue As Integer = 0

        ' The Resource data access opened here is not used by the requirement loop. It serves the
        ' assignment and repair sections, which look up resources with it.
        Using daResource As New Resource(Common.ConnectionKey)
            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)

                ' This loop has no Try around it, so a lookup error here ends the push at once.
                ' Only the saves turn failures into warnings.
                For Each SyncItem As ResourceHireLoanRequirementSyncItem In ResourceHireLoanRequirementSyncItems


                    ProgressValue += 1
                    State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                    State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Requirements ({1}/{2})", CurrentProcess, ProgressValue, ResourceHireLoanRequirementSyncItems.Count))

                    Select Case SyncItem.SyncQueue.RowState

                        Case DataRowState.Added

                            Dim tblResourceHireLoanRequirement As New tblResourceHireLoanRequirement
                            With SyncItem.dtoResourceSyncResourceHireLoanRequirement
                                tblResourceHireLoanRequirement.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                tblResourceHireLoanRequirement.HireID = .HireID
                                tblResourceHireLoanRequirement.ResourceType = .ResourceType
                                tblResourceHireLoanRequirement.Quantity = .Quantity
                            End With

                            ' The parent hire is fetched by the requirement's HireID. A hire added
                            ' on the device in this same sync was saved in the section above, so
                            ' it can be found here unless its save failed or was skipped.
                            Dim tblResourceHireLoan As tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoan(tblResourceHireLoanRequirement.HireID)
                            If tblResourceHireLoan Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Record for Requirement with ID:{1} could not be found in the server database", CurrentProcess, tblResourceHireLoanRequirement.ResourceHireLoanRequirement))
                            Else
                                tblResourceHireLoan.StartTrackingAll()
                                ' The requirement is added to the hire's requirement collection
                                ' and saved through UpdateResourceHireLoan. It reaches the server
                                ' only as part of its parent, which is why the parent must be
                                ' found first.
                                tblResourceHireLoan.tblResourceHireLoanRequirements.Add(tblResourceHireLoanRequirement)

                                Try
                                    daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Requirement for Hire: {1} Failed with Error: {2}", CurrentProcess, tblResourceHireLoan.HireID, ex.Message))
                                End Try
                            End If

                        Case DataRowState.Modified

                            ' A modified requirement is found through its parent hire.
                            ' SingleOrDefault throws if the hire holds more than one requirement
                            ' with this ID. That throw is outside the Try, so it ends the push.
                            Dim tblResourceHireLoan As tblResourceHireLoan = daResourceHireLoan.GetResourceHireLoanByRequirement(SyncItem.dtoResourceSyncResourceHireLoanRequirement.ResourceHireLoanRequirement)

                            ' When no parent hire holds the requirement, a warning without any ID
                            ' is added and the requirement is not sent.
                            If tblResourceHireLoan Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Record could not be found in the server database", CurrentProcess))
                            Else
                                tblResourceHireLoan.StartTrackingAll()

                                Dim tblResourceHireLoanRequirement As tblResourceHireLoanRequirement = tblResourceHireLoan.tblResourceHireLoanRequirements.SingleOrDefault(Function(hlr) hlr.ResourceHireLoanRequirement = SyncItem.dtoResourceSyncResourceHireLoanRequirement.ResourceHireLoanRequirement)

                                If tblResourceHireLoanRequirement Is Nothing Then
                                    Warnings.Add(String.Format("{0} Hire Requirement Record for Hire:{1} could not be found in the server database", CurrentProcess, tblResourceHireLoan.HireID))
                                Else
                                    With SyncItem.dtoResourceSyncResourceHireLoanRequirement
                                        ' HireID is copied too, so the server row takes whatever
                                        ' hire the device now records, even though it is saved
                                        ' through the hire it was found under.
                                        tblResourceHireLoanRequirement.HireID = .HireID
                                        tblResourceHireLoanRequirement.ResourceType = .ResourceType
                                        tblResourceHireLoanRequirement.Quantity = .Quantity
                                    End With

                                    Try
                                        daResourceHireLoan.UpdateResourceHireLoan(State.UpdateContext, tblResourceHireLoan)
                                    Catch ex As Exception
                                        Warnings.Add(String.Format("{0} Updating Resource Requirement for Hire: {1} Failed with Error: {2}", CurrentProcess, tblResourceHireLoan.HireID, ex.Message))
                                    End Try
                                End If
                            End If
                    End Select
                Next
            End Using

            'Hire Processing
            State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
            State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanAssignmentSyncItems.Count)
            ProgressValue = 0

            ' A new ResourceHireLoan data access is opened here because the one used for
            ' requirements was disposed at the end of its Using block.
            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                For Each SyncItem As ResourceHireLoanAssignmentSyncItem In ResourceHireLoanAssignmentSyncItems
                    Dim mSyncItem = SyncItem

                    ProgressValue += 1

                    State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                    State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Assignments ({1}/{2})", CurrentProcess, ProgressValue, ResourceHireLoanAssignmentSyncItems.Count))

                    ' The resource is looked up first, both to skip assignments whose resource the
                    ' server lacks and to name its RefID in warnings.
                    Dim tblResource As tblResource = daResource.GetResource(mSyncItem.dtoResourceSyncResourceHireLoanAssignment.ResourceId)

                    ' Such an assignment is skipped without a warning, and the progress count has
                    ' already moved on.
                    If tblResource Is Nothing Then
                        Continue For
                    End If

                    Select Case mSyncItem.SyncQueue.RowState

                        Case DataRowState.Added

                            ' Unlike a requirement, an assignment is saved on its own through
                            ' UpdateResourceHireLoanAssignment rather than through its parent
                            ' hire, and no tracker state is set before the save.
                            Dim tblResourceHireLoanAssignment As New tblResourceHireLoanAssignment
                            With mSyncItem.dtoResourceSyncResourceHireLoanAssignment
                                tblResourceHireLoanAssignment.DateProvided = .DateProvided
                                tblResourceHireLoanAssignment.DateReturned = .DateReturned
                                ' The requirement key links the assignment to a requirement pushed
                                ' in the section above.
                                tblResourceHireLoanAssignment.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                tblResourceHireLoanAssignment.ResourceID = .ResourceId
                                tblResourceHireLoanAssignment.ResourceHireLoanAssignment = .ResourceHireLoanAssignment
                            End With

                            Try
                                daResourceHireLoan.UpdateResourceHireLoanAssignment(State.UpdateContext, tblResourceHireLoanAssignment)
                            Catch ex As Exception
                                Warnings.Add(String.Format("{0} Updating Resource Assignment for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                            End Try

                        Case DataRowState.Modified

                            Dim tblResourceHireLoanAssignment As tblResourceHireLoanAssignment
                            tblResourceHireLoanAssignment = daResourceHireLoan.GetResourceHireLoanAssignment(mSyncItem.dtoResourceSyncResourceHireLoanAssignment.ResourceHireLoanAssignment)

                            If tblResourceHireLoanAssignment Is Nothing Then
                                Warnings.Add(String.Format("{0} Hire Assignment Record for Resource with REFID:{1} could not be found in the server database", CurrentProcess, tblResource.RefID))
                            Else
                                ' The ResourceHireLoanAssignment key stays as fetched, and the
                                ' other four fields take the device's values.
                                With mSyncItem.dtoResourceSyncResourceHireLoanAssignment
                                    tblResourceHireLoanAssignment.DateProvided = .DateProvided
                                    tblResourceHireLoanAssignment.DateReturned = .DateReturned
                                    tblResourceHireLoanAssignment.ResourceHireLoanRequirement = .ResourceHireLoanRequirement
                                    tblResourceHireLoanAssignment.ResourceID = .ResourceId
                                End With

                                Try
                                    daResourceHireLoan.UpdateResourceHireLoanAssignment(State.UpdateContext, tblResourceHireLoanAssignment)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Assignment for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                End Try
                            End If
                    End Select
                Next
            End Using

            State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
            ' The bar is rescaled to the repair count, and the shared counter restarts from zero.
            State.SetProgressMaximumDelegate.DynamicInvoke(ResourceRepairSyncItems.Count)
            ProgressValue = 0

            'Repairs
            Using daResourceRepairs As New ResourceRepairs(Common.ConnectionKey)
                For Each SyncItem As ResourceRepairSyncItem In ResourceRepairSyncItems
                    Try
                        Dim mSyncItem = SyncItem

                        ProgressValue += 1

                        State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                        State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Assignments ({1}/{2})", CurrentProcess, ProgressValue, ResourceRepairSyncItems.Count))

                        ' Both lookups run before either check, so a server error in either one
                        ' ends the push rather than skipping the repair.
                        Dim tblResource As tblResource = daResource.GetResource(mSyncItem.dtoResourceSyncResourceRepair.ResourceID)
                        Dim tblRepairer As tblRepairer = Nothing
                        ' When a repair has no repairer, the lookup is skipped and the repair is
                        ' saved with RepairerID left empty.
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing Then
                            tblRepairer = daResourceRepairs.GetRepairer(mSyncItem.dtoResourceSyncResourceRepair.RepairerID.Value)
                        End If

                        If tblResource Is Nothing Then
                            Continue For
                        End If

                        ' With RepairerID set to a Guid the server does not have, the repair is
                        ' not sent and no warning is added.
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing AndAlso tblRepairer Is Nothing Then
                            Continue For
                        End If

                        Select Case mSyncItem.SyncQueue.RowState

                            Case DataRowState.Added

                                Dim tblResourceRepair As New tblResourceRepair
                                ' Here tracking starts before the fields are set, the reverse of
                                ' the new hire above.
                                tblResourceRepair.StartTrackingAll()

                                With mSyncItem.dtoResourceSyncResourceRepair
                                    tblResourceRepair.CostOfRepair = .CostOfRepair
                                    tblResourceRepair.Notes = .Notes
                                    tblResourceRepair.RepairerID = .RepairerID
                                    tblResourceRepair.ResourceID = .ResourceID
                                    tblResourceRepair.ReturnedFromRepair = .ReturnedFromRepair
                                    tblResourceRepair.SentToRepair = .SentToRepair
                                    ' The device's ResourceRepairID is copied so that a later
                                    ' Modified entry finds this repair on the server by the same
                                    ' key.
                                    tblResourceRepair.ResourceRepairID = .ResourceRepairID
                                End With

                                Try
                                    daResourceRepairs.UpdateResourceRepair(State.UpdateContext, tblResourceRepair)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Repair for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                End Try

                            Case DataRowState.Modified

                                ' The repair is fetched by ResourceRepairID. When it is absent, a
                                ' warning naming the resource's RefID is added and no insert is
                                ' made.
                                Dim tblResourceRepair As tblResourceRepair = daResourceRepairs.GetResourceRepair(mSyncItem.dtoResourceSyncResourceRepair.ResourceRepairID)

                                If tblResourceRepair Is Nothing Then
                                    Warnings.Add(String.Format("{0} Resource Repair Record for Resource with REFID:{1} could not be found in the server database", CurrentProcess, tblResource.RefID))
                                Else
                                    ' ResourceRepairID stays as fetched, and the six other fields,
                                    ' RepairerID included, are overwritten from the device.
                                    With mSyncItem.dtoResourceSyncResourceRepair
                                        tblResourceRepair.CostOfRepair = .CostOfRepair
                                        tblResourceRepair.Notes = .Notes
                                        tblResourceRepair.RepairerID = .RepairerID
                                        tblResourceRepair.ResourceID = .ResourceID
                                        tblResourceRepair.ReturnedFromRepair = .ReturnedFromRepair
                                        tblResourceRepair.SentToRepair = .SentToRepair
                                    End With


                                    Try
                                        daResourceRepairs.UpdateResourceRepair(State.UpdateContext, tblResourceRepair)
                                    Catch ex As Exception
                                        Warnings.Add(String.Format("{0} Updating Resource Repair for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                    End Try
                                End If
                        End Select
                    Catch ex As Exception
                        ' Rethrows unchanged, so an error from a lookup here ends the push. Only
                        ' failures while saving become warnings.
                        Throw
                    End Try
                Next
            End Using
        End Using

    End Sub

#End Region

End Class
