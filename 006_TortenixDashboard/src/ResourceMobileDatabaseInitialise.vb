' Rebuilds a local SQL Server Compact database file from scratch and fills it with data fetched
' from a ResourceSync service. InitialiseDatabase deletes any existing file, creates an empty
' database, splits an embedded creation script into GO-separated batches and runs them. It then
' works through twelve tables in a fixed order, fetching each list from its own ResourceSync proxy
' and passing it to InitialiseTable. InitialiseTable inserts one record per item through an
' updatable direct-table result set, and UpdateRecordFromSyncObject fills each record's columns by
' ordinal according to the item's runtime type. Row errors and any fatal error go into one list,
' which the completion delegate in the state object receives after progress and status have been
' reset.
Imports System.Text
Imports System.Data.SqlServerCe

Public Class ResourceMobileDatabaseInitialise


    ''' <summary>
    ''' Runs the whole rebuild on one SqlCe connection and reports status, progress and completion
    ''' only through the delegates held in state. It never throws to its caller: everything is
    ''' caught, recorded as text and passed to SyncCompleteDelegate.
    ''' </summary>
    Public Sub InitialiseDatabase(state As frmResourceSync.InitialiseDatabaseState)

        ' Gathers row-level errors returned by each InitialiseTable call, plus at most one message
        ' from the outer Catch. Later tables still run after row-level errors.
        Dim initialiseErrorList As New List(Of String)
        Dim errorMessage As String
        ' Reassigned before each stage so that the Catch block can name the stage that failed,
        ' e.g. "Initialising Table 3 of 12".
        Dim statusMessage As String = "Initialising Process"
        Dim dbPath As String = ResourceMobileShared.FilePath_Desktop_MobileDatabase

        Try
            'Remove old database if it exists
            If IO.File.Exists(dbPath) Then
                IO.File.Delete(dbPath)
            End If


            'Create Database
            Dim strConnection As String = String.Format("Data Source={0}", dbPath)
            ' The engine only creates the empty database file; it is disposed before the schema
            ' connection is opened.
            Using dbEngine As New Microsoft.SqlServerCe.Client.SqlCeEngine(strConnection)
                dbEngine.CreateDatabase()
            End Using

            'Create Schema 
            Dim dbCreationScript As String = My.Resources.CreateMobileResourceDatabaseScript
            ' Each piece may still carry a stray carriage-return or line-feed character, which is
            ' why the comparisons below strip both before testing the text.
            Dim dbCreationScripts() As String = dbCreationScript.Split(vbCrLf)
            Dim dbCreateStorageList As New List(Of String)
            Dim dbCreationSql As New StringBuilder
            ' Lines build up in dbCreationSql until a line that is exactly GO once line breaks are
            ' removed. A line such as " GO" or "go" is appended to the batch as ordinary text.
            ' Text after the last GO line never reaches dbCreateStorageList, so it is not
            ' executed.
            For i = 0 To dbCreationScripts.GetUpperBound(0)
                If dbCreationScripts(i).Replace(vbLf, "").Replace(vbCr, "") = "GO" Then
                    ' Empty batches are skipped, so two GO lines in a row, or a GO at the very
                    ' start, add no blank statement.
                    If dbCreationSql.ToString.Replace(vbLf, "").Replace(vbCr, "").Length > 0 Then
                        'Store Finished Statement
                        dbCreateStorageList.Add(dbCreationSql.ToString)
                    End If
                    ' Starting a new builder after each GO keeps one batch's text out of the next.
                    dbCreationSql = New StringBuilder
                Else
                    ' No separator is added between lines. Only the line-break characters left on
                    ' each piece keep consecutive lines apart inside a batch.
                    dbCreationSql.Append(dbCreationScripts(i))
                End If
            Next

            'Execute Queries
            Using cnn As New SqlCeConnection(strConnection)
                ' This one open connection serves the schema batches and all twelve table fills,
                ' and it is closed only when the Using block ends.
                cnn.Open()
                ' Batches run in script order, so the tables exist before any inserts. A failing
                ' batch throws to the outer Catch, and every table fill below is then skipped.
                For Each strStatement In dbCreateStorageList
                    Using cmd As New SqlCeCommand(strStatement, cnn)
                        cmd.ExecuteNonQuery()
                    End Using
                Next


                'Initialise Schools List Table
                statusMessage = "Initialising Table 1 of 12"
                ' The delegates are late-bound through DynamicInvoke, so the argument array must
                ' match each delegate's parameters at run time, or the call throws.
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                ' The New list is replaced by the proxy's result on the next lines. Every table
                ' below follows this same fetch-then-insert pattern.
                Dim syncSchools As New List(Of DataObject.dtoResourceSyncSchool)
                ' A fresh proxy is created and disposed for each table, so the fetch is finished
                ' before inserting begins. If a fetch throws, control jumps to the outer Catch and
                ' the remaining tables are not filled.
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncSchools = cmProxy.GetSchools()
                End Using
                ' The list is passed as IEnumerable(Of Object) and each item is mapped by its
                ' runtime type, so the table name must match the DTO type being inserted.
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblSchool",
                        syncSchools,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise Repairs List Table
                statusMessage = "Initialising Table 2 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncRepairer As New List(Of DataObject.dtoResourceSyncRepairer)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncRepairer = cmProxy.GetRepairers()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblRepairer",
                        syncRepairer,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise  Centres List Table
                statusMessage = "Initialising Table 3 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncCentre As New List(Of DataObject.dtoResourceSyncCentre)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncCentre = cmProxy.GetCentres()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblCentre",
                        syncCentre,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise  Teacher List Table
                statusMessage = "Initialising Table 4 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncTeacher As New List(Of DataObject.dtoResourceSyncTeacher)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncTeacher = cmProxy.GetTeachers()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblTeacher",
                        syncTeacher,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise Resource Location List Table
                statusMessage = "Initialising Table 5 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncList As New List(Of DataObject.dtoResourceSyncResourceLocation)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncList = cmProxy.GetResourceLocations()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceLocation",
                        syncList,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise Resource Group List Table
                statusMessage = "Initialising Table 6 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResourceGroup As New List(Of DataObject.dtoResourceSyncResourceGroup)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceGroup = cmProxy.GetResourceGroups()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceGroup",
                        syncResourceGroup,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Initialise Resource Type List Table
                statusMessage = "Initialising Table 7 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                ' Unlike the other tables, this variable has no New, but it is assigned from the
                ' proxy before it is used.
                Dim syncResourceType As List(Of DataObject.dtoResourceSyncResourceType)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceType = cmProxy.GetResourceTypes()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceType",
                        syncResourceType,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Resource
                statusMessage = "Initialising Table 8 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResource As New List(Of DataObject.dtoResourceSyncResource)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResource = cmProxy.GetResources()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResource",
                        syncResource,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Resource Repair
                statusMessage = "Initialising Table 9 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResourceRepair As New List(Of DataObject.dtoResourceSyncResourceRepair)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceRepair = cmProxy.GetResourceRepairs()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceRepair",
                        syncResourceRepair,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Resource Hire Loan
                statusMessage = "Initialising Table 10 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResourceHireLoan As New List(Of DataObject.dtoResourceSyncResourceHireLoan)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceHireLoan = cmProxy.GetResourceHireLoans()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceHireLoan",
                        syncResourceHireLoan,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Resource Hire Loan Requirement
                statusMessage = "Initialising Table 11 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResourceHireLoanRequirement As New List(Of DataObject.dtoResourceSyncResourceHireLoanRequirement)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceHireLoanRequirement = cmProxy.GetResourceHireLoanRequirements()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceHireLoanRequirement",
                        syncResourceHireLoanRequirement,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))

                'Resource Hire Loan Assignment
                statusMessage = "Initialising Table 12 of 12"
                state.SetStatustTextDelegate.DynamicInvoke(New Object() {statusMessage})
                Dim syncResourceHireLoanAssignment As New List(Of DataObject.dtoResourceSyncResourceHireLoanAssignment)
                Using cmProxy As New ResourceSync(CoreV4.Common.ConnectionKey)
                    syncResourceHireLoanAssignment = cmProxy.GetResourceHireLoanAssignments()
                End Using
                initialiseErrorList.AddRange(
                    InitialiseTable(
                        cnn,
                        "tblResourceHireLoanAssignment",
                        syncResourceHireLoanAssignment,
                        statusMessage,
                        state.SetStatustTextDelegate,
                        state.SetProgressMaximumDelegate,
                        state.SetProgressValueDelegate))


            End Using

        Catch ex As Exception
            ' The message combines the last stage reached with the exception text, e.g. "An Error
            ' has occurred during 'Initialising Table 5 of 12'; [message]".
            initialiseErrorList.Add(String.Format("An Error has occurred during '{0}'; [{1}]", statusMessage, ex.Message))
            ' Breaks only when a debugger is attached, so normal runs carry straight on to the
            ' completion reporting below.
            If Diagnostics.Debugger.IsAttached = True Then
                Diagnostics.Debugger.Break()
            End If
        End Try

        ' The closing instruction depends on whether a USB folder path is set. An empty path
        ' switches to the device-disconnect wording.
        errorMessage = "Please eject the USB drive and remove from this computer."

        If ResourceMobileShared.FolderPath_USB.Length = 0 Then
            errorMessage = "You can now disconnect the device."
        End If
        ' Setting the value before the maximum clears the progress display without the value ever
        ' sitting above the new maximum of zero.
        state.SetProgressValueDelegate.DynamicInvoke(New Object() {0})
        state.SetProgressMaximumDelegate.DynamicInvoke(New Object() {0})
        state.SetStatustTextDelegate.DynamicInvoke(New Object() {String.Format("Synchronisation Complete. {0}", errorMessage)})
        ' Runs on success and after a caught failure alike. The second argument is always True, so
        ' the caller must inspect initialiseErrorList to tell whether anything went wrong.
        state.SyncCompleteDelegate.DynamicInvoke(New Object() {state.ApplicationUpdateRequired, True, initialiseErrorList})

    End Sub

    ''' <summary>
    ''' Inserts every item of syncList into tableName and returns one message per item that failed.
    ''' It reports progress as "n of Count" through the three delegates. A failing item is skipped
    ''' and the loop goes on, so the returned list is empty when every insert succeeded.
    ''' </summary>
    Private Function InitialiseTable(
    cnn As SqlCeConnection,
    tableName As String,
    syncList As IEnumerable(Of Object),
    StatusPrefix As String,
    dSetStatusText As [Delegate],
    dSetProgressMaximum As [Delegate],
    dSetProgressValue As [Delegate]) _
    As List(Of String)


        Dim occuredErrors As New List(Of String)

        ' The command borrows the caller's open connection. Disposing the command here does not
        ' close that connection.
        Using cmd As New SqlCeCommand
            cmd.Connection = cnn
            cmd.CommandText = tableName
            ' TableDirect opens the base table named in CommandText, so tableName must be an exact
            ' table name rather than a query.
            cmd.CommandType = CommandType.TableDirect

            ' Updatable is required for rs.Insert below. The result set stays open for the whole
            ' loop so that every record is inserted through it.
            Using rs As SqlCeResultSet = cmd.ExecuteResultSet(
                ResultSetOptions.Updatable _
                Or ResultSetOptions.Scrollable)

                ' The progress maximum equals the item count, so the last value set inside the
                ' loop equals the maximum. An empty list sets it to 0 and inserts nothing.
                dSetProgressMaximum.DynamicInvoke(New Object() {syncList.Count})

                ' Counting from 1 gives human-readable positions, e.g. item 3 of 10 shows
                ' "Inserting Records 3/10".
                Dim itemCount = 1
                For Each obj In syncList
                    Try
                        ' Each record is created from the result set, so it has this table's
                        ' column layout. A new record is made for every item.
                        Dim scrollRecord As SqlCeUpdatableRecord = rs.CreateRecord()
                        ' Example status for the second table's third item of ten: "Initialising
                        ' Table 2 of 12 - Inserting Records 3/10".
                        dSetStatusText.DynamicInvoke(New Object() {String.Format("{0} - Inserting Records {1}/{2}", StatusPrefix, itemCount, syncList.Count)})
                        dSetProgressValue.DynamicInvoke(New Object() {itemCount})
                        ' Mapping errors, such as a value that does not fit its column type, are
                        ' caught below together with insert errors for this item only.
                        UpdateRecordFromSyncObject(obj, scrollRecord)

                        rs.Insert(scrollRecord)

                    Catch ex As Exception
                        ' Example: "Error while Initialising Table 8 of 12 for item 4 - message".
                        ' The item number is the 1-based position in syncList.
                        occuredErrors.Add(String.Format("Error while {0} for item {1} - {2}", StatusPrefix, itemCount, ex.Message))
                    End Try
                    ' The counter advances after both success and failure, so reported positions
                    ' stay aligned with positions in syncList.
                    itemCount += 1

                Next

            End Using

        End Using

        Return occuredErrors

    End Function

    ''' <summary>
    ''' Picks a branch by comparing the object's exact runtime type with each DTO type, so a derived
    ''' type matches no branch. An unmatched type leaves the record unchanged. Each branch writes
    ''' columns by position, not by name, so its order must follow the column order defined by the
    ''' creation script for that table.
    ''' </summary>
    Private Sub UpdateRecordFromSyncObject(
    syncObject As Object,
    record As SqlCeUpdatableRecord)


        ' Getting the type once lets the branch tests compare against it. A Nothing syncObject
        ' would throw here and be recorded as that item's error by InitialiseTable.
        Dim dtoType As Type = syncObject.GetType


        'School Updates ************************************************************************

        If dtoType = GetType(DataObject.dtoResourceSyncSchool) Then
            ' The assignment from Object narrows to the DTO type chosen by the type test above, so
            ' it cannot meet a mismatched type in this branch.
            Dim SyncObjectUse As DataObject.dtoResourceSyncSchool = syncObject

            ' The counter is bumped after each column so each value lands in the next ordinal.
            ' School rows fill ordinals 0 to 6, with Name at 0 and SchoolId at 1.
            Dim fieldOrdinal As Integer = 0
            record.SetString(fieldOrdinal, SyncObjectUse.Name)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.SchoolId)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.AddressLine1)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.AddressLine2)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.Town)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.County)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.Postcode)


            'Repairer Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncRepairer) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncRepairer = syncObject

            ' Repairer rows have two columns: Name at ordinal 0 and RepairerID at 1.
            Dim fieldOrdinal As Integer = 0
            record.SetString(fieldOrdinal, SyncObjectUse.Name)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.RepairerID)


            'Centre Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncCentre) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncCentre = syncObject

            Dim fieldOrdinal As Integer = 0
            record.SetString(fieldOrdinal, SyncObjectUse.Name)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.CentreId)

            'Teacher Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncTeacher) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncTeacher = syncObject

            ' Teacher rows put the four name parts at ordinals 0 to 3 and TeacherId last, at 4.
            Dim fieldOrdinal As Integer = 0
            record.SetString(fieldOrdinal, SyncObjectUse.Title)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.FirstName)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.MiddleName)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.LastName)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.TeacherId)

            'Resource Location Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceLocation) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceLocation = syncObject

            Dim fieldOrdinal As Integer = 0
            ' Here the GUID comes first, at ordinal 0, with the description at 1. Column order
            ' differs from table to table, so each branch follows its own table.
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceLocation)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.ResourceLocationDsc)


            'Resource Group Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceGroup) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceGroup = syncObject

            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceGroup)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.ResourceGroupDsc)


            'Resource Type Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceType) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceType = syncObject

            Dim fieldOrdinal As Integer = 0
            ' ResourceType's third column, at ordinal 2, holds the GUID of its resource group.
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceType)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.ResourceTypeDsc)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceGroup)


            'Resource Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResource) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResource = syncObject

            ' Resource rows use ordinals 0 to 11. The three optional dates sit at 4, 5 and 6.
            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceId)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.SerialNo)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.RefID)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.DisposedOfReason)
            fieldOrdinal += 1
            ' A date with no value leaves its column unset, but the ordinal still advances, so
            ' later columns keep their positions. With DisposedOfDate empty, DateLastTested still
            ' goes to ordinal 5.
            If SyncObjectUse.DisposedOfDate.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DisposedOfDate.Value)
            End If
            fieldOrdinal += 1
            If SyncObjectUse.DateLastTested.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateLastTested.Value)
            End If
            fieldOrdinal += 1
            If SyncObjectUse.DateLastStockTake.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateLastStockTake.Value)
            End If
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceType)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceLocation)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.Barcode)
            fieldOrdinal += 1
            ' The status value is written as a 32-bit SQL integer through CInt, at ordinal 10.
            record.SetSqlInt32(fieldOrdinal, CInt(SyncObjectUse.ResourceStatus))
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.Notes)

            'Resource Repair Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceRepair) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceRepair = syncObject

            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceRepairID)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceID)
            fieldOrdinal += 1
            ' SentToRepair is set unconditionally, while ReturnedFromRepair below is written only
            ' when it has a value.
            record.SetDateTime(fieldOrdinal, SyncObjectUse.SentToRepair)
            fieldOrdinal += 1
            If SyncObjectUse.ReturnedFromRepair.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.ReturnedFromRepair.Value)
            End If
            fieldOrdinal += 1
            ' The repair cost is written at ordinal 4, after the optional return date at 3,
            ' whether or not that date was set.
            record.SetDecimal(fieldOrdinal, SyncObjectUse.CostOfRepair)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.Notes)


            'Resource Hire Loan Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceHireLoan) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceHireLoan = syncObject

            ' Hire-loan rows use ordinals 0 to 9. The two optional agreement dates sit at 2 and 3.
            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.HireId)
            fieldOrdinal += 1
            record.SetDateTime(fieldOrdinal, SyncObjectUse.DateOfAgreement)
            fieldOrdinal += 1
            If SyncObjectUse.DateSignedHireAgreement.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateSignedHireAgreement.Value)
            End If
            fieldOrdinal += 1
            If SyncObjectUse.DateHireAgreementEnds.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateHireAgreementEnds.Value)
            End If
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.HireType)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.HireNotes)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ContactId)
            fieldOrdinal += 1
            ' IsHire is stored as a boolean at ordinal 7, between ContactId and the pupil names.
            record.SetBoolean(fieldOrdinal, SyncObjectUse.IsHire)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.PupilFirstName)
            fieldOrdinal += 1
            record.SetString(fieldOrdinal, SyncObjectUse.PupilLastName)


            'Resource Hire Loan Requirement Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceHireLoanRequirement) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceHireLoanRequirement = syncObject

            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceHireLoanRequirement)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.HireID)
            fieldOrdinal += 1
            ' The optional resource type GUID at ordinal 2 is written only when present. The three
            ' quantities still land at 3, 4 and 5.
            If SyncObjectUse.ResourceType.HasValue = True Then
                record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceType.Value)
            End If
            fieldOrdinal += 1
            record.SetInt32(fieldOrdinal, SyncObjectUse.Quantity)
            fieldOrdinal += 1
            record.SetInt32(fieldOrdinal, SyncObjectUse.QuantityAssigned)
            fieldOrdinal += 1
            record.SetInt32(fieldOrdinal, SyncObjectUse.QuantityWithHirer)

            'Resource Hire Loan Assignment Updates ************************************************************************

        ElseIf dtoType = GetType(DataObject.dtoResourceSyncResourceHireLoanAssignment) Then
            Dim SyncObjectUse As DataObject.dtoResourceSyncResourceHireLoanAssignment = syncObject

            Dim fieldOrdinal As Integer = 0
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceHireLoanAssignment)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceId)
            fieldOrdinal += 1
            record.SetGuid(fieldOrdinal, SyncObjectUse.ResourceHireLoanRequirement)
            fieldOrdinal += 1
            ' The three optional dates go to ordinals 3, 4 and 5. Each one is written only when it
            ' has a value, and the ordinal advances either way.
            If SyncObjectUse.DateProvided.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateProvided.Value)
            End If
            fieldOrdinal += 1

            If SyncObjectUse.DateReturned.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateReturned.Value)
            End If
            fieldOrdinal += 1
            If SyncObjectUse.DateReturnDue.HasValue = True Then
                record.SetDateTime(fieldOrdinal, SyncObjectUse.DateReturnDue.Value)
            End If


        End If


    End Sub

End Class
