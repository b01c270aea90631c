' Keeps a local SQLite table of teacher records in step with a schema version, and fetches teacher
' data from the server. ValidateLocalTable checks the version stored in tblSyncTables and whether
' the table exists. On a mismatch it drops and recreates the table and its indexes, then records
' the new version, and it remembers each validated table in LocalDatabase.ValidatedObjectList so
' later calls do nothing. LookupSQL joins teacher rows to contact rows, and ReadLookup maps each
' row of that query to an LKTeacherModel. The async methods build query strings and pass them to
' the inherited GetListAsync and GetAsync.
Option Explicit On

Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Threading.Tasks
Imports System.Runtime.CompilerServices


Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no API key; the proxy keeps whatever the base class starts with.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The parameter shadows the inherited property, so Me is needed to assign the property rather
    ''' than the parameter itself.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub


#Region "Table Functions"

    ''' <summary>
    ''' ReplyObject is True when the table was already valid and False when it was just created. If
    ''' any SQL step fails, Success is False and ErrorContext comes from the failing step.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        ' Defaulting to success with True means the early exit for an already validated table
        ' reports that nothing was rebuilt.
        ValidateLocalTable = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblTeacher"
        ' The master copy lives in its own table, tblTeacherMaster, so the two names get separate
        ' entries in ValidatedObjectList, tblSyncTables and the index names.
        If UseMasterDatabase Then TableName &= "Master"

        'Only evaluate each table once
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then Exit Function

        'Table Definitions
        Dim TableVersion As Integer = 11
        ' The code below treats -1 as having no tblSyncTables row, which leads to an insert; any
        ' other value leads to an update.
        Dim LocVerNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
        ' A failed version read is passed back converted to the Boolean reply type.
        If Not LocVerNo.Success Then Return LocVerNo.asServerObjectReplyContext(False)
        Dim expt As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
        If Not expt.Success Then Return expt


        ' Rebuilds when the stored version differs or the table is missing. For example, stored 10
        ' against 11 drops and recreates the table, while stored 11 with no table only creates it.
        ' Rows in a dropped table are not carried over.
        If LocVerNo.ReplyObject <> TableVersion OrElse Not expt.ReplyObject Then
            If expt.ReplyObject Then
                'Drop Table
                Dim dpres As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                ' ValidatedObjectList is not updated on this or any later failure, so the next
                ' call tries again.
                If Not dpres.Success Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = dpres.ErrorContext
                    Return ValidateLocalTable
                End If
            End If
            'Create Table 
            Dim sqlCreate As New System.Text.StringBuilder
            ' The local table has no name, email or address columns; ReadLookup gets those from
            ' tblContact through the join in LookupSQL.
            sqlCreate.AppendLine("CREATE TABLE " & TableName & "(")
            ' TeacherID and the Guid reference columns are text. ReadLookup parses them as Guids,
            ' so they must hold Guid strings.
            sqlCreate.AppendLine("  [TeacherID] [text]  Not NULL Primary Key, ")
            sqlCreate.AppendLine("  [DateStarted] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [DateFinished] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [PayReference] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [ContractBasis] [smallint]  Not NULL, ")
            sqlCreate.AppendLine("  [QualifiedTeacher] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [DfEENo] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [TravelBase] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [StdPayCode] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [BackPayCode] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [SickPayCode] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [ExpensesCode] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [Area] [text]  NULL, ")
            sqlCreate.AppendLine("  [Faculty] [text]  NULL, ")
            sqlCreate.AppendLine("  [TeacherContract] [text]  NULL, ")
            sqlCreate.AppendLine("  [LineManager] [text]  NULL, ")
            sqlCreate.AppendLine("  [BioText] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [VisionModerator] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [VisionAdministrator] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [DBSCheck] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [DBSCheckSubmit] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [DBSCheckRef] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [DBSFormSentToContactDate] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [DBSFormReturnedFromContactDate] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [DBSCheckNotes] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [BOPAExpires] [datetime]  NULL, ")
            sqlCreate.AppendLine("  [BOPALocalAuthority] [text]  NULL, ")
            sqlCreate.AppendLine("  [NINumber] [nvarchar]  Not NULL, ")
            sqlCreate.AppendLine("  [JobRole] [text]  NULL, ")
            sqlCreate.AppendLine("  [VisionLicenceAllocated] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [AppraiseLicenceAllocated] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
            sqlCreate.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
            ' These last three columns are not selected by LookupSQL or read by ReadLookup.
            sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            ' If creation fails, the stored version is left unchanged, so the next call sees the
            ' mismatch again and retries the rebuild.
            Dim cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            ' Each index name is prefixed with the table name. SQLite index names share one
            ' namespace per database, so this stops tblTeacher and tblTeacherMaster indexes from
            ' clashing. A failed index leaves the table created but the version not recorded, so
            ' the next call drops it and starts again.
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_Area On " & TableName & " (Area)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_Faculty On " & TableName & " (Faculty)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_LineManager On " & TableName & " (LineManager)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_BOPALocalAuthority On " & TableName & " (BOPALocalAuthority)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_JobRole On " & TableName & " (JobRole)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            ' SQLite already builds an automatic index for a primary key; this adds one under an
            ' explicit name.
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            sqlCreate = New System.Text.StringBuilder
            sqlCreate.AppendLine("CREATE INDEX " & TableName & "_PayReference On " & TableName & " (PayReference)")
            cres = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString)
            If Not cres.Success Then
                ValidateLocalTable.Success = False
                ValidateLocalTable.ErrorContext = cres.ErrorContext
                Return ValidateLocalTable
            End If

            'Update tblSyncTables To New Table Version
            If LocVerNo.ReplyObject = -1 Then
                ' The VALUES list depends on tblSyncTables having its name column first and its
                ' version column second. For example, this inserts ('tblTeacher',11).
                cres = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVersion & ")")
                If Not cres.Success Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = cres.ErrorContext
                    Return ValidateLocalTable
                End If
            Else
                ' Runs when a row already exists, for example after a table built at version 10 is
                ' rebuilt at version 11.
                cres = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersion & " where TableName = '" & TableName & "'")
                If Not cres.Success Then
                    ValidateLocalTable.Success = False
                    ValidateLocalTable.ErrorContext = cres.ErrorContext
                    Return ValidateLocalTable
                End If
            End If

            ' Reaching this point means the table was just created, so it is empty; False reports
            ' that to the caller.
            ValidateLocalTable.ReplyObject = False
        End If

        ' This is reached only after every step has succeeded, because each failure returns
        ' earlier. Adding the name makes later calls in the same session exit at the top.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
    End Function


#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Reads columns by the names selected in LookupSQL, so both must change together. CStr, CInt
    ''' and CBool throw on DBNull, so those columns must never be NULL in the joined rows. Nullable
    ''' dates and Guids go through ProxyHelper.ReadSQLiteNullable with a type name.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherModel

        Dim tmod As New LKTeacherModel
        ' Guid.Parse throws FormatException if the stored text is not in a Guid format.
        tmod.TeacherID = Guid.Parse(CStr(sdr("TeacherID")))
        tmod.LastName = CStr(sdr("LastName"))
        tmod.DateStarted = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DateStarted"), "DateTime")
        tmod.DateFinished = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DateFinished"), "DateTime")
        tmod.PayReference = CStr(sdr("PayReference"))
        ' The column is declared smallint in the local table, and CInt widens it to Integer.
        tmod.ContractBasis = CInt(sdr("ContractBasis"))
        tmod.QualifiedTeacher = CBool(sdr("QualifiedTeacher"))
        tmod.DfEENo = CStr(sdr("DfEENo"))
        tmod.TravelBase = CStr(sdr("TravelBase"))
        tmod.StdPayCode = CStr(sdr("StdPayCode"))
        tmod.BackPayCode = CStr(sdr("BackPayCode"))
        tmod.SickPayCode = CStr(sdr("SickPayCode"))
        tmod.ExpensesCode = CStr(sdr("ExpensesCode"))
        ' These Guid reference columns are declared NULL in the table, so each one goes through
        ' the nullable reader.
        tmod.Area = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid")
        tmod.Faculty = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Faculty"), "Guid")
        tmod.TeacherContract = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("TeacherContract"), "Guid")
        tmod.LineManager = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LineManager"), "Guid")
        tmod.VisionModerator = CBool(sdr("VisionModerator"))
        tmod.VisionAdministrator = CBool(sdr("VisionAdministrator"))
        tmod.DBSCheck = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DBSCheck"), "DateTime")
        tmod.DBSCheckSubmit = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DBSCheckSubmit"), "DateTime")
        tmod.DBSCheckRef = CStr(sdr("DBSCheckRef"))
        tmod.DBSFormSentToContactDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DBSFormSentToContactDate"), "DateTime")
        tmod.DBSFormReturnedFromContactDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DBSFormReturnedFromContactDate"), "DateTime")
        tmod.DBSCheckNotes = CStr(sdr("DBSCheckNotes"))
        tmod.BOPAExpires = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("BOPAExpires"), "DateTime")
        tmod.BOPALocalAuthority = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("BOPALocalAuthority"), "Guid")
        tmod.NINumber = CStr(sdr("NINumber"))
        tmod.JobRole = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("JobRole"), "Guid")
        ' The fields from here to PostCode, plus the contact ID and BlockAllCommunication flag,
        ' come from tblContact through the join.
        tmod.Title = CStr(sdr("Title"))
        tmod.FirstName = CStr(sdr("FirstName"))
        tmod.Email = CStr(sdr("Email"))
        tmod.WorkEmail = CStr(sdr("WorkEmail"))
        tmod.Mobile1 = CStr(sdr("Mobile1"))
        tmod.AddressLine1 = CStr(sdr("AddressLine1"))
        tmod.AddressLine2 = CStr(sdr("AddressLine2"))
        tmod.Town = CStr(sdr("Town"))
        tmod.County = CStr(sdr("County"))
        tmod.PostCode = CStr(sdr("PostCode"))
        tmod.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        tmod.BlockAllCommunication = CBool(sdr("BlockAllCommunication"))
        tmod.VisionLicenceAllocated = CBool(sdr("VisionLicenceAllocated"))
        tmod.AppraiseLicenceAllocated = CBool(sdr("AppraiseLicenceAllocated"))
        tmod.Archive = CBool(sdr("Archive"))

        Return tmod
    End Function

    ''' <summary>
    ''' The inner join on ContactID=TeacherID leaves out any teacher without a matching contact row.
    ''' The SQL names tblTeacher literally, and the master flag is handed to TransformLookupSQL
    ''' along with it. Archive is qualified so the teacher table's column is the one returned.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

        Return TransformLookupSQL("select	TeacherID,
LastName,
DateStarted,
DateFinished,
PayReference,
ContractBasis,
QualifiedTeacher,
DfEENo,
TravelBase,
StdPayCode,
BackPayCode,
SickPayCode,
ExpensesCode,
Area,
Faculty,
TeacherContract,
LineManager,
VisionModerator,
VisionAdministrator,
DBSCheck,
DBSCheckSubmit,
DBSCheckRef,
DBSFormSentToContactDate,
DBSFormReturnedFromContactDate,
DBSCheckNotes,
BOPAExpires,
BOPALocalAuthority,
NINumber,
JobRole,
Title,
FirstName,
Email,
WorkEmail,
Mobile1,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
ZendevioContactID,
BlockAllCommunication,
VisionLicenceAllocated,
AppraiseLicenceAllocated,
tblTeacher.Archive
from
tblTeacher
inner join tblContact on tblContact.ContactID=TeacherID", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Sorts by the contact's last name, then first name, since both come from tblContact through
    ''' the join.
    ''' </summary>
    Protected Overrides Function GetLookupListSortOrder() As String
        Return "order by LastName, FirstName"
    End Function

#End Region

#Region "Server Functions"

    ''' <summary>
    ''' Offset and Take page through the list. For example, IncludeArchive False, Offset 40 and Take
    ''' 20 give "IncludeArchive=False&amp;Offset=40&amp;Take=20". The values are not URL-encoded,
    ''' but Booleans and integers format without reserved characters.
    ''' </summary>
    Public Async Function GetTeacherListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of TeacherModel)("Teacher/GetTeacherListAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid formats in its default hyphenated form, and the mask is sent as a plain integer.
    ''' Unlike the list calls, this one uses the bare "Teacher" route with the single-item GetAsync.
    ''' </summary>
    Public Async Function GetTeacherAsync(TeacherID As Guid, TeacherDependantsMask As Integer, IncludeContact As Boolean, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TeacherModel))
        Dim QueryString As String = String.Format("TeacherID={0}&TeacherDependantsMask={1}&IncludeContact={2}", TeacherID, TeacherDependantsMask, IncludeContact)
        Return Await GetAsync(Of TeacherModel)("Teacher", QueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a list reply filtered by the area Guid. The same dependants mask is passed through
    ''' unchanged.
    ''' </summary>
    Public Async Function GetTeacherByAreaAsync(Area As Guid, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim QueryString As String = String.Format("Area={0}&TeacherDependantsMask={1}", Area, TeacherDependantsMask)
        Return Await GetListAsync(Of TeacherModel)("Teacher/GetTeacherByAreaAsync", QueryString, UseMaster).ConfigureAwait(False)
    End Function

#End Region

End Class
