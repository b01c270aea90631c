' Keeps a local SQLite copy of the event table and fetches event lists from a remote service.
' ValidateLocalTable compares the stored schema version with the one this code builds. When they
' differ, or the table is missing, it drops the table and rebuilds it with its indexes. LookupSQL
' selects every row, and ReadLookup turns each row into an LKEventModel, matching columns by name.
' The async methods build query strings and pass them to the inherited GetListAsync. The master
' flag switches the local methods to a separate table whose name ends in Master.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

#Region "Setup"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the given key on the APIKey member; the parameterless constructor leaves it as it is.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

    ''' <summary>
    ''' ReplyObject is True when the table was already at the expected version or had been checked
    ''' earlier, False when it had to be built, and the reply is marked failed when any database
    ''' step fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim RC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' With UseMasterDatabase the name becomes tblEventMaster, which has its own version row
        ' and its own entry in the validated list.
        Dim tn As String = "tblEvent"


        If UseMasterDatabase Then
            tn += "Master"
        End If

        ' Only names not yet in the list are checked; once a name is added, later calls return
        ' True at once without querying the database.
        If Not LocalDatabase.ValidatedObjectList.Contains(tn) Then
            ' This is the schema version the statements below produce; the same number is also
            ' written literally into the tblSyncTables insert and update, so a schema change has
            ' to update all three places.
            Dim v As Integer = 11

            Dim vrc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tn)
            If Not vrc.Success Then
                ' The version lookup failure is passed on with False as the reply object.
                Return vrc.asServerObjectReplyContext(False)
            End If


            Dim ehrc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tn)
            If Not ehrc.Success Then
                Return ehrc
            End If
            ' A rebuild happens when the stored version differs or the table is absent: a stored
            ' version of 10 with the table present drops and recreates it, while version 11 with
            ' no table creates it without a drop.
            If vrc.ReplyObject <> v OrElse Not ehrc.ReplyObject Then
                If ehrc.ReplyObject Then
                    ' Dropping discards every row held locally, so a rebuild always starts from an
                    ' empty table.
                    Dim drc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tn & "")
                    If Not drc.Success Then
                        RC.Success = False
                        RC.ErrorContext = drc.ErrorContext
                        Return RC
                    End If
                End If

                Dim sql As New System.Text.StringBuilder
                ' Guid columns are stored as text and parsed back by ReadLookup, and the columns
                ' declared NULL are the ones ReadLookup reads as nullable. SQLite accepts type
                ' names such as nvarchar and money through type affinity.
                sql.AppendLine("CREATE TABLE " & tn & "(")
                sql.AppendLine("  [EventID] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [EventDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [CentreID] [text]  Not NULL, ")
                sql.AppendLine("  [VenueDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [VenueRoom] [text]  NULL, ")
                sql.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                sql.AppendLine("  [EndDate] [datetime]  Not NULL, ")
                sql.AppendLine("  [Frequency] [nchar]  Not NULL, ")
                sql.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ActivitySection] [text]  NULL, ")
                sql.AppendLine("  [ActivityLevel] [text]  NULL, ")
                sql.AppendLine("  [EventCode] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
                sql.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
                sql.AppendLine("  [ServiceType] [text]  Not NULL, ")
                sql.AppendLine("  [Cost] [money]  Not NULL, ")
                sql.AppendLine("  [Deposit] [money]  Not NULL, ")
                sql.AppendLine("  [LeadDelegateCost] [money]  Not NULL, ")
                sql.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                sql.AppendLine("  [Capacity] [int]  Not NULL, ")
                sql.AppendLine("  [Threshold] [int]  Not NULL, ")
                sql.AppendLine("  [OverCapacityOption] [tinyint]  Not NULL, ")
                sql.AppendLine("  [LedgerCode] [text]  Not NULL, ")
                sql.AppendLine("  [EventStatus] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ActivityCancelReason] [text]  NULL, ")
                sql.AppendLine("  [CreatedBy] [text]  NULL, ")
                sql.AppendLine("  [ApprovedBy] [text]  NULL, ")
                sql.AppendLine("  [VATCode] [text]  Not NULL, ")
                sql.AppendLine("  [ApplicantsRequireApproval] [bit]  Not NULL, ")
                sql.AppendLine("  [EvidenceRequired] [bit]  Not NULL, ")
                sql.AppendLine("  [EvidenceDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [PrimaryTeacherID] [text]  NULL, ")
                sql.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
                sql.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
                sql.AppendLine("  [OfferInstallments] [bit]  Not NULL, ")
                sql.AppendLine("  [PaymentDueBy] [datetime]  Not NULL, ")
                sql.AppendLine("  [RequestExperience] [bit]  Not NULL, ")
                sql.AppendLine("  [RequestReason] [bit]  Not NULL, ")
                sql.AppendLine("  [ImageExists] [bit]  Not NULL, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                'create table
                Dim crc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                ' If creation fails after a drop, the version row is still unchanged and the name
                ' is not marked validated, so the next call sees the mismatch and tries again.
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                ' Each index is created in turn and the method stops at the first failure. The
                ' table then exists but its version was never written, so the next call drops and
                ' rebuilds everything.
                sql.AppendLine("CREATE INDEX " & tn & "_CentreID On " & tn & " (CentreID)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_PrimaryTeacherID On " & tn & " (PrimaryTeacherID)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_CreatedBy On " & tn & " (CreatedBy)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_ApprovedBy On " & tn & " (ApprovedBy)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_ServiceType On " & tn & " (ServiceType)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_VATCode On " & tn & " (VATCode)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_ActivityCancelReason On " & tn & " (ActivityCancelReason)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_ActivityLevel On " & tn & " (ActivityLevel)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_ActivitySection On " & tn & " (ActivitySection)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_LedgerCode On " & tn & " (LedgerCode)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_AdditionalInformationForm On " & tn & " (AdditionalInformationForm)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                sql = New System.Text.StringBuilder
                sql.AppendLine("CREATE INDEX " & tn & "_EventCode On " & tn & " (EventCode)")
                crc = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not crc.Success Then
                    RC.Success = False
                    RC.ErrorContext = crc.ErrorContext
                    Return RC
                End If

                ' The version is recorded only after the table and all indexes succeed. A lookup
                ' result of -1 leads to inserting a new tblSyncTables row; any other value updates
                ' the existing row.
                If vrc.ReplyObject = -1 Then
                    crc = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tn & "',11)")
                    If Not crc.Success Then
                        RC.Success = False
                        RC.ErrorContext = crc.ErrorContext
                        Return RC
                    End If
                Else
                    crc = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=11 where TableName = '" & tn & "'")
                    If Not crc.Success Then
                        RC.Success = False
                        RC.ErrorContext = crc.ErrorContext
                        Return RC
                    End If
                End If

                ' False tells the caller that the table was just created and is empty, rather than
                ' already present.
                RC.ReplyObject = False
            End If
            ' Both the valid path and the rebuild path reach this line, but every failure returns
            ' earlier, so a failed table is checked again on the next call.
            LocalDatabase.ValidatedObjectList.Add(tn)
        End If
        Return RC
    End Function

    ''' <summary>
    ''' Maps one row from the query built by LookupSQL to an LKEventModel, reading columns by name
    ''' so their order in the table does not matter.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKEventModel
        Dim rv As New LKEventModel

        ' Required Guid columns are parsed directly, so a NULL or malformed value makes CStr or
        ' Guid.Parse throw instead of falling back to a default.
        rv.EventID = Guid.Parse(CStr((sdr("EventID"))))
        rv.EventDsc = CStr((sdr("EventDsc")))
        rv.CentreID = Guid.Parse(CStr((sdr("CentreID"))))
        rv.VenueDsc = CStr((sdr("VenueDsc")))
        ' Nullable Guid columns go through ProxyHelper.ReadSQLiteNullable with the target type
        ' name, so a NULL column can be held by the model field.
        rv.VenueRoom = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("VenueRoom")), "Guid")
        ' CDate converts the stored date value for each non-null datetime column.
        rv.StartDate = CDate((sdr("StartDate")))
        rv.EndDate = CDate((sdr("EndDate")))
        rv.Frequency = CStr((sdr("Frequency")))
        rv.FullDsc = CStr((sdr("FullDsc")))
        rv.Audience = CStr((sdr("Audience")))
        rv.ActivitySection = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("ActivitySection")), "Guid")
        rv.ActivityLevel = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("ActivityLevel")), "Guid")
        rv.EventCode = CStr((sdr("EventCode")))
        rv.MinimumRequirements = CStr((sdr("MinimumRequirements")))
        rv.Instructions = CStr((sdr("Instructions")))
        ' SQLite does not limit a tinyint column, so a stored value outside 0 to 255 makes CByte
        ' throw an OverflowException.
        rv.AgeFrom = CByte(sdr("AgeFrom"))
        rv.AgeTo = CByte(sdr("AgeTo"))
        rv.ServiceType = Guid.Parse(CStr((sdr("ServiceType"))))
        ' Money columns are converted with CDec, which also accepts whole or floating values as
        ' SQLite stores them.
        rv.Cost = CDec(sdr("Cost"))
        rv.Deposit = CDec(sdr("Deposit"))
        rv.LeadDelegateCost = CDec(sdr("LeadDelegateCost"))
        rv.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("AdditionalInformationForm")), "Guid")
        rv.Capacity = CInt(sdr("Capacity"))
        rv.Threshold = CInt(sdr("Threshold"))
        rv.OverCapacityOption = CByte(sdr("OverCapacityOption"))
        rv.LedgerCode = Guid.Parse(CStr((sdr("LedgerCode"))))
        rv.EventStatus = CStr((sdr("EventStatus")))
        rv.ActivityCancelReason = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("ActivityCancelReason")), "Guid")
        rv.CreatedBy = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("CreatedBy")), "Guid")
        rv.ApprovedBy = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("ApprovedBy")), "Guid")
        rv.VATCode = Guid.Parse(CStr((sdr("VATCode"))))
        ' SQLite has no separate boolean type and returns these flags as numbers, which CBool maps
        ' to True for any nonzero value.
        rv.ApplicantsRequireApproval = CBool(sdr("ApplicantsRequireApproval"))
        rv.EvidenceRequired = CBool(sdr("EvidenceRequired"))
        rv.EvidenceDsc = CStr((sdr("EvidenceDsc")))
        rv.PrimaryTeacherID = ProxyHelper.ReadSQLiteNullable(Of Guid)((sdr("PrimaryTeacherID")), "Guid")
        rv.OpenDate = CDate((sdr("OpenDate")))
        rv.CloseDate = CDate((sdr("CloseDate")))
        rv.OfferInstallments = CBool(sdr("OfferInstallments"))
        rv.PaymentDueBy = CDate((sdr("PaymentDueBy")))
        rv.RequestExperience = CBool(sdr("RequestExperience"))
        rv.RequestReason = CBool(sdr("RequestReason"))
        rv.ImageExists = CBool(sdr("ImageExists"))
        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not copied into the model.
        rv.Archive = CBool(sdr("Archive"))

        Return rv
    End Function

    ''' <summary>
    ''' Uses the same table-name rule as ValidateLocalTable, so both must be called with the same
    ''' flag to refer to the same table.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tn As String = "tblEvent"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        ' There is no WHERE clause, so rows with RecordDeleted set are returned as well.
        Return "Select * from " & tn & ""
    End Function


    Public Async Function SelectAvailabilityAsync(EventID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Event_SelectAvailabilityModel))
        ' A Guid formats with hyphens, so the route reads like
        ' EventID=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx.
        Dim Route As String = String.Format("EventID={0}", EventID)
        ' ConfigureAwait(False) lets the method continue on any thread rather than the caller's
        ' synchronization context.
        Return Await GetListAsync(Of Event_SelectAvailabilityModel)("Event/SelectAvailabilityAsync", Route, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function SelectOnLineAvailabilityAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel))
        ' String.Format with an empty format returns an empty string, so the request carries no
        ' query parameters.
        Dim Route As String = String.Format("")
        Return Await GetListAsync(Of Event_SelectOnLineAvailabilityModel)("Event/SelectOnLineAvailabilityAsync", Route, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventModel))
        ' For example, False, 0 and 50 give IncludeArchive=False&Offset=0&Take=50, since Boolean
        ' formats as True or False.
        Dim Route As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventModel)("Event/GetEventListAsync", Route, UseMaster).ConfigureAwait(False)
    End Function

End Class
