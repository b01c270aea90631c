' Writes synced resource data into a local SQL Server Compact database across five tables: hires,
' hire requirements, hire assignments, resource locations and resource repairs. Each routine
' follows the same path. It sets the progress maximum to the list count and builds one
' parameterised command through the table's Add…CommandParameters helper. It prepares the command
' once, then for each record reports status and progress, fills the values and executes. The Add
' and Set helpers of a table must agree on parameter names, because Set looks each parameter up by
' name. The caller passes an open connection and three status/progress delegates, which are called
' late-bound through DynamicInvoke.
Imports Microsoft.SqlServerCe.Client
Imports Tortenix.DataObject

Partial Public Class ResourceMobileDatabaseSync


    ''' <summary>
    ''' Builds the parameters shared by the hire commands. The key is always added, and the column
    ''' parameters only when isDelete is False. The names match SetResourceHireLoanCommandParameters.
    ''' </summary>
    Private Sub AddResourceHireLoanCommandParameters(ByVal cmd As SqlCeCommand, ByVal isDelete As Boolean)
        ' The key is added before the branch, so delete, update and insert commands built here all
        ' carry @HireId.
        cmd.Parameters.Add("@HireId", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@DateOfAgreement", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateSignedHireAgreement", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateHireAgreementEnds", SqlDbType.DateTime, 8)
            ' The size arguments limit the values: @HireType is one character, @HireNotes up to
            ' 4000 characters and each pupil name up to 50.
            cmd.Parameters.Add("@HireType", SqlDbType.NVarChar, 1)
            cmd.Parameters.Add("@HireNotes", SqlDbType.NVarChar, 4000)
            cmd.Parameters.Add("@ContactId", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@IsHire", SqlDbType.Bit, 1)
            cmd.Parameters.Add("@PupilFirstName", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@PupilLastName", SqlDbType.NVarChar, 50)
        End If
    End Sub 'AddResourceHireLoanCommandParameters

    ''' <summary>
    ''' Copies one hire record into a command built with isDelete = False; dates not set go in as
    ''' nulls.
    ''' </summary>
    Private Sub SetResourceHireLoanCommandParameters(ByVal cmd As SqlCeCommand, ByVal dtoResourceSyncResourceHireLoan As dtoResourceSyncResourceHireLoan)
        With dtoResourceSyncResourceHireLoan
            cmd.Parameters("@HireId").Value = .HireId
            ' @DateOfAgreement is assigned directly, without the HasValue test used for the next
            ' two dates, so it is passed as whatever value the record holds.
            cmd.Parameters("@DateOfAgreement").Value = .DateOfAgreement
            ' CObj gives both branches of If the common type Object, because DateTime and DBNull
            ' share no other type. For example, an unset DateSignedHireAgreement stores
            ' DBNull.Value and a set one stores its DateTime.
            cmd.Parameters("@DateSignedHireAgreement").Value = If(.DateSignedHireAgreement.HasValue, CObj(.DateSignedHireAgreement.Value), DBNull.Value)
            cmd.Parameters("@DateHireAgreementEnds").Value = If(.DateHireAgreementEnds.HasValue, CObj(.DateHireAgreementEnds.Value), DBNull.Value)
            cmd.Parameters("@HireType").Value = .HireType
            ' If(x, "") is the coalescing form: a HireNotes of Nothing becomes an empty string, so
            ' the column gets "" rather than NULL. The pupil names below are treated the same way.
            cmd.Parameters("@HireNotes").Value = If(.HireNotes, "")
            cmd.Parameters("@ContactId").Value = .ContactId
            cmd.Parameters("@IsHire").Value = .IsHire
            cmd.Parameters("@PupilFirstName").Value = If(.PupilFirstName, "")
            cmd.Parameters("@PupilLastName").Value = If(.PupilLastName, "")
        End With
    End Sub 'SetResourceHireLoanCommandParameters

    ''' <summary>
    ''' Applies each hire record to the existing row with the same HireId. With StatusPrefix "Sync"
    ''' and three records, the status reads "Sync - Updating Hires 1/3" through "3/3" while progress
    ''' climbs 1 to 3 against a maximum of 3. An empty list sets the maximum to 0 and executes
    ''' nothing, though the command is still created and prepared.
    ''' </summary>
    Private Sub UpdateResourceHireLoans(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoan), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        ' The maximum is set before any value is reported. Because i is raised before each report,
        ' the last value equals Count exactly.
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' When no row matches HireId, ExecuteNonQuery affects zero rows and its result is not
        ' checked. Records missing locally are therefore not created here; that is done by
        ' InsertResourceHireLoans.
        Using cmd As New SqlCeCommand("Update [tblResourceHireLoan] set [DateOfAgreement]=@DateOfAgreement,[DateSignedHireAgreement]=@DateSignedHireAgreement,[DateHireAgreementEnds]=@DateHireAgreementEnds,[HireType]=@HireType,[HireNotes]=@HireNotes,[ContactID]=@ContactId,[IsHire]=@IsHire,[PupilFirstName]=@PupilFirstName,[PupilLastName]=@PupilLastName where HireId=@HireId;", cnn)
            AddResourceHireLoanCommandParameters(cmd, False)
            ' Prepare runs after the parameters exist and before the loop, so one prepared
            ' statement is reused and only the parameter values change per record.
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Updating Hires {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                ' Every parameter, key included, is overwritten from rec, so no value from the
                ' previous record carries into this execution.
                Me.SetResourceHireLoanCommandParameters(cmd, rec)
                ' An exception here ends the loop, and the Using block disposes the command. Rows
                ' executed in earlier iterations are not undone by this method.
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub 'UpdateResourceHireLoans

    ''' <summary>
    ''' Adds each hire as a new row. It shares parameter setup and value assignment with the update,
    ''' so both statements always receive the same ten values per record.
    ''' </summary>
    Private Sub InsertResourceHireLoans(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoan), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceHireLoan] ([HireID],[DateOfAgreement],[DateSignedHireAgreement],[DateHireAgreementEnds],[HireType],[HireNotes],[ContactID],[IsHire],[PupilFirstName],[PupilLastName]) VALUES (@HireID,@DateOfAgreement,@DateSignedHireAgreement,@DateHireAgreementEnds,@HireType,@HireNotes,@ContactID,@IsHire,@PupilFirstName,@PupilLastName);", cnn)
            ' isDelete = False adds all ten parameters, which SetResourceHireLoanCommandParameters
            ' needs because it looks up every name, not only the key.
            AddResourceHireLoanCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Inserting Hires {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceHireLoanCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub 'InsertResourceHireLoans

    ''' <summary>
    ''' Builds parameters for requirement commands: the requirement key always, and the hire link,
    ''' resource type and three quantities only for non-delete commands.
    ''' DeleteResourceHireLoanRequirements also uses it against the assignment table, which stores
    ''' the requirement key in a column of the same name.
    ''' </summary>
    Private Sub AddResourceHireLoanRequirementCommandParameters(ByVal cmd As SqlCeCommand, ByVal isDelete As Boolean)
        cmd.Parameters.Add("@ResourceHireLoanRequirement", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            ' @HireId here belongs to a different command's collection, so sharing the name with
            ' the hire commands causes no clash.
            cmd.Parameters.Add("@HireId", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@ResourceType", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@Quantity", SqlDbType.Int, 8)
            cmd.Parameters.Add("@QuantityAssigned", SqlDbType.Int, 8)
            cmd.Parameters.Add("@QuantityWithHirer", SqlDbType.Int, 8)
        End If
    End Sub 'AddResourceHireLoanRequirementCommandParameters


    ''' <summary>
    ''' Needs a command built with isDelete = False; on a key-only command, the lookups after the
    ''' first would find no parameter of that name. No value is null-checked or converted before
    ''' assignment.
    ''' </summary>
    Private Sub SetResourceHireLoanRequirementCommandParameters(ByVal cmd As SqlCeCommand, ByVal dtoResourceSyncResourceHireLoanRequirement As dtoResourceSyncResourceHireLoanRequirement)
        cmd.Parameters("@ResourceHireLoanRequirement").Value = dtoResourceSyncResourceHireLoanRequirement.ResourceHireLoanRequirement
                cmd.Parameters("@HireId").Value = dtoResourceSyncResourceHireLoanRequirement.HireID
                cmd.Parameters("@ResourceType").Value = dtoResourceSyncResourceHireLoanRequirement.ResourceType
                cmd.Parameters("@Quantity").Value = dtoResourceSyncResourceHireLoanRequirement.Quantity
                cmd.Parameters("@QuantityAssigned").Value = dtoResourceSyncResourceHireLoanRequirement.QuantityAssigned
                cmd.Parameters("@QuantityWithHirer").Value = dtoResourceSyncResourceHireLoanRequirement.QuantityWithHirer
    End Sub 'SetResourceHireLoanRequirementCommandParameters

    ''' <summary>
    ''' Removes requirements in two passes over the same list. The first pass deletes every
    ''' assignment pointing at each requirement, and the second deletes the requirement rows. Going
    ''' children first means no assignment is left referring to a removed requirement.
    ''' </summary>
    Private Sub DeleteResourceHireLoanRequirements(ByVal cnn As SqlCeConnection, ByVal RecordsToDeleteList As List(Of Guid), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        ' The maximum is set once and serves both passes, so the bar runs from 1 to Count twice
        ' with identical status text.
        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        ' The requirement helper with isDelete = True adds only @ResourceHireLoanRequirement,
        ' which is all this WHERE clause on the assignment table needs.
        Using cmd As New SqlCeCommand("Delete from [tblResourceHireLoanAssignment] where [ResourceHireLoanRequirement] = @ResourceHireLoanRequirement;", cnn)
            AddResourceHireLoanRequirementCommandParameters(cmd, True)
            cmd.Prepare()
            For Each rec In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Deleting Hire Requirements {1}/{2}", StatusPrefix, i, RecordsToDeleteList.Count))
                dSetProgressValue.DynamicInvoke(i)
                ' Delete loops assign the Guid key straight from the list, since their commands
                ' hold no other parameter and no Set helper applies.
                cmd.Parameters("@ResourceHireLoanRequirement").Value = rec
                cmd.ExecuteNonQuery()
            Next
        End Using

        ' Resetting i makes the second pass restart at 1; with four ids, progress goes 1 to 4 and
        ' then 1 to 4 again.
        i = 0
        ' A fresh command is built and prepared here, because End Using has already disposed the
        ' first one.
        Using cmd As New SqlCeCommand("Delete from [tblResourceHireLoanRequirement] where [ResourceHireLoanRequirement] = @ResourceHireLoanRequirement;", cnn)
            AddResourceHireLoanRequirementCommandParameters(cmd, True)
            cmd.Prepare()
            For Each rec In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Deleting Hire Requirements {1}/{2}", StatusPrefix, i, RecordsToDeleteList.Count))
                dSetProgressValue.DynamicInvoke(i)
                cmd.Parameters("@ResourceHireLoanRequirement").Value = rec
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Rewrites each requirement row matched by its key, replacing the hire link, resource type and
    ''' the three quantities from the record. Unmatched keys affect no rows and are not reported.
    ''' </summary>
    Private Sub UpdateResourceHireLoanRequirements(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoanRequirement), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The key appears only in the WHERE clause, so an update can move a requirement to another
        ' hire but never changes its own key.
        Using cmd As New SqlCeCommand("update [tblResourceHireLoanRequirement] set [HireID]=@HireId,[ResourceType]=@ResourceType,[Quantity]=@Quantity,[QuantityAssigned]=@QuantityAssigned,[QuantityWithHirer]=@QuantityWithHirer where [ResourceHireLoanRequirement]=@ResourceHireLoanRequirement;", cnn)
            AddResourceHireLoanRequirementCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Updating Hire Requirements {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceHireLoanRequirementCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Inserts each requirement with its key taken from the record rather than generated here, so
    ''' the local row keeps the same identifier as the synced data.
    ''' </summary>
    Private Sub InsertResourceHireLoanRequirements(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoanRequirement), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceHireLoanRequirement]([ResourceHireLoanRequirement],[HireID],[ResourceType],[Quantity],[QuantityAssigned],[QuantityWithHirer]) VALUES (@ResourceHireLoanRequirement,@HireId,@ResourceType,@Quantity,@QuantityAssigned,@QuantityWithHirer);", cnn)
            AddResourceHireLoanRequirementCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Inserting Hire Requirements {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceHireLoanRequirementCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Builds parameters for assignment commands: the assignment key always, and the resource,
    ''' requirement link and three dates only for non-delete commands.
    ''' </summary>
    Private Sub AddResourceHireLoanAssignmentCommandParameters(ByVal cmd As SqlCeCommand, ByVal isDelete As Boolean)
        cmd.Parameters.Add("@ResourceHireLoanAssignment", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@ResourceId", SqlDbType.UniqueIdentifier, 16)
            ' In assignment commands, @ResourceHireLoanRequirement is an ordinary column linking
            ' the assignment to its requirement, whereas in requirement commands it is the key.
            cmd.Parameters.Add("@ResourceHireLoanRequirement", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@DateProvided", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateReturned", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateReturnDue", SqlDbType.DateTime, 8)
        End If
    End Sub 'AddResourceHireLoanAssignmentCommandParameters


    ''' <summary>
    ''' The three dates are assigned directly, without the HasValue-to-DBNull step used for hire
    ''' dates.
    ''' </summary>
    Private Sub SetResourceHireLoanAssignmentCommandParameters(ByVal cmd As SqlCeCommand, ByVal dtoResourceSyncResourceHireLoanAssignment As dtoResourceSyncResourceHireLoanAssignment)
        cmd.Parameters("@ResourceHireLoanAssignment").Value = dtoResourceSyncResourceHireLoanAssignment.ResourceHireLoanAssignment
                cmd.Parameters("@ResourceId").Value = dtoResourceSyncResourceHireLoanAssignment.ResourceId
                cmd.Parameters("@ResourceHireLoanRequirement").Value = dtoResourceSyncResourceHireLoanAssignment.ResourceHireLoanRequirement
                cmd.Parameters("@DateProvided").Value = dtoResourceSyncResourceHireLoanAssignment.DateProvided
                cmd.Parameters("@DateReturned").Value = dtoResourceSyncResourceHireLoanAssignment.DateReturned
                cmd.Parameters("@DateReturnDue").Value = dtoResourceSyncResourceHireLoanAssignment.DateReturnDue
    End Sub 'SetResourceHireLoanAssignmentCommandParameters

    ''' <summary>
    ''' Deletes assignments by their own key in a single pass; assignments tied to a removed
    ''' requirement are handled by DeleteResourceHireLoanRequirements instead.
    ''' </summary>
    Private Sub DeleteResourceHireLoanAssignments(ByVal cnn As SqlCeConnection, ByVal RecordsToDeleteList As List(Of Guid), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        Using cmd As New SqlCeCommand("Delete from [tblResourceHireLoanAssignment] where [ResourceHireLoanAssignment]=@ResourceHireLoanAssignment;", cnn)
            AddResourceHireLoanAssignmentCommandParameters(cmd, True)
            cmd.Prepare()
            For Each rec In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Deleting Hire Assignments {1}/{2}", StatusPrefix, i, RecordsToDeleteList.Count))
                dSetProgressValue.DynamicInvoke(i)
                cmd.Parameters("@ResourceHireLoanAssignment").Value = rec
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Sub UpdateResourceHireLoanAssignments(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoanAssignment), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The assignment key is used only in the WHERE clause. The update can repoint an
        ' assignment at another resource or requirement and change its dates.
        Using cmd As New SqlCeCommand("update [tblResourceHireLoanAssignment] set [ResourceID]=@ResourceId,[ResourceHireLoanRequirement]=@ResourceHireLoanRequirement,[DateProvided]=@DateProvided,[DateReturned]=@DateReturned,[DateReturnDue]=@DateReturnDue where [ResourceHireLoanAssignment]=@ResourceHireLoanAssignment;", cnn)
            AddResourceHireLoanAssignmentCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Updating Hire Assignments {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceHireLoanAssignmentCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Inserts each assignment using the key from the record. It shares the Add and Set helpers
    ''' with the update, so both statements bind the same six values.
    ''' </summary>
    Private Sub InsertResourceHireLoanAssignments(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceHireLoanAssignment), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceHireLoanAssignment]([ResourceHireLoanAssignment],[ResourceID],[ResourceHireLoanRequirement],[DateProvided],[DateReturned],[DateReturnDue]) VALUES (@ResourceHireLoanAssignment,@ResourceID,@ResourceHireLoanRequirement,@DateProvided,@DateReturned,@DateReturnDue);", cnn)
            AddResourceHireLoanAssignmentCommandParameters(cmd, False)
            ' Prepared once after all six parameters exist; each iteration below only swaps values
            ' before executing.
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Inserting Hire Assignments {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceHireLoanAssignmentCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Location commands carry the key always and a description of up to 30 characters only for
    ''' non-delete commands.
    ''' </summary>
    Private Sub AddResourceLocationCommandParameters(ByVal cmd As SqlCeCommand, ByVal isDelete As Boolean)
        cmd.Parameters.Add("@ResourceLocation", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@ResourceLocationDsc", SqlDbType.NVarChar, 30)
        End If
    End Sub
    ''' <summary>
    ''' Despite its name, RecordsToDeleteList here is a single location record, and it supplies both
    ''' the key and the description.
    ''' </summary>
    Private Sub SetResourceLocationCommandParameters(ByVal cmd As SqlCeCommand, ByVal RecordsToDeleteList As dtoResourceSyncResourceLocation)
        cmd.Parameters("@ResourceLocation").Value = RecordsToDeleteList.ResourceLocation
        cmd.Parameters("@ResourceLocationDsc").Value = RecordsToDeleteList.ResourceLocationDsc
    End Sub


    ''' <summary>
    ''' Deletes locations by key. Each Guid is assigned directly to the only parameter the delete
    ''' command holds.
    ''' </summary>
    Private Sub DeleteResourceLocations(ByVal cnn As SqlCeConnection, ByVal RecordsToDeleteList As List(Of Guid), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        ' Each Guid in the list is bound in turn; a key with no matching row deletes nothing and
        ' raises no error here.
        Using cmd As New SqlCeCommand("Delete from [tblResourceLocation] where [ResourceLocation]=@ResourceLocation;", cnn)
            AddResourceLocationCommandParameters(cmd, True)
            cmd.Prepare()
            For Each rec In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Deleting Resource Locations {1}/{2}", StatusPrefix, i, RecordsToDeleteList.Count))
                dSetProgressValue.DynamicInvoke(i)
                cmd.Parameters("@ResourceLocation").Value = rec
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Only the description changes on update; the key selects the row and is never rewritten.
    ''' </summary>
    Private Sub UpdateResourceLocations(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceLocation), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' An unmatched key affects no rows, so a location missing locally stays missing until
        ' InsertResourceLocations runs for it.
        Using cmd As New SqlCeCommand("Update [tblResourceLocation] set [ResourceLocationDsc]=@ResourceLocationDsc where [ResourceLocation]=@ResourceLocation;", cnn)
            AddResourceLocationCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Updating Resource Locations {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceLocationCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Inserts each location with its key from the record, using the same two parameters as the
    ''' update.
    ''' </summary>
    Private Sub InsertResourceLocations(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceLocation), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' Both values come from SetResourceLocationCommandParameters, which requires the
        ' description parameter added by isDelete = False.
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceLocation] ([ResourceLocation],[ResourceLocationDsc]) VALUES (@ResourceLocation,@ResourceLocationDsc);", cnn)
            AddResourceLocationCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Inserting Resource Locations {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceLocationCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Repair commands carry the repair key always, and for non-delete commands the resource, two
    ''' dates, a Money cost, notes of up to 150 characters and the repairer.
    ''' </summary>
    Private Sub AddResourceRepairCommandParameters(ByVal cmd As SqlCeCommand, ByVal isDelete As Boolean)
        cmd.Parameters.Add("@ResourceRepairId", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@ResourceId", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@SentToRepair", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@ReturnedFromRepair", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@CostOfRepair", SqlDbType.Money, 4)
            cmd.Parameters.Add("@Notes", SqlDbType.NVarChar, 150)
            cmd.Parameters.Add("@RepairerID", SqlDbType.UniqueIdentifier, 16)
        End If
    End Sub
    ''' <summary>
    ''' All seven values are copied straight from the record. Notes are not turned into an empty
    ''' string the way hire notes are.
    ''' </summary>
    Private Sub SetResourceRepairCommandParameters(ByVal cmd As SqlCeCommand, ByVal RecordsToDeleteList As dtoResourceSyncResourceRepair)
        cmd.Parameters("@ResourceRepairId").Value = RecordsToDeleteList.ResourceRepairID
        cmd.Parameters("@ResourceId").Value = RecordsToDeleteList.ResourceID
        cmd.Parameters("@SentToRepair").Value = RecordsToDeleteList.SentToRepair
        cmd.Parameters("@ReturnedFromRepair").Value = RecordsToDeleteList.ReturnedFromRepair
        cmd.Parameters("@CostOfRepair").Value = RecordsToDeleteList.CostOfRepair
        cmd.Parameters("@Notes").Value = RecordsToDeleteList.Notes
        cmd.Parameters("@RepairerID").Value = RecordsToDeleteList.RepairerID
    End Sub


    ''' <summary>
    ''' Deletes repairs by key in one pass, with progress from 1 to Count.
    ''' </summary>
    Private Sub DeleteResourceRepairs(ByVal cnn As SqlCeConnection, ByVal RecordsToDeleteList As List(Of Guid), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        ' isDelete = True adds only @ResourceRepairId, which is the single value this statement
        ' needs.
        Using cmd As New SqlCeCommand("Delete from [tblResourceRepair] where [ResourceRepairId]=@ResourceRepairId;", cnn)
            AddResourceRepairCommandParameters(cmd, True)
            cmd.Prepare()
            For Each rec In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Deleting Resource Repairs {1}/{2}", StatusPrefix, i, RecordsToDeleteList.Count))
                dSetProgressValue.DynamicInvoke(i)
                cmd.Parameters("@ResourceRepairId").Value = rec
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Rewrites each repair row matched by ResourceRepairId, replacing the resource, dates, cost,
    ''' notes and repairer from the record.
    ''' </summary>
    Private Sub UpdateResourceRepairs(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceRepair), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The key sits only in the WHERE clause; a record whose key has no local row updates
        ' nothing.
        Using cmd As New SqlCeCommand("update [tblResourceRepair] set [ResourceID]=@ResourceId,[SentToRepair]=@SentToRepair,[ReturnedFromRepair]=@ReturnedFromRepair,[CostOfRepair]=@CostOfRepair,[Notes]=@Notes,[RepairerID]=@RepairerID where [ResourceRepairId]=@ResourceRepairId", cnn)
            AddResourceRepairCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Updating Resource Repairs {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceRepairCommandParameters(cmd, rec)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Inserts each repair using the key from the record and the same Set helper as the update, so
    ''' both statements bind identical values.
    ''' </summary>
    Private Sub InsertResourceRepairs(ByVal cnn As SqlCeConnection, ByVal dtoResourceSyncList As List(Of dtoResourceSyncResourceRepair), ByVal StatusPrefix As String, ByVal dSetStatusText As System.Delegate, ByVal dSetProgressMaximum As System.Delegate, ByVal dSetProgressValue As System.Delegate)
        Dim i As Integer = 0
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceRepair]([ResourceRepairID],[ResourceID],[SentToRepair],[ReturnedFromRepair],[CostOfRepair],[Notes],[RepairerID]) VALUES (@ResourceRepairID,@ResourceID,@SentToRepair,@ReturnedFromRepair,@CostOfRepair,@Notes,@RepairerID);", cnn)
            AddResourceRepairCommandParameters(cmd, False)
            cmd.Prepare()
            For Each rec In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke(String.Format("{0} - Inserting Resource Repairs {1}/{2}", StatusPrefix, i, dtoResourceSyncList.Count))
                dSetProgressValue.DynamicInvoke(i)
                Me.SetResourceRepairCommandParameters(cmd, rec)
                ' The loop stops at the first failing insert. Earlier inserts in the list stay in
                ' the table as far as this method is concerned.
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

End Class
