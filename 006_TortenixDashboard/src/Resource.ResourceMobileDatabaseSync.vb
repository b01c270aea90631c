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

        Dim Messages As New List(Of String)
        Dim Warnings As New List(Of String)

        ' Mobile changes go to the server first, so the server-to-mobile pass that follows brings
        ' back the combined result. Any message from this step stops both the re-initialise and
        ' the server-to-mobile pass.
        SynchroniseMobileDatabaseChangesToServer(state, Messages, Warnings)

        'If there are no messages, initialise when an application update is required, otherwise update from server
        If Messages.Count = 0 Then
            ' When an application update is required, the mobile database is rebuilt by
            ' InitialiseDatabase instead of receiving incremental changes.
            If state.ApplicationUpdateRequired Then
                Dim Initialise As New ResourceMobileDatabaseInitialise
                Initialise.InitialiseDatabase(state)
            Else
                SynchroniseServerChangesToMobileDatabase(state, Messages)
            End If
        End If

        'Add any warnings to the end of the response messages
        If Warnings.Count > 0 Then
            ' Warnings follow any messages, after a blank line and a heading. With no warnings,
            ' neither the heading nor the blank line is added.
            Messages.Add(" ")
            Messages.Add("WARNINGS")
            Messages.Add(" ")
            Messages.AddRange(Warnings)
        End If

        'Complete Sync
        state.SyncCompleteDelegate.DynamicInvoke(False, False, Messages)


    End Sub

#Region "Test Sync"

    ''' <summary>
    ''' Pushes mobile changes to the server in this order: resources, hires, requirements,
    ''' assignments, repairs. Parents go first because later sections look up their resource or hire
    ''' on the server. Each section reports progress through the given delegates, so none of them
    ''' may be Nothing.
    ''' </summary>
    Public Sub TestSync(ByVal UpdateContext As UpdateContext,
                        ByVal SetProgressMaximumDelegate As dsetProgressMaximum,
                        ByVal SetProgressValueDelegate As dsetProgressValue,
                        ByVal SetStatustTextDelegate As dSetProgressText)

        Dim State As New frmResourceSync.InitialiseDatabaseState
        State.UpdateContext = UpdateContext
        State.SetProgressMaximumDelegate = SetProgressMaximumDelegate
        State.SetProgressValueDelegate = SetProgressValueDelegate
        State.SetStatustTextDelegate = SetStatustTextDelegate
        ' TestSync never invokes the completion delegate, so it can be left as Nothing here.
        State.SyncCompleteDelegate = Nothing
        State.ApplicationUpdateRequired = False

        Dim Warnings As New List(Of String)
        Dim CurrentProcess As String = ""

        Dim ResourceSyncItems As New List(Of ResourceSyncItem)
        Dim ResourceHireLoanAssignmentSyncItems As New List(Of ResourceHireLoanAssignmentSyncItem)
        Dim ResourceHireLoanRequirementSyncItems As New List(Of ResourceHireLoanRequirementSyncItem)
        Dim ResourceHireLoanSyncItems As New List(Of ResourceHireLoanSyncItem)
        Dim ResourceRepairSyncItems As New List(Of ResourceRepairSyncItem)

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
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        ' Each section resets the progress maximum to its own item count. The counter starts at 1
        ' for the first item, so with 3 items the bar shows 1/3, 2/3 and 3/3. With no items the
        ' maximum is 0 and no value is set.
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceSyncItems.Count)

        Dim ResourceProgressValue As Integer = 0
        For Each SyncItem As ResourceSyncItem In ResourceSyncItems

            ResourceProgressValue += 1

            State.SetProgressValueDelegate.DynamicInvoke(ResourceProgressValue)
            ' With 5 items, the second step shows "Updating Server Database Updating Resources
            ' (2/5)".
            State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resources ({1}/{2})", CurrentProcess, ResourceProgressValue, ResourceSyncItems.Count))

            ' Only Added and Modified rows are pushed. Rows in any other state, including Deleted,
            ' are passed over with no warning. The same holds in every section below.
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
                        ' The mobile ResourceId is kept, so later modifications, assignments and
                        ' repairs from the mobile find this row by the same ID.
                        tblResource.ResourceID = .ResourceId
                        tblResource.Notes = .Notes
                    End With

                    ' The object was built here rather than loaded, so its tracked state is set
                    ' explicitly before the save.
                    tblResource.ChangeTracker.State = ObjectState.Added

                    ' A failed save becomes a warning and the loop moves on to the next item.
                    Try
                        ' A new data-access instance is opened for each save and disposed right
                        ' after.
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

                    Dim tblResource As tblResource
                    Using daResource As New Resource(Common.ConnectionKey)
                        tblResource = daResource.GetResource(SyncItem.dtoResourceSyncResource.ResourceId)
                    End Using

                    ' A modified resource that is not on the server is reported and not created.
                    If tblResource Is Nothing Then
                        Warnings.Add(String.Format("{0} Resource with REFID:{1} [{2}] could not be found in the server database",
                                                    CurrentProcess,
                                                    SyncItem.dtoResourceSyncResource.RefID,
                                                    SyncItem.dtoResourceSyncResource.ResourceId.ToString("D")))
                    Else
                        With SyncItem.dtoResourceSyncResource
                            ' ResourceID is not reassigned on update, because the row was fetched
                            ' by that ID.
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
        ' The hire counter starts again at 0 for this section.
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanSyncItems.Count)

        Dim HireProgressValue As Integer = 0
        For Each SyncItem As ResourceHireLoanSyncItem In ResourceHireLoanSyncItems
            Try
                HireProgressValue += 1
                State.SetProgressValueDelegate.DynamicInvoke(HireProgressValue)
                State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Hires ({1}/{2})", CurrentProcess, HireProgressValue, ResourceHireLoanSyncItems.Count))

                Dim SchoolName As String = ""

                ' The contact is checked against a different table for each HireType: "S" and "X"
                ' against schools, "C" against centres, "T" against teachers. Any other HireType
                ' goes ahead without a contact check. A missing contact adds a warning and skips
                ' the hire.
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

                        ' A new hire is created from the mobile values after its contact has been
                        ' found.
                        Dim tblResourceHireLoan As New tblResourceHireLoan
                        With SyncItem.dtoResourceSyncResourceHireLoan
                            tblResourceHireLoan.ContactID = .ContactId
                            ' The mobile HireId is kept, so requirements that refer to it can find
                            ' this hire on the server.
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
                            ' Tracking starts before the fields are copied, so the copied values
                            ' are recorded as changes.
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
                ' Rethrows unchanged. Any error not already turned into a warning, such as a
                ' failed contact lookup, ends TestSync and skips every later section.
                Throw
            End Try
        Next

        'Loan and Hire Requirements
        State.SetStatustTextDelegate.DynamicInvoke(CurrentProcess)
        ' Requirements, assignments and repairs share one counter, which is reset at the start of
        ' each section.
        State.SetProgressMaximumDelegate.DynamicInvoke(ResourceHireLoanRequirementSyncItems.Count)

        Dim ProgressValue As Integer = 0

        ' This Resource instance stays open through the requirement, assignment and repair
        ' sections below, because assignments and repairs look up their resource with it.
        ' Disposing it earlier would break those lookups.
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

                            ' A new requirement is saved through its parent hire: the hire is
                            ' loaded, the requirement is added to its collection, and the hire is
                            ' saved. The hire must already be on the server, which is why hires
                            ' are pushed before requirements. A hire that was skipped earlier
                            ' leads to a warning here.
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

                            ' A modified requirement is found through its parent hire.
                            ' SingleOrDefault throws if the hire holds more than one requirement
                            ' with this ID. That throw is outside the Try, so it ends TestSync.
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

            ' A fresh ResourceHireLoan instance is opened for assignments, because the one used
            ' for requirements has already been disposed.
            Using daResourceHireLoan As New ResourceHireLoan(Common.ConnectionKey)
                For Each SyncItem As ResourceHireLoanAssignmentSyncItem In ResourceHireLoanAssignmentSyncItems
                    Dim mSyncItem = SyncItem

                    ProgressValue += 1

                    State.SetProgressValueDelegate.DynamicInvoke(ProgressValue)
                    State.SetStatustTextDelegate.DynamicInvoke(String.Format("{0} Updating Resource Assignments ({1}/{2})", CurrentProcess, ProgressValue, ResourceHireLoanAssignmentSyncItems.Count))

                    ' An assignment whose resource is missing on the server is skipped with no
                    ' warning. The loaded resource also supplies the RefID used in warnings.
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
                                ' The mobile assignment ID is kept, so later modifications find
                                ' this row by the same ID.
                                tblResourceHireLoanAssignment.ResourceHireLoanAssignment = .ResourceHireLoanAssignment
                            End With

                            Try
                                daResourceHireLoan.UpdateResourceHireLoanAssignment(State.UpdateContext, tblResourceHireLoanAssignment)
                            Catch ex As Exception
                                Warnings.Add(String.Format("{0} Updating Resource Assignment for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                            End Try

                        Case DataRowState.Modified

                            Dim tblResourceHireLoanAssignment As tblResourceHireLoanAssignment
                            ' A modified assignment is fetched by its own ID. If it is missing, a
                            ' warning names the resource's RefID.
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

                        ' The repairer is looked up only when a RepairerID is given. A repair with
                        ' no repairer is still pushed.
                        Dim tblResource As tblResource = daResource.GetResource(mSyncItem.dtoResourceSyncResourceRepair.ResourceID)
                        Dim tblRepairer As tblRepairer = Nothing
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing Then
                            tblRepairer = daResourceRepairs.GetRepairer(mSyncItem.dtoResourceSyncResourceRepair.RepairerID.Value)
                        End If

                        If tblResource Is Nothing Then
                            Continue For
                        End If

                        ' A repairer ID that is not on the server skips the repair with no
                        ' warning.
                        If mSyncItem.dtoResourceSyncResourceRepair.RepairerID IsNot Nothing AndAlso tblRepairer Is Nothing Then
                            Continue For
                        End If

                        Select Case mSyncItem.SyncQueue.RowState

                            Case DataRowState.Added

                                Dim tblResourceRepair As New tblResourceRepair
                                ' For a new repair, tracking starts before the values are copied.
                                tblResourceRepair.StartTrackingAll()

                                With mSyncItem.dtoResourceSyncResourceRepair
                                    tblResourceRepair.CostOfRepair = .CostOfRepair
                                    tblResourceRepair.Notes = .Notes
                                    tblResourceRepair.RepairerID = .RepairerID
                                    tblResourceRepair.ResourceID = .ResourceID
                                    tblResourceRepair.ReturnedFromRepair = .ReturnedFromRepair
                                    tblResourceRepair.SentToRepair = .SentToRepair
                                    ' The mobile repair ID is kept, so later modifications find
                                    ' this row by the same ID.
                                    tblResourceRepair.ResourceRepairID = .ResourceRepairID
                                End With

                                Try
                                    daResourceRepairs.UpdateResourceRepair(State.UpdateContext, tblResourceRepair)
                                Catch ex As Exception
                                    Warnings.Add(String.Format("{0} Updating Resource Repair for Resource: {1} Failed with Error: {2}", CurrentProcess, tblResource.RefID, ex.Message))
                                End Try

                            Case DataRowState.Modified

                                ' A modified repair is fetched by its own ID. If it is missing, a
                                ' warning names the resource's RefID.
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
                        ' Rethrows unchanged, so an error from a lookup here ends TestSync. Only
                        ' failures while saving become warnings.
                        Throw
                    End Try
                Next
            End Using
        End Using

    End Sub

#End Region

End Class
