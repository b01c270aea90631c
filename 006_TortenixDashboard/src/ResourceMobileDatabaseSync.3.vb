' Reads single rows from the SQL Server CE mobile database into dto objects keyed by a Guid, marks
' sync queue entries as synced, and manages a configuration table that records a database version
' and an application version. Every method uses an open SqlCeConnection supplied by the caller and
' disposes each command and reader it creates, so the connection stays open when the method
' returns. The row getters return Nothing when no row matches. The upgrade steps and the
' configuration reader catch exceptions and report them through False or Nothing, while the other
' methods let exceptions reach the caller. GetCEDatebaseConfig creates the configuration table on
' first use; the caller decides the order in which the version reads, upgrades and
' UpdateConfiguration run.
Imports Microsoft.SqlServerCe.Client
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Partial Public Class ResourceMobileDatabaseSync

#Region "Sync Code"

#Region "CE Code"

    ''' <summary>
    ''' Only one Read is made, so at most the first matching row is returned, and Nothing means no
    ''' teacher has that id. Every column is copied without a DBNull check, so a NULL in any of them
    ''' makes the conversion throw, and that exception reaches the caller.
    ''' </summary>
    Private Function GetCETeacher(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, TeacherId As System.Guid) As dtoResourceSyncTeacher
        Dim p As dtoResourceSyncTeacher = Nothing
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblTeacher where TeacherId = @TeacherId", cnn)
            cmd.Parameters.Add("@TeacherId", TeacherId)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    p = New dtoResourceSyncTeacher
                    With p
                        .TeacherId = rdr("TeacherID")
                        .FirstName = rdr("FirstName")
                        .LastName = rdr("LastName")
                        .MiddleName = rdr("MiddleName")
                        .Title = rdr("Title")
                    End With
                End If
            End Using
        End Using
        Return p
    End Function


    ''' <summary>
    ''' Same pattern as GetCETeacher. Only the first matching row is used, Nothing means no match,
    ''' and both columns must be non-NULL or the conversion throws.
    ''' </summary>
    Private Function GetCERepairer(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, RepairerId As System.Guid) As dtoResourceSyncRepairer
        Dim p As dtoResourceSyncRepairer = Nothing
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblRepairer where RepairerId = @RepairerId", cnn)
            cmd.Parameters.Add("@RepairerId", RepairerId)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    p = New dtoResourceSyncRepairer
                    With p
                        .RepairerID = rdr("RepairerID")
                        .Name = rdr("Name")
                    End With
                End If
            End Using
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Any exception is passed on to the caller; Nothing is returned only when no row matches.
    ''' </summary>
    Private Function GetCEResourceHireLoanAssignment(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, ResourceHireLoanAssignment As System.Guid) As Tortenix.DataObject.dtoResourceSyncResourceHireLoanAssignment
        Try
            Dim ret As dtoResourceSyncResourceHireLoanAssignment = Nothing
            Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblResourceHireLoanAssignment where ResourceHireLoanAssignment = @ResourceHireLoanAssignment", cnn)
                cmd.Parameters.Add("@ResourceHireLoanAssignment", ResourceHireLoanAssignment)
                Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                    If rdr.Read() Then
                        ret = New dtoResourceSyncResourceHireLoanAssignment
                        With ret
                            ' IIf evaluates both arguments and returns Object. A NULL column
                            ' yields Nothing, which becomes the default of the property's type: no
                            ' value for a nullable type, or the zero date for a plain Date.
                            .DateProvided = IIf(IsDBNull(rdr("DateProvided")), Nothing, rdr("DateProvided"))
                            .DateReturned = IIf(IsDBNull(rdr("DateReturned")), Nothing, rdr("DateReturned"))
                            ' The two Guid keys and ResourceId have no DBNull guard, so the row
                            ' must carry values for them.
                            .ResourceHireLoanRequirement = rdr("ResourceHireLoanRequirement")
                            .ResourceHireLoanAssignment = rdr("ResourceHireLoanAssignment")
                            .ResourceId = rdr("ResourceId")
                            .DateReturnDue = IIf(IsDBNull(rdr("DateReturnDue")), Nothing, rdr("DateReturnDue"))
                        End With
                    End If
                End Using
            End Using
            Return ret
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row whose key matches, or Nothing when none does. Exceptions are not
    ''' caught here.
    ''' </summary>
    Private Function GetCEResourceHireLoanRequirement(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, ResourceHireLoanRequirement As System.Guid) As Tortenix.DataObject.dtoResourceSyncResourceHireLoanRequirement
        Dim ret As dtoResourceSyncResourceHireLoanRequirement = Nothing
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblResourceHireLoanRequirement where ResourceHireLoanRequirement = @ResourceHireLoanRequirement", cnn)
            cmd.Parameters.Add("@ResourceHireLoanRequirement", ResourceHireLoanRequirement)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    ret = New dtoResourceSyncResourceHireLoanRequirement
                    With ret
                        .ResourceHireLoanRequirement = rdr("ResourceHireLoanRequirement")
                        .HireID = rdr("HireId")
                        ' ResourceType is the only column allowed to be NULL. Quantity,
                        ' QuantityAssigned and QuantityWithHirer must hold values or the
                        ' conversion throws.
                        .ResourceType = IIf(IsDBNull(rdr("ResourceType")), Nothing, rdr("ResourceType"))
                        .Quantity = rdr("Quantity")
                        .QuantityAssigned = rdr("QuantityAssigned")
                        .QuantityWithHirer = rdr("QuantityWithHirer")
                    End With
                End If
            End Using
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Looks up the hire loan by HireID and returns the first matching row, or Nothing when no row
    ''' matches.
    ''' </summary>
    Private Function GetCEResourceHireLoan(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, HireID As System.Guid) As Tortenix.DataObject.dtoResourceSyncResourceHireLoan
        Dim ret As dtoResourceSyncResourceHireLoan = Nothing
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblResourceHireLoan where HireID = @HireID", cnn)
            cmd.Parameters.Add("@HireID", HireID)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    ret = New dtoResourceSyncResourceHireLoan
                    With ret
                        .ContactId = rdr("ContactID")
                        .DateHireAgreementEnds = IIf(IsDBNull(rdr("DateHireAgreementEnds")), Nothing, rdr("DateHireAgreementEnds"))
                        .DateOfAgreement = rdr("DateOfAgreement")
                        .DateSignedHireAgreement = IIf(IsDBNull(rdr("DateSignedHireAgreement")), Nothing, rdr("DateSignedHireAgreement"))
                        .HireId = rdr("HireId")
                        ' Unlike the nullable dates, NULL notes become an empty string rather than
                        ' Nothing, so HireNotes is never Nothing for a row that was found.
                        .HireNotes = IIf(IsDBNull(rdr("HireNotes")), "", rdr("HireNotes"))
                        .HireType = rdr("HireType")
                        .IsHire = rdr("IsHire")
                        ' The pupil names, ContactID, HireType, IsHire and DateOfAgreement are
                        ' read without a DBNull check and must be present.
                        .PupilFirstName = rdr("PupilFirstName")
                        .PupilLastName = rdr("PupilLastName")
                    End With
                End If
            End Using
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Returns the first repair row for the id, or Nothing when none matches.
    ''' </summary>
    Private Function GetCEResourceRepair(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, ResourceRepairID As System.Guid) As Tortenix.DataObject.dtoResourceSyncResourceRepair
        Dim p As dtoResourceSyncResourceRepair = Nothing
        Using cmd As New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblResourceRepair where ResourceRepairID = @ResourceRepairID", cnn)
            cmd.Parameters.Add("@ResourceRepairID", ResourceRepairID)
            Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    p = New dtoResourceSyncResourceRepair
                    With p
                        ' CostOfRepair and Notes are converted as-is, so a NULL in either throws.
                        .CostOfRepair = rdr("CostOfRepair")
                        .Notes = rdr("Notes")
                        ' The If operator here does the same job as the IIf calls elsewhere: the
                        ' optional repairer and both repair dates become Nothing when the column
                        ' is NULL.
                        .RepairerID = If(IsDBNull(rdr("RepairerID")), Nothing, rdr("RepairerID"))
                        .ResourceID = rdr("ResourceID")
                        .ResourceRepairID = rdr("ResourceRepairID")
                        .ReturnedFromRepair = If(IsDBNull(rdr("ReturnedFromRepair")), Nothing, rdr("ReturnedFromRepair"))
                        .SentToRepair = If(IsDBNull(rdr("SentToRepair")), Nothing, rdr("SentToRepair"))
                    End With
                End If
            End Using
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Sets SyncDate from the database's own getDate() rather than from a time passed in. An
    ''' unknown SyncQueue number updates zero rows and raises no error.
    ''' </summary>
    Private Sub UpdateCESyncQueue(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, SyncQueue As Integer)
        Dim cmdMain As Microsoft.SqlServerCe.Client.SqlCeCommand = Nothing
        cmdMain = New Microsoft.SqlServerCe.Client.SqlCeCommand("update tblSyncQueue set SyncDate=getDate() where SyncQueue=@SyncQueue", cnn)
        ' Wrapping the already created command in Using disposes it even when ExecuteNonQuery
        ' throws.
        Using cmdMain
            cmdMain.Parameters.AddWithValue("@SyncQueue", SyncQueue)
            cmdMain.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The update has no WHERE clause, so it overwrites every row in tblConfiguration.
    ''' GetCEDatebaseConfig seeds that table with a single row, so normally one row is written.
    ''' Exceptions reach the caller.
    ''' </summary>
    Private Sub UpdateConfiguration(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection, dtoResourceSyncConfiguration As dtoResourceSyncConfiguration)
        Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("update tblConfiguration set DatabaseVersion=@DatabaseVersion,ApplicationVersion=@ApplicationVersion", cnn)
            cmd.Parameters.AddWithValue("@ApplicationVersion", dtoResourceSyncConfiguration.ApplicationVersion)
            cmd.Parameters.AddWithValue("@DatabaseVersion", dtoResourceSyncConfiguration.DatabaseVersion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds five address columns to tblschool and returns True, or returns False at the first
    ''' exception. Nothing here rolls back statements that already ran, so a failure part way
    ''' through leaves the earlier columns added.
    ''' </summary>
    Private Function UpgradeCEDatabaseToVersionOne(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection) As Boolean
        Try
            Dim sql As String = ""
            ' Emptying tblschool first means no existing row can hold NULL in a new column when
            ' that column is altered to NOT NULL. Once this delete runs, the school rows are gone
            ' whatever happens afterwards.
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("delete from tblschool", cnn)
                cmd.ExecuteNonQuery()
            End Using
            ' Each column is added as nullable and then tightened to NOT NULL in the same command
            ' text. The same pattern repeats for every column below.
            sql = "alter table tblschool add column AddressLine1 nvarchar(50) null;"
            sql += " alter table tblschool alter column AddressLine1 nvarchar(50) not null"
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand(sql, cnn)
                cmd.ExecuteNonQuery()
            End Using
            sql = "alter table tblschool add column AddressLine2 nvarchar(50) null;"
            sql += " alter table tblschool alter column AddressLine2 nvarchar(50) not null"
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand(sql, cnn)
                cmd.ExecuteNonQuery()
            End Using
            sql = "alter table tblschool add column Town nvarchar(50) null;"
            sql += " alter table tblschool alter column Town nvarchar(50) not null"
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand(sql, cnn)
                cmd.ExecuteNonQuery()
            End Using
            sql = "alter table tblschool add column County nvarchar(50) null;"
            sql += " alter table tblschool alter column County nvarchar(50) not null"
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand(sql, cnn)
                cmd.ExecuteNonQuery()
            End Using
            ' Postcode is limited to 9 characters, while the other address fields allow 50.
            sql = "alter table tblschool add column Postcode nvarchar(9) null;"
            sql += " alter table tblschool alter column Postcode nvarchar(9) not null"
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand(sql, cnn)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a required QuantityAssigned column to tblResourceHireLoan in three steps. It returns
    ''' False at the first failure and leaves any earlier step in place.
    ''' </summary>
    Private Function UpgradeCEDatabaseToVersionTwo(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection) As Boolean
        Try
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("alter table tblResourceHireLoan add column QuantityAssigned int null", cnn)
                cmd.ExecuteNonQuery()
            End Using
            ' Filling every existing row with 0 before the NOT NULL change lets the alter succeed.
            ' For example, a table with 12 rows ends with 12 zeros instead of 12 NULLs that would
            ' block the constraint.
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("update tblResourceHireLoan set QuantityAssigned=0", cnn)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("alter table tblResourceHireLoan alter column QuantityAssigned int not null", cnn)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the version row, first creating tblConfiguration with a seed row of (0,0) if the
    ''' table is missing. A never-configured database therefore reports DatabaseVersion 0 and
    ''' ApplicationVersion 0. Any exception, including a failure to create the table, returns
    ''' Nothing, and so does a table that exists but holds no row.
    ''' </summary>
    Private Function GetCEDatebaseConfig(cnn As Microsoft.SqlServerCe.Client.SqlCeConnection) As dtoResourceSyncConfiguration
        Try
            Dim tableFound As Boolean = False
            Dim ret As dtoResourceSyncConfiguration = Nothing
            ' Any returned row means the table exists; none of the column values are inspected.
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from information_schema.tables where table_name = 'tblConfiguration'", cnn)
                Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                    If rdr.Read() Then
                        tableFound = True
                    Else
                        tableFound = False
                    End If
                End Using
            End Using
            ' The create and the seed insert run only together, so a table created here always
            ' starts with exactly one row.
            If tableFound = False Then
                Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("create table tblConfiguration (DatabaseVersion int not null, ApplicationVersion int not null)", cnn)
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("insert into tblConfiguration (DatabaseVersion, ApplicationVersion) values(0,0)", cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            ' Only the first row is read. If the table held several rows, the others would be
            ' ignored here even though UpdateConfiguration rewrites them all.
            Using cmd As Microsoft.SqlServerCe.Client.SqlCeCommand = New Microsoft.SqlServerCe.Client.SqlCeCommand("select * from tblConfiguration", cnn)
                Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                    If rdr.Read() Then
                        ret = New dtoResourceSyncConfiguration
                        ret.DatabaseVersion = rdr("DatabaseVersion")
                        ret.ApplicationVersion = rdr("ApplicationVersion")
                    End If
                End Using
            End Using
            Return ret
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "Test Sync Data Code"

    ''' <summary>
    ''' Appends a fixed batch of items to the caller's lists, each with a SyncQueue whose RowState
    ''' is 2, and returns the sum of all five list counts. That sum includes anything the lists
    ''' already held: starting from empty lists it returns 1 + 4 + 1 + 1 + 1 = 8.
    ''' </summary>
    Private Function GetTestMobileChanges(ResourceSyncItemList As List(Of ResourceSyncItem), ResourceHireLoanAssignmentSyncItemList As List(Of ResourceHireLoanAssignmentSyncItem), ResourceHireLoanRequirementSyncItemList As List(Of ResourceHireLoanRequirementSyncItem), ResourceHireLoanSyncItemList As List(Of ResourceHireLoanSyncItem), ResourceRepairSyncItemList As List(Of ResourceRepairSyncItem), dsetProgressMaximum As System.Delegate, dsetProgressValue As System.Delegate, dSetStatusText As System.Delegate) As Integer
        Dim p11 As ResourceSyncItem = New ResourceSyncItem
        p11.SyncQueue = New SyncQueue With {.RowState = 2}
        p11.dtoResourceSyncResource = New dtoResourceSyncResource With {.ResourceId = Guid.Parse("19A36135-C8E1-4C28-B779-53921AAE8AD6"), .SerialNo = "654321", .RefID = "999998", .DisposedOfReason = "U", .ResourceStatus = "0", .ResourceType = New Guid("9777AFD5-3224-490E-B0AC-03187D97E029"), .ResourceLocation = New Guid("97CD705E-4393-48E1-B078-16EB0526B333"), .Barcode = "Barcode", .Notes = "Notes"}
        ResourceSyncItemList.Add(p11)
        Dim p As ResourceHireLoanSyncItem = New ResourceHireLoanSyncItem
        p.SyncQueue = New SyncQueue With {.RowState = 2}
        ' This HireId is the same Guid the requirement below uses as HireID, so the requirement
        ' belongs to this hire loan.
        p.dtoResourceSyncResourceHireLoan = New dtoResourceSyncResourceHireLoan With {.HireId = New Guid("F1DD2E41-6F45-4B9C-9AEE-D2CBEEC520D5"), .DateOfAgreement = New Date(2014, 9, 16), .HireType = "S", .HireNotes = "Resource Sync Edited", .ContactId = New Guid("75D55EF4-93BB-4AE7-8DDC-2F0AB038DB8F"), .IsHire = True, .PupilFirstName = "", .PupilLastName = ""}
        ResourceHireLoanSyncItemList.Add(p)
        Dim p2 As ResourceHireLoanRequirementSyncItem = New ResourceHireLoanRequirementSyncItem()
        p2.SyncQueue = New SyncQueue With {.RowState = 2}
        ' The requirement's own id is the one the first assignment points to, and its ResourceType
        ' matches the resource added above.
        p2.dtoResourceSyncResourceHireLoanRequirement = New dtoResourceSyncResourceHireLoanRequirement With {.ResourceHireLoanRequirement = New Guid("C255124F-48AA-4A23-B91C-5839BA678B35"), .HireID = New Guid("F1DD2E41-6F45-4B9C-9AEE-D2CBEEC520D5"), .ResourceType = New Guid("9777AFD5-3224-490E-B0AC-03187D97E029"), .Quantity = 5, .QuantityAssigned = 4, .QuantityWithHirer = 3}
        ResourceHireLoanRequirementSyncItemList.Add(p2)
        Dim p5 As ResourceHireLoanAssignmentSyncItem = New ResourceHireLoanAssignmentSyncItem()
        p5.SyncQueue = New SyncQueue With {.RowState = 2}
        ' This assignment ties the resource from p11 to the requirement from p2, completing the
        ' chain from hire loan through requirement to resource.
        p5.dtoResourceSyncResourceHireLoanAssignment = New dtoResourceSyncResourceHireLoanAssignment With {.ResourceHireLoanAssignment = New Guid("8FD5D38F-984A-48D2-A38B-892B84343A4A"), .ResourceId = New Guid("19A36135-C8E1-4C28-B779-53921AAE8AD6"), .ResourceHireLoanRequirement = New Guid("C255124F-48AA-4A23-B91C-5839BA678B35")}
        ResourceHireLoanAssignmentSyncItemList.Add(p5)
        Dim p12 As ResourceRepairSyncItem = New ResourceRepairSyncItem
        p12.SyncQueue = New SyncQueue With {.RowState = 2}
        ' The repair refers to the same ResourceID as p11, so it attaches to the resource created
        ' at the start of this batch.
        p12.dtoResourceSyncResourceRepair = New dtoResourceSyncResourceRepair With {.ResourceRepairID = New Guid("20561FE7-0822-4730-9651-536C05B20646"), .ResourceID = New Guid("19A36135-C8E1-4C28-B779-53921AAE8AD6"), .SentToRepair = New Date(2014, 9, 13), .CostOfRepair = 7, .Notes = "Added through sync", .RepairerID = New Guid("ADA422DE-407C-4DD8-AAB1-B4CC1EC8DC33")}
        ResourceRepairSyncItemList.Add(p12)
        Dim p6 As ResourceHireLoanAssignmentSyncItem = New ResourceHireLoanAssignmentSyncItem
        p6.SyncQueue = New SyncQueue With {.RowState = 2}
        ' The remaining three assignments point to resources and requirements that are not created
        ' in this batch. p7 and p8 share one requirement id.
        p6.dtoResourceSyncResourceHireLoanAssignment = New dtoResourceSyncResourceHireLoanAssignment With {.ResourceHireLoanAssignment = New Guid("3B429D7C-FD7E-4B4E-A958-704C30CDD1F1"), .ResourceId = New Guid("A3FE379C-5B2C-478A-916C-4BCE21B8C0CC"), .ResourceHireLoanRequirement = New Guid("1231C063-7037-4DF9-8126-246DB037D840"), .DateProvided = New Date(2014, 9, 13), .DateReturned = New Date(2014, 9, 15)}
        ResourceHireLoanAssignmentSyncItemList.Add(p6)
        Dim p7 As ResourceHireLoanAssignmentSyncItem = New ResourceHireLoanAssignmentSyncItem
        p7.SyncQueue = New SyncQueue With {.RowState = 2}
        p7.dtoResourceSyncResourceHireLoanAssignment = New dtoResourceSyncResourceHireLoanAssignment With {.ResourceHireLoanAssignment = New Guid("80BD7C2E-D345-4CB0-87B2-2FB5ED065CDB"), .ResourceId = New Guid("C2F9D98E-ABA9-4E1D-8DA4-D27449C016BA"), .ResourceHireLoanRequirement = New Guid("7CB15108-58BD-459A-81F5-47906A9E2B87"), .DateReturnDue = New Date(2014, 9, 18)}
        ResourceHireLoanAssignmentSyncItemList.Add(p7)
        Dim p8 As ResourceHireLoanAssignmentSyncItem = New ResourceHireLoanAssignmentSyncItem
        p8.SyncQueue = New SyncQueue With {.RowState = 2}
        p8.dtoResourceSyncResourceHireLoanAssignment = New dtoResourceSyncResourceHireLoanAssignment With {.ResourceHireLoanAssignment = New Guid("DBBBFD41-EA38-48B4-8072-DC165ABD2BAC"), .ResourceId = New Guid("559E1E7C-17D3-4F93-8630-FD5D7CD637CA"), .ResourceHireLoanRequirement = New Guid("7CB15108-58BD-459A-81F5-47906A9E2B87"), .DateProvided = New Date(2014, 9, 17), .DateReturned = New Date(2014, 9, 18)}
        ResourceHireLoanAssignmentSyncItemList.Add(p8)
        ' Counting the lists after adding to them means the result reflects their full contents,
        ' not just the eight items added here.
        Return ResourceSyncItemList.Count + ResourceHireLoanAssignmentSyncItemList.Count + ResourceHireLoanRequirementSyncItemList.Count + ResourceHireLoanSyncItemList.Count + ResourceRepairSyncItemList.Count
    End Function
#End Region


#End Region


End Class
