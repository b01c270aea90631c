' Keeps a local SQLite copy of the VisionAssignment table in step with a fixed schema version,
' maps its rows to lookup models, and forwards typed queries for assignments to the server.
' ValidateLocalTable runs before local reads: it compares the version recorded in tblSyncTables
' with the code's version and rebuilds the table and its indexes when they differ or the table is
' missing. ReadLookup and LookupSQL work on that local table, choosing the Master variant with the
' same flag. The Select methods turn their Guid arguments into a query string and pass it, with a
' route name and the master flag, to the inherited GetListAsync.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text
Imports Newtonsoft.Json

Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The parameterless base constructor still runs implicitly before the key is stored.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' ReplyObject is True when the table was already valid or had already been checked, and False
    ''' when it was just built or rebuilt. On any failure Success is False and the error context of
    ''' the failing step is copied across.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        'Validate local Table
        Dim Context As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The table, index and tblSyncTables names all derive from this, so with the master flag
        ' set an index becomes tblVisionAssignmentMaster_TeacherID.
        Dim ObjectName As String = "tblVisionAssignment"
        If UseMasterDatabase Then
            ObjectName += "Master"
        End If
        ' A name already in ValidatedObjectList skips every check, so later calls cost nothing
        ' once validation has succeeded.
        If Not LocalDatabase.ValidatedObjectList.Contains(ObjectName) Then

            ' The schema version this code builds. Raising it makes every existing local copy be
            ' dropped and rebuilt on its next validation.
            Dim NewVersionNo As Integer = 1

            ' The version is read before the table check so that a failed read stops validation
            ' before any table is touched.
            Dim islocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(ObjectName)

            If Not islocalVersionNo.Success Then
                Context = islocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return Context
            End If

            Dim TableExists = LocalDatabase.TableExists(ObjectName)
            ' On failure the TableExists context is returned as it stands, not copied into
            ' Context.
            If Not TableExists.Success Then Return TableExists
            ' Rebuilds when the stored version differs or the table is gone. Stored 1 with the
            ' table present skips this block, while stored 0, -1 or 2 all lead to a rebuild.
            If islocalVersionNo.ReplyObject <> NewVersionNo OrElse Not TableExists.ReplyObject Then

                ' Drop Table
                If TableExists.ReplyObject Then
                    ' Dropping discards every local row, so a version change always starts from an
                    ' empty table.
                    Dim dropTableContext = LocalDatabase.ExecuteLocalSQL($"Drop table {If(ObjectName, "")}")
                    If Not dropTableContext.Success Then
                        Context.Success = False
                        Context.ErrorContext = dropTableContext.ErrorContext
                        Return Context
                    End If
                End If

                'Build Table
                Dim sql As New StringBuilder
                ' The bracketed types are written as they appear here. Only the NULL and Not NULL
                ' flags decide which columns ReadLookup can read directly.
                sql.AppendLine($"CREATE TABLE {ObjectName}(")
                sql.AppendLine("  [VisionAssignment] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [VisionPeriod] [text]  Not NULL, ")
                sql.AppendLine("  [VisionWorkflow] [text]  Not NULL, ")
                sql.AppendLine("  [TeacherID] [text]  Not NULL, ")
                sql.AppendLine("  [Partner] [text]  NULL, ")
                sql.AppendLine("  [PartnerRequested] [datetime]  NULL, ")
                sql.AppendLine("  [PartnerResponseDate] [datetime]  NULL, ")
                sql.AppendLine("  [PartnerResponse] [tinyint]  NULL, ")
                sql.AppendLine("  [PartnerResponseNote] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [Moderator] [text]  NULL, ")
                sql.AppendLine("  [ModeratorRequested] [datetime]  NULL, ")
                sql.AppendLine("  [ModeratorResponseDate] [datetime]  NULL, ")
                sql.AppendLine("  [ModeratorResponse] [tinyint]  Not NULL, ")
                sql.AppendLine("  [ModeratorResponseNote] [nvarchar]  Not NULL, ")

                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' The steps run in a fixed order: create the table, then each index, then record
                ' the version. A failure at any step returns at once, and the version is then
                ' never recorded.
                Dim createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                'Build Indexes
                sql = New StringBuilder
                ' Each index is a separate statement because ExecuteLocalSQL receives one string
                ' per call. The single-column indexes cover teacher, moderator, partner, workflow
                ' and period lookups.
                sql.AppendLine($"CREATE INDEX {ObjectName}_TeacherID On {ObjectName} (TeacherID)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_Moderator On {ObjectName} (Moderator)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_Partner On {ObjectName} (Partner)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionWorkflow On {ObjectName} (VisionWorkflow)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionPeriod On {ObjectName} (VisionPeriod)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                ' These composite indexes start with VisionPeriod, matching the server queries
                ' below that pair a period with a workflow, partner or moderator.
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionPeriodVisionWorkflow On {ObjectName} (VisionPeriod,VisionWorkflow)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionPeriodTeacherID On {ObjectName} (VisionPeriod,TeacherID)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionPeriodPartner On {ObjectName} (VisionPeriod,Partner)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                sql = New StringBuilder
                sql.AppendLine($"CREATE INDEX {ObjectName}_VisionPeriodModerator On {ObjectName} (VisionPeriod,Moderator)")
                createTableContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createTableContext.Success Then
                    Context.Success = False
                    Context.ErrorContext = createTableContext.ErrorContext
                    Return Context
                End If

                'Add Table to SyncTables
                If islocalVersionNo.ReplyObject = -1 Then
                    ' A stored version of -1 is treated as having no tblSyncTables row yet, so one
                    ' is inserted. Any other value updates the existing row instead.
                    createTableContext = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{ObjectName}',{NewVersionNo})")
                    If Not createTableContext.Success Then
                        Context.Success = False
                        Context.ErrorContext = createTableContext.ErrorContext
                        Return Context
                    End If
                Else
                    createTableContext = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={NewVersionNo} where TableName = '{ObjectName}'")
                    If Not createTableContext.Success Then
                        Context.Success = False
                        Context.ErrorContext = createTableContext.ErrorContext
                        Return Context
                    End If
                End If

                ' Signals to the caller that the table is new and empty and has no synced rows.
                Context.ReplyObject = False

            End If
            ' Reached both after a rebuild and when the table was already valid. The early returns
            ' on failure skip it, so a failed validation is tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add($"{If(ObjectName, "")}")
        End If

        Return Context

    End Function
    ''' <summary>
    ''' Expects a reader positioned on a row of the table built above. Key and note columns are read
    ''' with direct casts, and the columns that allow NULL go through ReadSQLiteNullable with a type
    ''' name.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionAssignmentModel
        Dim model As New LKVisionAssignmentModel

        ' Guids are stored as text, so each one is parsed back. Text that is not a valid Guid
        ' makes Guid.Parse throw.
        model.VisionAssignment = Guid.Parse(CType(sdr("VisionAssignment"), String))
        model.VisionPeriod = Guid.Parse(CType(sdr("VisionPeriod"), String))
        model.VisionWorkflow = Guid.Parse(CType(sdr("VisionWorkflow"), String))
        model.TeacherID = Guid.Parse(CType(sdr("TeacherID"), String))
        ' Partner and Moderator allow NULL in the schema, so they are read as nullable Guids
        ' rather than parsed directly.
        model.Partner = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Partner"), "Guid")
        model.PartnerRequested = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("PartnerRequested"), "DateTime")
        model.PartnerResponseDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("PartnerResponseDate"), "DateTime")
        model.PartnerResponse = ProxyHelper.ReadSQLiteNullable(Of Byte)(sdr("PartnerResponse"), "Byte")
        model.PartnerResponseNote = CType(sdr("PartnerResponseNote"), String)
        model.Moderator = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Moderator"), "Guid")
        model.ModeratorRequested = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("ModeratorRequested"), "DateTime")
        model.ModeratorResponseDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("ModeratorResponseDate"), "DateTime")
        ' ModeratorResponse is cast directly to Byte, following its Not NULL column, while
        ' PartnerResponse is read as nullable.
        model.ModeratorResponse = CType(sdr("ModeratorResponse"), Byte)
        model.ModeratorResponseNote = CType(sdr("ModeratorResponseNote"), String)

        Return model

    End Function
    ''' <summary>
    ''' Produces the unfiltered query for the same table name that ValidateLocalTable builds, which
    ''' ReadLookup then consumes row by row.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim ObjectName As String = "tblVisionAssignment"
        If UseMasterDatabase Then
            ObjectName += "Master"
        End If
        Return $"Select * from {If(ObjectName, "")}"
    End Function

#Region " SelectProcs "

    ''' <summary>
    ''' This function will return the VisionAssignment by its Id
    ''' </summary>
    ''' <remarks>
    ''' If UseMaster is True then the lookup will be done on the MasterDatabase.
    ''' </remarks>
    ''' <returns>
    ''' Container class of VisionAssignmentModel
    ''' </returns>
    Async Function Select_VisionAssignmentByIdAsync(VisionAssignment As Guid,
                                            Optional UseMaster As Boolean = False) _
                                                As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel))

        ' The Guid is formatted by string interpolation into a single name=value pair that
        ' GetListAsync sends to the route below.
        Dim ParmList As String = $"VisionAssignment={VisionAssignment}"
        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context.
        Return Await GetListAsync(Of VisionAssignment_Select_VisionAssignmentByIdModel) _
                                ("VisionAssignment/Select_VisionAssignmentByIdAsync", ParmList, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' This function will Return a VisionAssignment_Select_VisionAssignmentByModeratorModel
    ''' </summary>
    ''' <remarks>
    ''' If UseMaster is True then the lookup will be done on the MasterDatabase.
    ''' </remarks>
    ''' <returns>
    ''' Container class of VisionAssignmentModel
    ''' </returns>
    Async Function Select_VisionAssignmentByModeratorAsync(Moderator As Guid,
                                VisionPeriod As Guid,
                                Optional UseMaster As Boolean = False) _
                                    As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel))

        ' Both Guids are joined with an ampersand, so the result looks like
        ' Moderator=…&VisionPeriod=….
        Dim ParmList As String = $"Moderator={Moderator}&VisionPeriod={VisionPeriod}"
        Return Await GetListAsync(Of VisionAssignment_Select_VisionAssignmentByModeratorModel) _
                                ("VisionAssignment/Select_VisionAssignmentByModeratorAsync", ParmList, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' This function will Return a VisionAssignment_Select_VisionAssignmentByPartnerModel
    ''' </summary>
    ''' <remarks>
    ''' If UseMaster is True then the lookup will be done on the MasterDatabase.
    ''' </remarks>
    ''' <returns>
    ''' Container class of VisionAssignmentModel
    ''' </returns>
    Async Function Select_VisionAssignmentByPartnerAsync(Partner As Guid,
                                VisionPeriod As Guid,
                                Optional UseMaster As Boolean = False) _
                                    As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel))

        ' The pair order matches the route's parameter names, and the server sees Partner and
        ' VisionPeriod by name.
        Dim ParmList As String = $"Partner={Partner}&VisionPeriod={VisionPeriod}"
        Return Await GetListAsync(Of VisionAssignment_Select_VisionAssignmentByPartnerModel) _
                                ("VisionAssignment/Select_VisionAssignmentByPartnerAsync", ParmList, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' This function will Return a VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel
    ''' </summary>
    ''' <remarks>
    ''' If UseMaster is True then the lookup will be done on the MasterDatabase.
    ''' </remarks>
    ''' <returns>
    ''' Container class of VisionAssignmentModel
    ''' </returns>
    Async Function Select_VisionAssignmentByPeriodVisionWorkflowAsync(VisionPeriod As Guid,
                                VisionWorkflow As Guid,
                                Optional UseMaster As Boolean = False) _
                                    As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel))

        ' UseMaster is not part of the query string; it is passed separately to GetListAsync, as
        ' in the other Select methods.
        Dim ParmList As String = $"VisionPeriod={VisionPeriod}&VisionWorkflow={VisionWorkflow}"
        Return Await GetListAsync(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel) _
                                ("VisionAssignment/Select_VisionAssignmentByPeriodVisionWorkflowAsync", ParmList, UseMaster).ConfigureAwait(False)

    End Function
#End Region

End Class
