' Writes synchronised records into a SQL Server Compact database and reads single records back out
' of it. The records are resource types, schools, repairers, teachers and resources. For each
' kind, an Add method declares the command parameters and a Set method copies one data object's
' fields into them. The Insert, Update and Delete methods each build one command, prepare it once,
' then rebind and execute it for every record while reporting progress through three
' caller-supplied delegates. The GetCE functions look up one row by key and return Nothing when no
' row matches.
Imports Tortenix.DataObject
Imports Microsoft.SqlServerCe.Client

Partial Public Class ResourceMobileDatabaseSync

#Region "Resource Types"

    ''' <summary>
    ''' Declares only the parameter names, types and sizes, with no values. A delete needs just the
    ''' key, so isDelete = True leaves out the description and group parameters. A command built
    ''' that way can't be passed to SetResourceTypeCommandParameters.
    ''' </summary>
    Private Sub AddResourceTypeCommandParameters(cmd As SqlCeCommand,
                                                 isDelete As Boolean)
        ' The key parameter is added in both cases, because every delete, update and insert
        ' statement here filters on it or inserts it.
        cmd.Parameters.Add("@ResourceType", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@ResourceTypeDsc", SqlDbType.NVarChar, 30)
            cmd.Parameters.Add("@ResourceGroup", SqlDbType.UniqueIdentifier, 16)
        End If
    End Sub

    ''' <summary>
    ''' Fills every parameter that AddResourceTypeCommandParameters declares with isDelete = False.
    ''' It is called once per record on the same prepared command, so each call overwrites the
    ''' previous record's values.
    ''' </summary>
    Private Sub SetResourceTypeCommandParameters(cmd As SqlCeCommand,
                                                 dtoResourceSyncResourceType As dtoResourceSyncResourceType)
        cmd.Parameters("@ResourceType").Value = dtoResourceSyncResourceType.ResourceType
        cmd.Parameters("@ResourceTypeDsc").Value = dtoResourceSyncResourceType.ResourceTypeDsc
        cmd.Parameters("@ResourceGroup").Value = dtoResourceSyncResourceType.ResourceGroup
    End Sub

    ''' <summary>
    ''' The three delegates are late-bound. DynamicInvoke checks the argument count and types at run
    ''' time, so the maximum and value delegates must take one Integer-compatible argument and the
    ''' status delegate one String. A mismatch throws only when the delegate is called. Rows are
    ''' deleted one at a time, so an exception part-way leaves the earlier deletions done, since
    ''' nothing in this method rolls them back.
    ''' </summary>
    Private Sub DeleteResourceTypes(cnn As SqlCeConnection,
                                    RecordsToDeleteList As List(Of Guid),
                                    StatusPrefix As String,
                                    dSetStatusText As [Delegate],
                                    dSetProgressMaximum As [Delegate],
                                    dSetProgressValue As [Delegate])

        ' The progress maximum is set to the record count before any row is touched. With an empty
        ' list it is set to 0, the loop never runs and nothing is executed.
        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        ' The Using block disposes the command even if ExecuteNonQuery throws for one of the
        ' records.
        Using cmd As New SqlCeCommand("Delete from [tblResourceType] where [ResourceType]=@ResourceType;", cnn)
            AddResourceTypeCommandParameters(cmd, True)
            ' Prepare is called once, after the parameters are declared with types and sizes, so
            ' the same statement is reused for every key and only the value changes inside the
            ' loop.
            cmd.Prepare()
            ' The counter is raised before it is reported, so progress runs from 1 to the count
            ' rather than from 0. For example, with three keys and prefix "Sync" the status reads
            ' "Sync - Deleting Resource Types 1/3", then 2/3, then 3/3, and the progress value
            ' ends equal to the maximum.
            Dim i As Integer = 0
            For Each recordId In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Deleting Resource Types {i}/{RecordsToDeleteList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                ' Only the key is rebound per record; the delete command has no other parameters
                ' to set.
                cmd.Parameters("@ResourceType").Value = recordId
                ' A key with no matching row deletes nothing and raises no error.
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Follows the same loop as DeleteResourceTypes, but each record's description and group
    ''' overwrite the row with the same key. A record whose key has no row on the device changes
    ''' nothing and is not inserted here.
    ''' </summary>
    Private Sub UpdateResourceTypes(cnn As SqlCeConnection,
                                     dtoResourceSyncList As List(Of dtoResourceSyncResourceType),
                                     StatusPrefix As String,
                                     dSetStatusText As [Delegate],
                                     dSetProgressMaximum As [Delegate],
                                     dSetProgressValue As [Delegate])

        ' The maximum comes from the list count, which matches the number of iterations, so the
        ' progress value ends at exactly the maximum.
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' ResourceGroup appears unbracketed while the other columns are bracketed; both forms name
        ' the same column.
        Using cmd As New SqlCeCommand("Update [tblResourceType] set [ResourceTypeDsc]=@ResourceTypeDsc,ResourceGroup=@ResourceGroup where [ResourceType]=@ResourceType;", cnn)
            AddResourceTypeCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            ' The list is walked in its own order, and each record becomes its own statement
            ' execution.
            For Each dtoResourceSyncResourceType In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Updating Resource Types {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                ' Rebinding all three parameters per record is what stops one record's values
                ' carrying over into the next.
                SetResourceTypeCommandParameters(cmd, dtoResourceSyncResourceType)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Adds one row per record using the same parameter set as the update. If an insert throws, the
    ''' earlier rows in the list have already been written.
    ''' </summary>
    Private Sub InsertResourceTypes(cnn As SqlCeConnection,
                                     dtoResourceSyncList As List(Of dtoResourceSyncResourceType),
                                     StatusPrefix As String,
                                     dSetStatusText As [Delegate],
                                     dSetProgressMaximum As [Delegate],
                                     dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' Values are matched to columns by parameter name, so the order of the column list only
        ' has to agree with the VALUES list, not with the order the parameters were added.
        Using cmd As New SqlCeCommand("INSERT INTO [tblResourceType] ([ResourceType],[ResourceTypeDsc],[ResourceGroup]) VALUES (@ResourceType,@ResourceTypeDsc,@ResourceGroup);", cnn)
            AddResourceTypeCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncResourceType In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Inserting Resource Types {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                ' The same Set method serves update and insert because both commands were built
                ' with isDelete = False and so hold the same three parameters.
                SetResourceTypeCommandParameters(cmd, dtoResourceSyncResourceType)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

#End Region

#Region "Schools"

    ''' <summary>
    ''' Declares the school key and, for non-delete commands, the name and five address parameters.
    ''' The sizes cap each text field: 100 for the name, 50 for each address line, town and county,
    ''' and 9 for the postcode.
    ''' </summary>
    Private Sub AddSchoolCommandParameters(cmd As SqlCeCommand,
                                           isDelete As Boolean)
        cmd.Parameters.Add("@SchoolId", SqlDbType.UniqueIdentifier, 16)
        ' A delete command gets only @SchoolId, so it must not be passed to
        ' SetSchoolCommandParameters.
        If isDelete = False Then
            cmd.Parameters.Add("@Name", SqlDbType.NVarChar, 100)
            cmd.Parameters.Add("@AddressLine1", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@AddressLine2", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@Town", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@County", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@Postcode", SqlDbType.NVarChar, 9)
        End If
    End Sub

    ''' <summary>
    ''' Copies all seven school fields straight across, without turning Nothing into empty strings.
    ''' This differs from SetResourceCommandParameters.
    ''' </summary>
    Private Sub SetSchoolCommandParameters(cmd As SqlCeCommand,
                                           dtoResourceSyncSchool As dtoResourceSyncSchool)
        cmd.Parameters("@SchoolId").Value = dtoResourceSyncSchool.SchoolId
        cmd.Parameters("@Name").Value = dtoResourceSyncSchool.Name
        cmd.Parameters("@AddressLine1").Value = dtoResourceSyncSchool.AddressLine1
        cmd.Parameters("@AddressLine2").Value = dtoResourceSyncSchool.AddressLine2
        cmd.Parameters("@Town").Value = dtoResourceSyncSchool.Town
        cmd.Parameters("@County").Value = dtoResourceSyncSchool.County
        cmd.Parameters("@Postcode").Value = dtoResourceSyncSchool.Postcode
    End Sub

    ''' <summary>
    ''' Removes school rows by key, one execution per key, with progress reported as in
    ''' DeleteResourceTypes.
    ''' </summary>
    Private Sub DeleteSchools(cnn As SqlCeConnection,
                              RecordsToDeleteList As List(Of Guid),
                              StatusPrefix As String,
                              dSetStatusText As [Delegate],
                              dSetProgressMaximum As [Delegate],
                              dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        Using cmd As New SqlCeCommand("Delete from [tblSchool] where [SchoolId]=@Schoolid;", cnn)
            AddSchoolCommandParameters(cmd, True)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each recordId In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Deleting Schools {i}/{RecordsToDeleteList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                ' The value is set on the single key parameter declared by
                ' AddSchoolCommandParameters with isDelete = True.
                cmd.Parameters("@SchoolID").Value = recordId
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Overwrites the name and all address columns of the row whose SchoolId matches; unmatched
    ''' keys change nothing.
    ''' </summary>
    Private Sub UpdateSchools(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncSchool),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' Every non-key column is set from the record, so an address field left empty in the
        ' record replaces whatever the row held.
        Using cmd As New SqlCeCommand("Update [tblSchool] set [Name]=@Name,[AddressLine1]=@AddressLine1,[AddressLine2]=@AddressLine2,[Town]=@Town,[County]=@County,[Postcode]=@Postcode where [SchoolId]=@SchoolId;", cnn)
            AddSchoolCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncSchool In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Updating Schools {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetSchoolCommandParameters(cmd, dtoResourceSyncSchool)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Writes one new school row per record, with progress counted from 1 to the list count.
    ''' </summary>
    Private Sub InsertSchools(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncSchool),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The column list and VALUES list pair up position by position, and each value is bound by
        ' parameter name.
        Using cmd As New SqlCeCommand("INSERT INTO [tblSchool] ([SchoolID],[Name],[AddressLine1],[AddressLine2],[Town],[County],[PostCode]) VALUES (@SchoolID,@Name,@AddressLine1,@AddressLine2,@Town,@County,@Postcode);", cnn)
            AddSchoolCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncSchool In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Inserting Schools {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetSchoolCommandParameters(cmd, dtoResourceSyncSchool)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub
#End Region

#Region "Repairers"

    Private Sub AddRepairerCommandParameters(cmd As SqlCeCommand,
                                           isDelete As Boolean)
        cmd.Parameters.Add("@RepairerId", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@Name", SqlDbType.NVarChar, 100)
        End If
    End Sub

    ''' <summary>
    ''' Called per record on an update or insert command built with isDelete = False, so both
    ''' parameters exist.
    ''' </summary>
    Private Sub SetRepairerCommandParameters(cmd As SqlCeCommand,
                                           dtoResourceSyncRepairer As dtoResourceSyncRepairer)
        cmd.Parameters("@RepairerId").Value = dtoResourceSyncRepairer.RepairerId
        cmd.Parameters("@Name").Value = dtoResourceSyncRepairer.Name
    End Sub

    ''' <summary>
    ''' Deletes repairer rows by key, one execution per key, reporting "Deleting Repairers i/count"
    ''' as each key is processed.
    ''' </summary>
    Private Sub DeleteRepairers(cnn As SqlCeConnection,
                              RecordsToDeleteList As List(Of Guid),
                              StatusPrefix As String,
                              dSetStatusText As [Delegate],
                              dSetProgressMaximum As [Delegate],
                              dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        Using cmd As New SqlCeCommand("Delete from [tblRepairer] where [RepairerId]=@Repairerid;", cnn)
            AddRepairerCommandParameters(cmd, True)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each recordId In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Deleting Repairers {i}/{RecordsToDeleteList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                ' Only the key needs a value here; the name parameter is not declared for delete
                ' commands.
                cmd.Parameters("@RepairerID").Value = recordId
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Renames each repairer whose key matches a row; the key itself is never changed by this
    ''' statement.
    ''' </summary>
    Private Sub UpdateRepairers(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncRepairer),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The WHERE clause uses the same @RepairerId value the Set method binds, so each execution
        ' touches at most the rows with that key.
        Using cmd As New SqlCeCommand("Update [tblRepairer] set [Name]=@Name where [RepairerId]=@RepairerId;", cnn)
            AddRepairerCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncRepairer In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Updating Repairers {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetRepairerCommandParameters(cmd, dtoResourceSyncRepairer)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Adds one repairer row per record; the progress maximum is set before the first insert.
    ''' </summary>
    Private Sub InsertRepairers(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncRepairer),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' The two columns receive the two parameters declared by AddRepairerCommandParameters with
        ' isDelete = False.
        Using cmd As New SqlCeCommand("INSERT INTO [tblRepairer] ([RepairerID],[Name]) VALUES (@RepairerID,@Name);", cnn)
            AddRepairerCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncRepairer In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Inserting Repairers {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetRepairerCommandParameters(cmd, dtoResourceSyncRepairer)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub
#End Region

#Region "Teachers"

    ''' <summary>
    ''' Declares the teacher key plus title and three name parts. The sizes are 10 for the title, 30
    ''' for first and middle names, and 50 for the last name.
    ''' </summary>
    Private Sub AddTeacherCommandParameters(cmd As SqlCeCommand,
                                           isDelete As Boolean)
        cmd.Parameters.Add("@TeacherId", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@Title", SqlDbType.NVarChar, 10)
            cmd.Parameters.Add("@FirstName", SqlDbType.NVarChar, 30)
            cmd.Parameters.Add("@MiddleName", SqlDbType.NVarChar, 30)
            cmd.Parameters.Add("@LastName", SqlDbType.NVarChar, 50)
        End If
    End Sub

    ''' <summary>
    ''' Sets all five teacher parameters from the record. This also serves the insert, whose column
    ''' order differs, because binding is by name.
    ''' </summary>
    Private Sub SetTeacherCommandParameters(cmd As SqlCeCommand,
                                           dtoResourceSyncTeacher As dtoResourceSyncTeacher)
        cmd.Parameters("@TeacherId").Value = dtoResourceSyncTeacher.TeacherId
        cmd.Parameters("@Title").Value = dtoResourceSyncTeacher.Title
        cmd.Parameters("@FirstName").Value = dtoResourceSyncTeacher.FirstName
        cmd.Parameters("@MiddleName").Value = dtoResourceSyncTeacher.MiddleName
        cmd.Parameters("@LastName").Value = dtoResourceSyncTeacher.LastName
    End Sub

    ''' <summary>
    ''' Deletes teacher rows by key, one execution per key. Progress reads "Deleting Teachers
    ''' i/count".
    ''' </summary>
    Private Sub DeleteTeachers(cnn As SqlCeConnection,
                              RecordsToDeleteList As List(Of Guid),
                              StatusPrefix As String,
                              dSetStatusText As [Delegate],
                              dSetProgressMaximum As [Delegate],
                              dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(RecordsToDeleteList.Count)
        Using cmd As New SqlCeCommand("Delete from [tblTeacher] where [TeacherId]=@TeacherId;", cnn)
            AddTeacherCommandParameters(cmd, True)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each recordId In RecordsToDeleteList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Deleting Teachers {i}/{RecordsToDeleteList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                cmd.Parameters("@TeacherId").Value = recordId
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Overwrites the title and name parts of each matching teacher row; records with no matching
    ''' row change nothing.
    ''' </summary>
    Private Sub UpdateTeachers(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncTeacher),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        Using cmd As New SqlCeCommand("Update [tblTeacher] set [Title]=@Title,[FirstName]=@FirstName,[MiddleName]=@MiddleName,[LastName]=@LastName where [TeacherId]=@TeacherId;", cnn)
            AddTeacherCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncTeacher In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Updating Teachers {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetTeacherCommandParameters(cmd, dtoResourceSyncTeacher)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Adds one teacher row per record on one prepared command, reporting each step through the
    ''' status and progress delegates.
    ''' </summary>
    Private Sub InsertTeachers(cnn As SqlCeConnection,
                               dtoResourceSyncList As List(Of dtoResourceSyncTeacher),
                               StatusPrefix As String,
                               dSetStatusText As [Delegate],
                               dSetProgressMaximum As [Delegate],
                               dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' TeacherId comes last in this column list, unlike the other inserts; the VALUES list
        ' follows the same order, so each column still gets its own parameter.
        Using cmd As New SqlCeCommand("INSERT INTO [tblTeacher] ([Title],[FirstName],[MiddleName],[LastName],[TeacherId]) VALUES (@Title,@FirstName,@MiddleName,@LastName,@TeacherId);", cnn)
            AddTeacherCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncTeacher In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Inserting Teachers {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetTeacherCommandParameters(cmd, dtoResourceSyncTeacher)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub
#End Region

#Region "Resources"

    ''' <summary>
    ''' The columns of tblResource as GetCEResource reads them. Only the key is added for a delete.
    ''' </summary>
    Private Sub AddResourceCommandParameters(cmd As SqlCeCommand,
                                             isDelete As Boolean)
        ' The key is declared even for non-delete commands, because the update filters on it and
        ' the insert writes it.
        cmd.Parameters.Add("@ResourceId", SqlDbType.UniqueIdentifier, 16)
        If isDelete = False Then
            cmd.Parameters.Add("@SerialNo", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@RefID", SqlDbType.NVarChar, 50)
            ' The disposal reason parameter holds at most one character.
            cmd.Parameters.Add("@DisposedOfReason", SqlDbType.NVarChar, 1)
            cmd.Parameters.Add("@DisposedOfDate", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateLastTested", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@DateLastStockTake", SqlDbType.DateTime, 8)
            cmd.Parameters.Add("@ResourceType", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@ResourceLocation", SqlDbType.UniqueIdentifier, 16)
            cmd.Parameters.Add("@Barcode", SqlDbType.NVarChar, 50)
            cmd.Parameters.Add("@ResourceStatus", SqlDbType.Int, 4)
            cmd.Parameters.Add("@Notes", SqlDbType.NVarChar, 4000)
        End If
    End Sub

    ''' <summary>
    ''' Use this only on commands built with isDelete = False. Dates not set go in as nulls, and the
    ''' status as its integer value, as the initialise writes it.
    ''' </summary>
    Private Sub SetResourceCommandParameters(cmd As SqlCeCommand,
                                             dtoResourceSyncResource As dtoResourceSyncResource)
        ' With lets every field below be read from the one record without repeating its name.
        With dtoResourceSyncResource
            cmd.Parameters("@ResourceId").Value = .ResourceId
            ' A Nothing string becomes an empty string here, so this path never writes a null text
            ' column. A record read by GetCEResource with a null SerialNo and written back
            ' therefore ends up with an empty SerialNo.
            cmd.Parameters("@SerialNo").Value = If(.SerialNo, "")
            cmd.Parameters("@RefID").Value = If(.RefID, "")
            cmd.Parameters("@DisposedOfReason").Value = If(.DisposedOfReason, "")
            ' CObj is needed because If must find a common type for both branches, and Date and
            ' DBNull share only Object. A record with no disposal date writes a null column rather
            ' than a default date.
            cmd.Parameters("@DisposedOfDate").Value = If(.DisposedOfDate.HasValue, CObj(.DisposedOfDate.Value), DBNull.Value)
            cmd.Parameters("@DateLastTested").Value = If(.DateLastTested.HasValue, CObj(.DateLastTested.Value), DBNull.Value)
            cmd.Parameters("@DateLastStockTake").Value = If(.DateLastStockTake.HasValue, CObj(.DateLastStockTake.Value), DBNull.Value)
            cmd.Parameters("@ResourceType").Value = .ResourceType
            cmd.Parameters("@ResourceLocation").Value = .ResourceLocation
            cmd.Parameters("@Barcode").Value = If(.Barcode, "")
            ' The database column is declared Int, so the status is converted before binding
            ' rather than left to the provider.
            cmd.Parameters("@ResourceStatus").Value = CInt(.ResourceStatus)
            cmd.Parameters("@Notes").Value = If(.Notes, "")
        End With
    End Sub

    ''' <summary>
    ''' Overwrites every column of the rows matched by key. A record with no row on the device
    ''' changes nothing.
    ''' </summary>
    Private Sub UpdateResources(cnn As SqlCeConnection,
                                dtoResourceSyncList As List(Of dtoResourceSyncResource),
                                StatusPrefix As String,
                                dSetStatusText As [Delegate],
                                dSetProgressMaximum As [Delegate],
                                dSetProgressValue As [Delegate])

        ' Uses the same prepared-command loop as the other updates, with the eleven non-key
        ' columns set from each record.
        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' ResourceId appears only in the WHERE clause, so an update never changes a row's key.
        Using cmd As New SqlCeCommand("Update [tblResource] set [SerialNo]=@SerialNo,[RefID]=@RefID,[DisposedOfReason]=@DisposedOfReason,[DisposedOfDate]=@DisposedOfDate,[DateLastTested]=@DateLastTested,[DateLastStockTake]=@DateLastStockTake,[ResourceType]=@ResourceType,[ResourceLocation]=@ResourceLocation,[Barcode]=@Barcode,[ResourceStatus]=@ResourceStatus,[Notes]=@Notes where [ResourceId]=@ResourceId;", cnn)
            AddResourceCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncResource In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Updating Resources {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetResourceCommandParameters(cmd, dtoResourceSyncResource)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Adds one resource row per record. Nothing in this method checks whether the key already
    ''' exists on the device.
    ''' </summary>
    Private Sub InsertResources(cnn As SqlCeConnection,
                                dtoResourceSyncList As List(Of dtoResourceSyncResource),
                                StatusPrefix As String,
                                dSetStatusText As [Delegate],
                                dSetProgressMaximum As [Delegate],
                                dSetProgressValue As [Delegate])

        dSetProgressMaximum.DynamicInvoke(dtoResourceSyncList.Count)
        ' All twelve columns are written, so every value comes from the record through
        ' SetResourceCommandParameters, with no defaults applied.
        Using cmd As New SqlCeCommand("INSERT INTO [tblResource] ([ResourceId],[SerialNo],[RefID],[DisposedOfReason],[DisposedOfDate],[DateLastTested],[DateLastStockTake],[ResourceType],[ResourceLocation],[Barcode],[ResourceStatus],[Notes]) VALUES (@ResourceId,@SerialNo,@RefID,@DisposedOfReason,@DisposedOfDate,@DateLastTested,@DateLastStockTake,@ResourceType,@ResourceLocation,@Barcode,@ResourceStatus,@Notes);", cnn)
            AddResourceCommandParameters(cmd, False)
            cmd.Prepare()
            Dim i As Integer = 0
            For Each dtoResourceSyncResource In dtoResourceSyncList
                i += 1
                dSetStatusText.DynamicInvoke($"{StatusPrefix} - Inserting Resources {i}/{dtoResourceSyncList.Count}")
                dSetProgressValue.DynamicInvoke(i)
                SetResourceCommandParameters(cmd, dtoResourceSyncResource)
                cmd.ExecuteNonQuery()
            Next
        End Using

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads one resource row by key into a new data object, or returns Nothing when the key is not
    ''' on the device. Columns are read by name, so the column order behind select * does not
    ''' matter.
    ''' </summary>
    Private Function GetCEResource(cnn As SqlCeConnection,
                                   ResourceId As Guid) As dtoResourceSyncResource

        Dim ret As dtoResourceSyncResource = Nothing
        ' The connection is used as given, so the caller must have opened it before calling.
        Using cmd As New SqlCeCommand("select * from tblResource where ResourceId = @ResourceId", cnn)
            ' This overload takes the Guid as a value and infers the parameter type from it,
            ' unlike the sized declarations used by the write commands.
            cmd.Parameters.Add("@ResourceId", ResourceId)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader
                ' Only the first row is read. A key lookup is expected to find at most one row,
                ' and no Read leaves ret as Nothing.
                If rdr.Read = True Then
                    ret = New dtoResourceSyncResource
                    ret.Barcode = CStr(rdr.Item("Barcode"))
                    ret.ResourceId = rdr("ResourceID")
                    ' IIf evaluates both branches and returns Object. A null column hands back
                    ' Nothing, which leaves the date without a value, the same state
                    ' SetResourceCommandParameters later writes back as a database null.
                    ret.DateLastStockTake = IIf(IsDBNull(rdr.Item("DateLastStockTake")), Nothing, rdr.Item("DateLastStockTake"))
                    ret.DateLastTested = IIf(IsDBNull(rdr.Item("DateLastTested")), Nothing, rdr.Item("DateLastTested"))
                    ret.DisposedOfDate = IIf(IsDBNull(rdr.Item("DisposedOfDate")), Nothing, rdr.Item("DisposedOfDate"))
                    ' Nullable text columns become Nothing when null, and ResourceStatus is
                    ' converted with CStr with no null check.
                    ret.DisposedOfReason = If(IsDBNull(rdr.Item("DisposedOfReason")), Nothing, CStr(rdr.Item("DisposedOfReason")))
                    ret.RefID = If(IsDBNull(rdr.Item("RefID")), Nothing, CStr(rdr.Item("RefID")))
                    ' The location and type keys are assigned directly from the reader, with no
                    ' null handling.
                    ret.ResourceLocation = rdr("ResourceLocation")
                    ret.ResourceStatus = CStr(rdr.Item("ResourceStatus"))
                    ret.ResourceType = rdr("ResourceType")
                    ret.SerialNo = If(IsDBNull(rdr.Item("SerialNo")), Nothing, CStr(rdr.Item("SerialNo")))
                    ret.Notes = If(IsDBNull(rdr.Item("Notes")), Nothing, CStr(rdr.Item("Notes")))
                End If
            End Using
        End Using
        ' The reader and command are disposed before returning, so the caller gets a plain data
        ' object with no open database resources.
        Return ret

    End Function

    ''' <summary>
    ''' Looks up one centre by key and fills only its key and name, returning Nothing when no row
    ''' matches.
    ''' </summary>
    Private Function GetCECentre(cnn As SqlCeConnection,
                                   CentreId As Guid) As dtoResourceSyncCentre

        Dim ret As dtoResourceSyncCentre = Nothing
        Using cmd As New SqlCeCommand("select * from tblCentre where CentreId = @CentreId", cnn)
            ' The key is bound by value, as in GetCEResource, so its type comes from the Guid
            ' argument.
            cmd.Parameters.Add("@CentreId", CentreId)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader
                If rdr.Read = True Then
                    ret = New dtoResourceSyncCentre
                    With ret
                        .CentreId = rdr("CentreID")
                        ' Name is assigned from the reader without a null check, unlike the school
                        ' address fields below.
                        .Name = rdr("Name")
                    End With
                End If
            End Using
        End Using
        ' ret is still Nothing here if Read found no row.
        Return ret

    End Function

    ''' <summary>
    ''' Reads one school by key. Unlike GetCEResource, null address columns come back as empty
    ''' strings rather than Nothing.
    ''' </summary>
    Private Function GetCESchool(cnn As SqlCeConnection,
                                 SchoolId As Guid) As dtoResourceSyncSchool

        Dim ret As dtoResourceSyncSchool = Nothing
        Using cmd As New SqlCeCommand("select * from tblSchool where SchoolId = @SchoolId", cnn)
            cmd.Parameters.Add("@SchoolId", SchoolId)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader
                If rdr.Read = True Then
                    ret = New dtoResourceSyncSchool
                    With ret
                        .SchoolId = rdr("SchoolID")
                        .Name = rdr("Name")
                        ' A null AddressLine1 becomes an empty string, so callers can compare or
                        ' display address fields without checking for Nothing.
                        .AddressLine1 = IIf(IsDBNull(rdr.Item("AddressLine1")), "", rdr.Item("AddressLine1"))
                        .AddressLine2 = IIf(IsDBNull(rdr.Item("AddressLine2")), "", rdr.Item("AddressLine2"))
                        .Town = IIf(IsDBNull(rdr.Item("Town")), "", rdr.Item("Town"))
                        .County = IIf(IsDBNull(rdr.Item("County")), "", rdr.Item("County"))
                        .Postcode = IIf(IsDBNull(rdr.Item("Postcode")), "", rdr.Item("Postcode"))
                    End With
                End If
            End Using
        End Using
        ' A missing school returns Nothing, so the caller tells "not on the device" apart from
        ' "present with blank fields" by testing for Nothing.
        Return ret

    End Function

#End Region

End Class
