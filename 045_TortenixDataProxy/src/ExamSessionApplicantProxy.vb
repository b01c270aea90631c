' Keeps a local SQLite table of exam-session applicant records and fetches applicant lists from
' the server. ValidateLocalTable makes sure the table, or its "Master" cache copy, exists at
' schema version 17. If not, it drops and rebuilds the table with its indexes and records the
' version in tblSyncTables. It then adds the table name to LocalDatabase.ValidatedObjectList, a
' list held outside this class, so the check runs once per name. LookupSQL builds a joined query
' over applicant, session, contact and invoice tables, and ReadLookup maps each row of that query
' by column name, so the two must stay in step. The async methods build a query-string filter and
' pass it with an endpoint path to the inherited GetListAsync.
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Calls the base constructor and sets no API key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property; VB inserts an implicit call to the
    ''' parameterless base constructor before this assignment runs.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database"
    ''' <summary>
    ''' A reply of Success with ReplyObject True means the table was already valid. Success with
    ''' False means it was just rebuilt and may be empty. Success False carries the error context of
    ''' the first step that failed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        ' Starts as True and becomes False only after a rebuild, so a table that passes the checks
        ' reports True.
        Dim rm As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The table name is interpolated into every SQL statement below, so the index names, the
        ' tblSyncTables row and the validated-list entry all follow this value.
        Dim TableName As String = "tblExamSessionApplicant"
        'If the table is the master table then amend the name when writing to the local database
        'This is so we can have cached reference data alongside the standard data for offline requests
        If UseMasterDatabase Then
            ' With the flag set, the name becomes "tblExamSessionApplicantMaster", a separate
            ' table with its own version row and validation entry.
            TableName &= "Master"
        End If

        'This is the important bit - pop this into every proxy method
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then

            ' Schema version this code expects. Changing it makes every client drop and rebuild
            ' the table on its next validation, losing the rows cached locally.
            Dim iVersionNo As Integer = 17
            ' A reply of -1 is the case that later inserts a new tblSyncTables row rather than
            ' updating one.
            Dim getVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not getVersionNo.Success Then
                ' Converts the failed Integer reply into a Boolean reply with ReplyObject False,
                ' so the caller sees the original error.
                rm = getVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return rm
            End If

            ' Despite its name, this holds whether the table currently exists, not whether it must
            ' be recreated.
            Dim RecreateTable As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not RecreateTable.Success Then
                ' Returned as is, so on failure the caller must check Success rather than read
                ' ReplyObject.
                Return RecreateTable
            End If

            'Local database is not present or is of a previous version
            If getVersionNo.ReplyObject <> iVersionNo OrElse Not RecreateTable.ReplyObject Then

                ' The table is dropped only when it exists. For example, version 16 with the table
                ' present drops, recreates and updates the version row. Version -1 with no table
                ' creates the table and inserts a row. Version 17 with no table creates the table
                ' and takes the update path.
                If RecreateTable.ReplyObject = True Then
                    ' Dropping removes every locally cached row; the caller learns of this through
                    ' the False ReplyObject set at the end.
                    Dim BlowAway As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}")
                    If Not BlowAway.Success Then
                        rm.Success = False
                        rm.ErrorContext = BlowAway.ErrorContext
                        Return rm
                    End If
                End If

                'If we are using a master copy - it is scratch data - so we can drop it and re-create it automatically - 
                'it is only a cache - the master list will have come from the server anyway
                Dim TableSQL As New StringBuilder
                ' SQLite accepts type names such as money, bit and nvarchar and maps them to
                ' storage affinities. GUID columns are kept as text, which is why ReadLookup
                ' parses them back with Guid.Parse.
                TableSQL.AppendLine($"CREATE TABLE {TableName}(")
                ' The applicant id is the primary key, so two rows with the same id cannot both be
                ' stored.
                TableSQL.AppendLine("  [ExamSessionApplicant] [text]  Not NULL Primary Key, ")
                TableSQL.AppendLine("  [ExamSession] [text]  Not NULL, ")
                TableSQL.AppendLine("  [PupilID] [text]  Not NULL, ")
                TableSQL.AppendLine("  [Debtor] [text]  Not NULL, ")
                TableSQL.AppendLine("  [Booker] [text]  Not NULL, ")
                TableSQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
                TableSQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
                TableSQL.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [Fee] [money]  Not NULL, ")
                TableSQL.AppendLine("  [DiscountCodeID] [text]  NULL, ")
                TableSQL.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
                TableSQL.AppendLine("  [Bursary1] [text]  NULL, ")
                TableSQL.AppendLine("  [Bursary2] [text]  NULL, ")
                TableSQL.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
                TableSQL.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
                TableSQL.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                TableSQL.AppendLine("  [VATCode] [text]  Not NULL, ")
                TableSQL.AppendLine("  [VATRate] [real]  Not NULL, ")
                TableSQL.AppendLine("  [VATValue] [money]  Not NULL, ")
                TableSQL.AppendLine("  [InterestSource] [text]  NULL, ")
                ' AdditionalInformationXML is created here but is not selected by LookupSQL, so
                ' ReadLookup never reads it.
                TableSQL.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                TableSQL.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
                TableSQL.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [LeaveReason] [text]  NULL, ")
                TableSQL.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [FinishDate] [datetime]  NULL, ")
                TableSQL.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
                TableSQL.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [ExamTime] [datetime]  NULL, ")
                TableSQL.AppendLine("  [ExamCentre] [text]  NULL, ")
                TableSQL.AppendLine("  [UnavailableDates] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [TeacherGivenPermission] [bit]  Not NULL, ")
                TableSQL.AppendLine("  [PrerequisiteResult] [bit]  Not NULL, ")
                TableSQL.AppendLine("  [PrerequisiteDate] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [ExamBoardGrade] [text]  NULL, ")
                TableSQL.AppendLine("  [Subject] [text]  NULL, ")
                TableSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [ExamSessionGrade] [text]  Not NULL, ")
                TableSQL.AppendLine("  [AccompanistRequired] [bit]  Not NULL, ")
                TableSQL.AppendLine("  [AccompanistCost] [money]  Not NULL, ")
                ' Tags is likewise stored here but left out of the lookup query.
                TableSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not selected by
                ' LookupSQL either.
                TableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                TableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                TableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' Any failure from here on returns before the version row is written and before
                ' the name is cached. A later call therefore repeats the check and, while the
                ' stored version still differs from 17, drops and rebuilds the partly built table.
                Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(TableSQL.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ' Each index is built and checked on its own, and the method stops at the first
                ' one that fails.
                Dim ExtraIndex As New StringBuilder
                ' Index names in SQLite are shared across the whole database, so prefixing them
                ' with the table name keeps the Master copy's indexes from clashing with these.
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_PupilID On {TableName} (PupilID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ' Subject is nullable; SQLite indexes NULL values as well, so rows without a
                ' subject still appear in this index.
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_Subject On {TableName} (Subject)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_DiscountCodeID On {TableName} (DiscountCodeID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_InterestSource On {TableName} (InterestSource)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_LeaveReason On {TableName} (LeaveReason)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ' VATCode is an indexed column that is required, unlike most of the other indexed
                ' columns here.
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_VATCode On {TableName} (VATCode)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_Bursary1 On {TableName} (Bursary1)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_Bursary2 On {TableName} (Bursary2)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_ExamCentre On {TableName} (ExamCentre)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_ExamBoardGrade On {TableName} (ExamBoardGrade)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ' Booker and the following ExamSession, Debtor and InvoiceTransID indexes complete
                ' the set, all built before the version row is written.
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_Booker On {TableName} (Booker)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_ExamSession On {TableName} (ExamSession)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_AdditionalInformationForm On {TableName} (AdditionalInformationForm)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_InvoiceTransID On {TableName} (InvoiceTransID)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                ExtraIndex = New StringBuilder
                ExtraIndex.AppendLine($"CREATE INDEX {TableName}_Debtor On {TableName} (Debtor)")
                CreateResult = LocalDatabase.ExecuteLocalSQL(ExtraIndex.ToString)
                If Not CreateResult.Success Then
                    rm.Success = False
                    rm.ErrorContext = CreateResult.ErrorContext
                    Return rm
                End If

                'As part of the create process update the local version number to match
                If getVersionNo.ReplyObject = -1 Then
                    'New Table - No Version exists
                    CreateResult = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{TableName}',{iVersionNo})")
                    ' Positional VALUES means tblSyncTables must have exactly the table name and
                    ' the version number as its columns, in that order.
                    If Not CreateResult.Success Then
                        rm.Success = False
                        rm.ErrorContext = CreateResult.ErrorContext
                        Return rm
                    End If
                Else
                    'Table dropped and rebuilt so version has been lost - reset the version
                    CreateResult = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={iVersionNo} where TableName = '{TableName}'")
                    ' Reached whenever a version row already existed, including the case where the
                    ' version was already 17 but the table itself was missing.
                    If Not CreateResult.Success Then
                        rm.Success = False
                        rm.ErrorContext = CreateResult.ErrorContext
                        Return rm
                    End If
                End If
                'Set the reply object to false - indicating that we had to rebuild the table and therefore it may be empty
                rm.ReplyObject = False
            End If

            'Remember we have already checked this object
            LocalDatabase.ValidatedObjectList.Add(TableName & "")

        End If

        'Return the reply object
        Return rm

    End Function

    ''' <summary>
    ''' Expects the columns produced by LookupSQL. Required GUID columns go through Guid.Parse,
    ''' which throws on a NULL or malformed value, while nullable ones go through
    ''' ProxyHelper.ReadSQLiteNullable with a type name. The other columns rely on VB's implicit
    ''' conversion from the reader's Object values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamSessionApplicantModel
        Dim m As New LKExamSessionApplicantModel
			m.ExamSessionApplicant = Guid.Parse(sdr("ExamSessionApplicant"))
			m.ExamSession = Guid.Parse(sdr("ExamSession"))
			m.PupilID = Guid.Parse(sdr("PupilID"))
			m.Debtor = Guid.Parse(sdr("Debtor"))
			m.Booker = Guid.Parse(sdr("Booker"))
			' InvoiceTransID is nullable in the table, so a row without an invoice gives an empty
			' Guid? here instead of throwing.
			m.InvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
			m.Status = sdr("Status")
			m.ApplicationDateTime = sdr("ApplicationDateTime")
			m.ApplicationRef = sdr("ApplicationRef")
			m.Fee = sdr("Fee")
			m.DiscountCodeID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid")
			m.DiscountCodeAmt = sdr("DiscountCodeAmt")
			m.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
			m.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
			m.Bursary1Amt = sdr("Bursary1Amt")
			m.Bursary2Amt = sdr("Bursary2Amt")
			m.GoodsValue = sdr("GoodsValue")
			m.VATCode = Guid.Parse(sdr("VATCode"))
			' The real column comes back as a floating-point value and is converted to the
			' property's type.
			m.VATRate = sdr("VATRate")
			m.VATValue = sdr("VATValue")
			m.InterestSource = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
			m.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
			m.LeaveRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestDate"), "DateTime")
			m.LeaveRequestInfo = sdr("LeaveRequestInfo")
			m.LeaveReason = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
			m.LeaveReasonInfo = sdr("LeaveReasonInfo")
			m.FinishDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
			m.ChangeRequestDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ChangeRequestDate"), "DateTime")
			m.ChangeRequestInfo = sdr("ChangeRequestInfo")
			m.ExamTime = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ExamTime"), "DateTime")
			m.ExamCentre = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ExamCentre"), "Guid")
			m.UnavailableDates = sdr("UnavailableDates")
			' Bit columns are stored as integers in SQLite and converted to Boolean implicitly, so
			' any nonzero value reads as True.
			m.TeacherGivenPermission = sdr("TeacherGivenPermission")
			m.PrerequisiteResult = sdr("PrerequisiteResult")
			m.PrerequisiteDate = sdr("PrerequisiteDate")
			m.ExamBoardGrade = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGrade"), "Guid")
			m.Subject = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid")
			m.Notes = sdr("Notes")
			m.ExamSessionGrade = Guid.Parse(sdr("ExamSessionGrade"))
			m.AccompanistRequired = sdr("AccompanistRequired")
			m.AccompanistCost = sdr("AccompanistCost")
			' From here on the values come from the joined session and contact tables, not from
			' the applicant table built above.
			m.ExamSessionDsc = sdr("ExamSessionDsc")
			m.ServiceType = Guid.Parse(sdr("ServiceType"))
			m.FirstName = sdr("FirstName")
			m.LastName = sdr("LastName")
			m.BlockAllCommunication = sdr("BlockAllCommunication")
			' TransValue and PaidValue come from the left-joined invoice table. The query's ifnull
			' turns a missing invoice into 0, so no null handling is needed here.
			m.TransValue = sdr("TransValue")
			m.PaidValue = sdr("PaidValue")

        Return m
    End Function

    ''' <summary>
    ''' The inner joins drop any applicant whose session or pupil contact row is missing locally.
    ''' The left join keeps applicants without an invoice. The text names the plain applicant table
    ''' and is passed to TransformLookupSQL together with the master flag.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Return TransformLookupSQL("Select  tblExamSessionApplicant.ExamSessionApplicant,
tblExamSessionApplicant.ExamSession,
tblExamSessionApplicant.PupilID,
tblExamSessionApplicant.Debtor,
tblExamSessionApplicant.Booker,
tblExamSessionApplicant.InvoiceTransID,
tblExamSessionApplicant.Status,
tblExamSessionApplicant.ApplicationDateTime,
tblExamSessionApplicant.ApplicationRef,
tblExamSessionApplicant.Fee,
tblExamSessionApplicant.DiscountCodeID,
tblExamSessionApplicant.DiscountCodeAmt,
tblExamSessionApplicant.Bursary1,
tblExamSessionApplicant.Bursary2,
tblExamSessionApplicant.Bursary1Amt,
tblExamSessionApplicant.Bursary2Amt,
tblExamSessionApplicant.GoodsValue,
tblExamSessionApplicant.VATCode,
tblExamSessionApplicant.VATRate,
tblExamSessionApplicant.VATValue,
tblExamSessionApplicant.InterestSource,
tblExamSessionApplicant.AdditionalInformationForm,
tblExamSessionApplicant.LeaveRequestDate,
tblExamSessionApplicant.LeaveRequestInfo,
tblExamSessionApplicant.LeaveReason,
tblExamSessionApplicant.LeaveReasonInfo,
tblExamSessionApplicant.FinishDate,
tblExamSessionApplicant.ChangeRequestDate,
tblExamSessionApplicant.ChangeRequestInfo,
tblExamSessionApplicant.ExamTime,
tblExamSessionApplicant.ExamCentre,
tblExamSessionApplicant.UnavailableDates,
tblExamSessionApplicant.TeacherGivenPermission,
tblExamSessionApplicant.PrerequisiteResult,
tblExamSessionApplicant.PrerequisiteDate,
tblExamSessionApplicant.ExamBoardGrade,
tblExamSessionApplicant.Subject,
tblExamSessionApplicant.Notes,
tblExamSessionApplicant.ExamSessionGrade,
tblExamSessionApplicant.AccompanistRequired,
tblExamSessionApplicant.AccompanistCost,
tblExamSession.ExamSessionDsc,
tblExamSession.ServiceType,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
ifnull(TransValue,0) as TransValue,
ifnull(PaidValue,0) as PaidValue
From tblExamSessionApplicant
inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession
inner join tblContact PC on PC.ContactID=tblExamSessionApplicant.PupilID
left join tblDLInvoice on tblDLInvoice.TransID=tblExamSessionApplicant.InvoiceTransID", UseMasterDatabase)
    End Function
#End Region

    ''' <summary>
    ''' Returns the server's list reply for the given signed-in contact and debtor.
    ''' ConfigureAwait(False) lets the call continue without returning to the caller's
    ''' synchronisation context.
    ''' </summary>
    Public Async Function SelectByContactAsync(ByVal SignedInContactID As Guid, ByVal Debtor As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel))
        ' String.Format writes each Guid in its hyphenated form. The filter is placed into the
        ' request as is, without any encoding step.
        Dim Filter As String = String.Format("SignedInContactID={0}&Debtor={1}", SignedInContactID, Debtor)
        Return Await GetListAsync(Of ExamSessionApplicant_SelectByContactModel)("ExamSessionApplicant/SelectByContactAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Offset and Take page through the server's list, and IncludeArchive is formatted as "True" or
    ''' "False".
    ''' </summary>
    Public Async Function GetExamSessionApplicantListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        ' Boolean and integer values format without characters that need escaping, so the filter
        ' can be joined together directly.
        Dim Filter As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantListAsync", Filter, UseMaster).ConfigureAwait(False)
    End Function

End Class
