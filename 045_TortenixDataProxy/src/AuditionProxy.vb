' Keeps a local audition table (tblAudition, or tblAuditionMaster when the master database is
' chosen) at schema version 29, turns rows read from it into LKAuditionModel objects, and passes
' audition queries to a remote service through the inherited GetListAsync and GetAsync helpers.
' ValidateLocalTable checks the version recorded in tblSyncTables and whether the table exists,
' and rebuilds the table only when one of those checks fails. Once a table passes, its name is
' cached in LocalDatabase.ValidatedObjectList, so later calls for that name do no database work.
' LookupSQL gives the query whose rows ReadLookup maps. The async methods only build a query
' string and hand it on together with the UseMaster flag.
Imports Microsoft.VisualBasic
Imports System
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Creates a proxy without assigning APIKey; the other constructor is the one that sets it.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the given key to the inherited APIKey member.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region " Local Database "

    ''' <summary>
    ''' Returns ReplyObject True when the table was already current or already validated, and False
    ''' when it has just been created, so a caller can tell the table is new and empty. On any
    ''' database failure it returns Success False with the failing call's ErrorContext.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' The function-name variable holds the result; only the rebuild branch below changes
        ' ReplyObject to False.
        ValidateLocalTable = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim luResult As ServerObjectReplyContext(Of Integer)
        Dim ltResult As ServerObjectReplyContext(Of Boolean)
        Dim lRes As ServerReplyContext
        Dim lTableName As String
        Dim liTableVersionNo As Integer
        Dim lsSQL As Text.StringBuilder

        lTableName = "tblAudition"
        ' The master table is a separate table, with its own tblSyncTables row and its own entry
        ' in the validated list.
        If (UseMasterDatabase) Then lTableName &= "Master"

        ' The name is added to the list only at the end of a successful pass, so a call that fails
        ' is retried in full next time.
        If (Not LocalDatabase.ValidatedObjectList.Contains(lTableName)) Then
            ' A rebuild happens only on a version mismatch or a missing table, so this number must
            ' be raised whenever the CREATE TABLE text below changes, or existing copies keep the
            ' old layout.
            liTableVersionNo = 29

            luResult = LocalDatabase.GetLocalObjectVersionNo(lTableName)
            If (Not luResult.Success) Then
                ' Turns the integer failure into a Boolean reply with False as its value, keeping
                ' the error details.
                Return luResult.asServerObjectReplyContext(Of Boolean)(False)
            End If

            ltResult = LocalDatabase.TableExists(lTableName)
            If (Not ltResult.Success) Then
                Return ltResult
            End If

            ' Example: a stored version of 28 with the table present leads to a drop and recreate;
            ' 29 with the table missing leads to a create only; 29 with the table present skips
            ' straight to marking it validated.
            If (luResult.ReplyObject <> liTableVersionNo OrElse Not ltResult.ReplyObject) Then
                If (ltResult.ReplyObject) Then
                    ' Dropping the table discards every cached row in it.
                    lRes = LocalDatabase.ExecuteLocalSQL("Drop table " & lTableName & "")

                    If (Not lRes.Success) Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = lRes.ErrorContext
                        Return ValidateLocalTable
                    End If
                End If

                lsSQL = New Text.StringBuilder
                ' GUID columns are stored as text and parsed by ReadLookup with Guid.Parse. The
                ' NULL columns here match the fields ReadLookup reads through ReadSQLiteNullable.
                ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read by ReadLookup.
                lsSQL.AppendLine("CREATE TABLE " & lTableName & "(")
                lsSQL.AppendLine("  [Audition] [text]  Not NULL Primary Key, ")
                lsSQL.AppendLine("  [AuditionDsc] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [AuditionCode] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [ServiceType] [text]  Not NULL, ")
                lsSQL.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                lsSQL.AppendLine("  [EndDate] [datetime]  Not NULL, ")
                lsSQL.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [ActivitySection] [text]  NULL, ")
                lsSQL.AppendLine("  [ActivityLevel] [text]  NULL, ")
                lsSQL.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
                lsSQL.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
                lsSQL.AppendLine("  [Cost] [money]  Not NULL, ")
                lsSQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
                lsSQL.AppendLine("  [AuditionStatus] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [VATCode] [text]  Not NULL, ")
                lsSQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                lsSQL.AppendLine("  [EvidenceRequired] [bit]  Not NULL, ")
                lsSQL.AppendLine("  [EvidenceDsc] [nvarchar]  Not NULL, ")
                lsSQL.AppendLine("  [RequestExperience] [bit]  Not NULL, ")
                lsSQL.AppendLine("  [RequestReason] [bit]  Not NULL, ")
                lsSQL.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
                lsSQL.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
                lsSQL.AppendLine("  [CourseStartDate] [datetime]  NULL, ")
                lsSQL.AppendLine("  [AuditionResultForm] [text]  NULL, ")
                lsSQL.AppendLine("  [ImageExists] [bit]  Not NULL, ")
                lsSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                lsSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                lsSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                lsSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' Nothing here is rolled back when a step fails. The version row is written last,
                ' so a part-built table still carries the old version, or has no version row at
                ' all, and is dropped and rebuilt on the next call.
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                ' Each index is created in its own statement, and the first failure stops the
                ' sequence with that statement's error.
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_ActivityLevel On " & lTableName & " (ActivityLevel)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_ActivitySection On " & lTableName & " (ActivitySection)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_LedgerCode On " & lTableName & " (LedgerCode)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_AdditionalInformationForm On " & lTableName & " (AdditionalInformationForm)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_AuditionResultForm On " & lTableName & " (AuditionResultForm)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_ServiceType On " & lTableName & " (ServiceType)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_VATCode On " & lTableName & " (VATCode)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                lsSQL = New Text.StringBuilder
                lsSQL.AppendLine("CREATE INDEX " & lTableName & "_AuditionCode On " & lTableName & " (AuditionCode)")
                lRes = LocalDatabase.ExecuteLocalSQL(lsSQL.ToString)
                If (Not lRes.Success) Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = lRes.ErrorContext
                    Return ValidateLocalTable
                End If

                ' The code treats -1 from GetLocalObjectVersionNo as meaning there is no
                ' tblSyncTables row for this table, so it inserts one; any other value is updated
                ' in place.
                If (luResult.ReplyObject = -1) Then
                    lRes = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & lTableName & "'," & liTableVersionNo & ")")
                    If (Not lRes.Success) Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = lRes.ErrorContext
                        Return ValidateLocalTable
                    End If
                Else
                    lRes = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & liTableVersionNo & " where TableName = '" & lTableName & "'")
                    If (Not lRes.Success) Then
                        ValidateLocalTable.Success = False
                        ValidateLocalTable.ErrorContext = lRes.ErrorContext
                        Return ValidateLocalTable
                    End If
                End If

                ' Tells the caller that the table was created during this call.
                ValidateLocalTable.ReplyObject = False
            End If

            ' Reached only on success, whether the table was rebuilt or was already current.
            LocalDatabase.ValidatedObjectList.Add("" & lTableName)
        End If
    End Function

    ''' <summary>
    ''' Expects a row from a table built by ValidateLocalTable, such as one returned by the
    ''' LookupSQL query. Guid.Parse throws on malformed text, CByte throws when an age is outside 0
    ''' to 255, and the direct casts fail on a NULL in a column read without the nullable helper.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKAuditionModel
        Dim lObj As New LKAuditionModel

        lObj.Audition = Guid.Parse(CStr(sdr.Item("Audition")))
        lObj.AuditionDsc = CStr(sdr.Item("AuditionDsc"))
        lObj.AuditionCode = CStr(sdr.Item("AuditionCode"))
        lObj.ServiceType = Guid.Parse(CStr(sdr.Item("ServiceType")))
        lObj.StartDate = CDate(sdr.Item("StartDate"))
        lObj.EndDate = CDate(sdr.Item("EndDate"))
        lObj.FullDsc = CStr(sdr.Item("FullDsc"))
        lObj.Audience = CStr(sdr.Item("Audience"))
        ' Columns that may be NULL go through ReadSQLiteNullable, which is passed the target
        ' type's name as a string.
        lObj.ActivitySection = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid")
        lObj.ActivityLevel = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid")
        lObj.MinimumRequirements = CStr(sdr.Item("MinimumRequirements"))
        lObj.Instructions = CStr(sdr.Item("Instructions"))
        lObj.AgeFrom = CByte(sdr.Item("AgeFrom"))
        lObj.AgeTo = CByte(sdr.Item("AgeTo"))
        ' The money column is converted with CDec.
        lObj.Cost = CDec(sdr.Item("Cost"))
        lObj.LedgerCode = Guid.Parse(CStr(sdr.Item("LedgerCode")))
        lObj.AuditionStatus = CStr(sdr.Item("AuditionStatus"))
        lObj.VATCode = Guid.Parse(CStr(sdr.Item("VATCode")))
        lObj.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        lObj.EvidenceRequired = CBool(sdr.Item("EvidenceRequired"))
        lObj.EvidenceDsc = CStr(sdr.Item("EvidenceDsc"))
        lObj.RequestExperience = CBool(sdr.Item("RequestExperience"))
        lObj.RequestReason = CBool(sdr.Item("RequestReason"))
        lObj.OpenDate = CDate(sdr.Item("OpenDate"))
        lObj.CloseDate = CDate(sdr.Item("CloseDate"))
        ' CourseStartDate is the only nullable date, and it is read the same way as the nullable
        ' GUIDs.
        lObj.CourseStartDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("CourseStartDate"), "DateTime")
        lObj.AuditionResultForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AuditionResultForm"), "Guid")
        lObj.ImageExists = CBool(sdr.Item("ImageExists"))
        lObj.Archive = CBool(sdr.Item("Archive"))

        Return lObj
    End Function

    ''' <summary>
    ''' Uses the same table-name rule as ValidateLocalTable, so both agree on which of the two
    ''' tables is meant.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim lTableName As String

        lTableName = "tblAudition"
        If (UseMasterDatabase) Then lTableName &= "Master"

        ' Returns every row and column, including the sync columns that ReadLookup ignores.
        Return "Select * from " & lTableName & ""
    End Function

    ''' <summary>
    ''' Passes an empty query string, since String.Format with no placeholders returns its input
    ''' unchanged.
    ''' </summary>
    Public Async Function SelectOnLineAvailabilityAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel))
        Dim lsQuery As String

        lsQuery = String.Format("")
        ' ConfigureAwait(False) means the continuation does not return to the caller's
        ' synchronization context.
        Return Await Me.GetListAsync(Of Audition_SelectOnLineAvailabilityModel)("Audition/SelectOnLineAvailabilityAsync", lsQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        Dim lsQuery As String

        ' Example: IncludeArchive True, Offset 20 and Take 10 give
        ' "IncludeArchive=True&Offset=20&Take=10". The Boolean is written as True or False, and
        ' Offset and Take are passed through unchecked.
        lsQuery = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of AuditionModel)("Audition/GetAuditionListAsync", lsQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionAsync(Audition As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionModel))
        Dim lsQuery As String

        ' A Guid formatted with {0} uses its default hyphenated form. The mask is sent as a plain
        ' integer.
        lsQuery = String.Format("Audition={0}&AuditionDependantsMask={1}", Audition, AuditionDependantsMask)
        ' Calls the bare "Audition" route through GetAsync for a single model, whereas the list
        ' methods call named routes through GetListAsync.
        Return Await Me.GetAsync(Of AuditionModel)("Audition", lsQuery, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionByActivityLevelAsync(ActivityLevel As Guid, AuditionDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionModel))
        Dim lsQuery As String

        ' Builds its query the same way as GetAuditionAsync but filters on the activity level, and
        ' returns a list.
        lsQuery = String.Format("ActivityLevel={0}&AuditionDependantsMask={1}", ActivityLevel, AuditionDependantsMask)
        Return Await Me.GetListAsync(Of AuditionModel)("Audition/GetAuditionByActivityLevelAsync", lsQuery, UseMaster).ConfigureAwait(False)
    End Function
#End Region

End Class
