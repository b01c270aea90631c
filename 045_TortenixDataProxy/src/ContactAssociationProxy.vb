' Keeps a local SQLite copy of contact association records and also calls the server for the same
' records. Every local method first calls ValidateLocalTable, which creates or rebuilds the table
' and its indexes when the stored schema version differs, and caches the table name so the check
' runs only once. Local lookups append filters to LookupSQL, which joins contacts, job roles and
' personas, and turn each row into a lightweight model through ReadLookup. The Get and Update
' methods pass query strings or models to GetListAsync, GetAsync, UpdateAsync and UpdateListAsync.
' The sync methods write server rows into the local table as in-sync copies or pending changes,
' and hard- or soft-delete them. The UseMasterDatabase flag switches every local step to a
' parallel table whose name ends in Master.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Public Class ContactAssociationProxy
    Inherits TortenixBaseProxy
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Keeps the given key on the APIKey property; the parameterless constructor above does not
    ''' assign it.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Methods"

    ''' <summary>
    ''' Makes sure the local table exists at schema version CurrentVersion. ReplyObject is True when
    ''' the table was already valid and False when it was just created or rebuilt. Success is False,
    ''' with the failing step's error context, when any step fails. After the first successful check
    ''' the name is held in ValidatedObjectList, so later calls for the same table skip every query
    ''' and return True.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim m As New ServerObjectReplyContext(Of Boolean)
        m.ReplyObject = True

        ' Raising this number forces each existing local table to be dropped and rebuilt at its
        ' next check, discarding its rows, because any mismatch with the stored version takes the
        ' rebuild path.
        Dim CurrentVersion As Integer = 4
        Dim sLocalTableName As String = "tblContactAssociation"
        ' The Master variant is a separate table, tblContactAssociationMaster, with its own
        ' indexes, version row and cache entry.
        If UseMasterDatabase Then
            sLocalTableName &= "Master"
        End If

        If LocalDatabase.ValidatedObjectList.Contains(sLocalTableName) = False Then
            ' The stored version and the existence test are both read before anything is decided;
            ' if either read fails, the method returns without touching the table.
            Dim rVersionNo = LocalDatabase.GetLocalObjectVersionNo(sLocalTableName)
            If rVersionNo.Success = False Then
                m = rVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return m
            End If
            Dim rExists = LocalDatabase.TableExists(sLocalTableName)
            If rExists.Success = False Then
                ' The TableExists reply is returned unchanged and carries its own error context.
                Return rExists
            End If
            ' For example, a stored version of 3 with the table present drops and recreates the
            ' table. A stored version of 4 with the table missing creates it. A stored version of
            ' 4 with the table present skips straight to caching and returns True.
            If rVersionNo.ReplyObject <> CurrentVersion OrElse rExists.ReplyObject = False Then
                ' The drop runs only when the table exists, because dropping a missing table would
                ' fail and abort the whole check.
                If rExists.ReplyObject Then
                    Dim rDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & sLocalTableName & "")
                    If rDrop.Success = False Then
                        m.Success = False
                        m.ErrorContext = rDrop.ErrorContext
                        Return m
                    End If
                End If

                ' ContactAssociation is the primary key, so the table holds one row per
                ' association id. Ids are stored as text, in the Guid.ToString form the sync
                ' methods write and ReadLookup parses back. RecordDeleted marks soft deletes.
                ' ModifiedDateTime and LastSyncDateTime receive the minute-precision strings
                ' written during sync.
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & sLocalTableName & "(")
                sb.AppendLine("  [ContactAssociation] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [ContactID] [text]  Not NULL, ")
                sb.AppendLine("  [ChildContactID] [text]  Not NULL, ")
                sb.AppendLine("  [JobRole] [text]  NULL, ")
                sb.AppendLine("  [IsPrimaryContact] [bit]  Not NULL, ")
                sb.AppendLine("  [JobTitle] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Persona] [text]  NULL, ")
                sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim rCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rCreate.Success = False Then
                    m.Success = False
                    m.ErrorContext = rCreate.ErrorContext
                    Return m
                End If

                ' These indexes cover the four columns filtered by the JobRole, ChildContactID,
                ' ContactID and Persona lookups. A failure at any index step leaves the version
                ' row unchanged, so the next check finds a version mismatch and drops and rebuilds
                ' the table again.
                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & sLocalTableName & "_JobRole On " & sLocalTableName & " (JobRole)")
                rCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rCreate.Success = False Then
                    m.Success = False
                    m.ErrorContext = rCreate.ErrorContext
                    Return m
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & sLocalTableName & "_ChildContactID On " & sLocalTableName & " (ChildContactID)")
                rCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rCreate.Success = False Then
                    m.Success = False
                    m.ErrorContext = rCreate.ErrorContext
                    Return m
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & sLocalTableName & "_ContactID On " & sLocalTableName & " (ContactID)")
                rCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rCreate.Success = False Then
                    m.Success = False
                    m.ErrorContext = rCreate.ErrorContext
                    Return m
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & sLocalTableName & "_Persona On " & sLocalTableName & " (Persona)")
                rCreate = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If rCreate.Success = False Then
                    m.Success = False
                    m.ErrorContext = rCreate.ErrorContext
                    Return m
                End If

                ' A version of -1 is handled as having no tblSyncTables row, so a row is inserted.
                ' Any other value updates the existing row, including the case of a current
                ' version whose table had gone missing.
                If rVersionNo.ReplyObject = -1 Then
                    rCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sLocalTableName & "'," & CurrentVersion & ")")
                    If rCreate.Success = False Then
                        m.Success = False
                        m.ErrorContext = rCreate.ErrorContext
                        Return m
                    End If
                Else
                    rCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion & " where TableName = '" & sLocalTableName & "'")
                    If rCreate.Success = False Then
                        m.Success = False
                        m.ErrorContext = rCreate.ErrorContext
                        Return m
                    End If
                End If
                ' False tells the caller that the table was just created empty;
                ' GetContactAssociationToSyncAsync passes this flag on.
                m.ReplyObject = False

            End If

            ' The name is cached only after every step has succeeded; a check that returned early
            ' is repeated in full on the next call.
            LocalDatabase.ValidatedObjectList.Add(sLocalTableName & "")
        End If

        Return m

    End Function

    ''' <summary>
    ''' Maps one row of LookupSQL output, so the reader must expose every column named here. Id
    ''' columns are parsed from text with Guid.Parse, which throws on malformed text. JobRole,
    ''' Persona and their descriptions are nullable, in the table and through the left joins, so
    ''' they go through ProxyHelper.ReadSQLiteNullable.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactAssociationModel
        Dim m As New LKContactAssociationModel
        m.ContactAssociation = Guid.Parse(sdr.Item("ContactAssociation"))
        m.ContactID = Guid.Parse(sdr.Item("ContactID"))
        m.ChildContactID = Guid.Parse(sdr.Item("ChildContactID"))
        m.JobRole = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("JobRole"), "Guid")
        m.IsPrimaryContact = sdr.Item("IsPrimaryContact")
        m.JobTitle = sdr.Item("JobTitle")
        m.Persona = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("Persona"), "Guid")
        ' ContactName comes from the parent contact P, joined on ContactID. Title, FirstName and
        ' LastName below come from the child contact C, joined on ChildContactID.
        m.ContactName = sdr.Item("ContactName")
        m.Title = sdr.Item("Title")
        m.FirstName = sdr.Item("FirstName")
        m.LastName = sdr.Item("LastName")
        m.JobRoleDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("JobRoleDsc"), "String")
        m.PersonaDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr.Item("PersonaDsc"), "String")
        m.Tags = sdr.Item("Tags")
        Return m
    End Function

    ''' <summary>
    ''' The inner joins exclude any association whose ContactID or ChildContactID has no tblContact
    ''' row, so such rows never appear in lookups. The left joins keep rows that have no job role or
    ''' persona. The text names tblContactAssociation and is handed to TransformLookupSQL together
    ''' with the flag. Callers append their where and order clauses after the result.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Return TransformLookupSQL("Select tblContactAssociation.ContactAssociation,
tblContactAssociation.ContactID,
tblContactAssociation.ChildContactID,
tblContactAssociation.JobRole,
tblContactAssociation.IsPrimaryContact,
tblContactAssociation.JobTitle,
tblContactAssociation.Persona,
P.ContactName,
C.Title,
C.FirstName,
C.LastName,
tblJobRole.JobRoleDsc,
tblPersona.PersonaDsc,
tblContactAssociation.Tags
from tblContactAssociation
inner join tblContact C on C.ContactID=tblContactAssociation.ChildContactID
inner join tblContact P on P.ContactID=tblContactAssociation.ContactID
left join tblJobRole on tblJobRole.JobRole=tblContactAssociation.JobRole
left join tblPersona on tblPersona.Persona=tblContactAssociation.Persona", UseMasterDatabase)
    End Function

#End Region

#Region "Lookup Methods"

    ''' <summary>
    ''' Returns every non-deleted row that matches an optional raw SQL Predicate. Rows are sorted by
    ''' GetLookupListSortOrder, or by ContactID when that returns an empty string. If table
    ''' validation fails, its error is returned and no query runs.
    ''' </summary>
    Public Async Function ContactAssociationLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight object designed to be used to populate combos/lists.

        Dim m As New ServerLKModelListReplyContext(Of LKContactAssociationModel)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"

        If rSuccess.Success Then
            'First checks only
            Dim sSQL As String = ""
            ' GetLookupListSortOrder supplies a complete clause that includes the order by
            ' keywords, so the fallback spells them out too.
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & sLocalTableName & ".ContactID"
            sSQL = LookupSQL(UseMasterDatabase)
            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
            ' bypass the deleted-row filter. For example, the predicate JobRole is null or Persona
            ' is null becomes where (JobRole is null or Persona is null) and
            ' tblContactAssociation.RecordDeleted = 0.
            If Predicate = "" Then
                sSQL &= " where " & sLocalTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                sSQL &= " where (" & Predicate & ") and " & sLocalTableName & ".RecordDeleted = 0 " & SortOrder
            End If

            ' The reader is disposed before returning. Any failure during execution or mapping
            ' returns Success False with the command text in AdditionalInformation, and rows read
            ' before the failure stay in ModelList.
            Using sqlCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Dim sdr As SqliteDataReader
                Try
                    sqlCmd.CommandType = CommandType.Text
                    sdr = Await sqlCmd.ExecuteReaderAsync
                    Using (sdr)
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rSuccess.ErrorContext
            Return m
        End If
    End Function

    ''' <summary>
    ''' Fetches one non-deleted association by its primary key, so at most one row is read. When no
    ''' row matches, Model is never assigned and Success keeps its constructed value, so callers
    ''' need to check Model as well as Success.
    ''' </summary>
    Public Async Function ContactAssociationLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight list designed to be used to populate combos/lists.
        'All base values are defaulted unless overridden in the call.

        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rSuccess.Success = False Then
            Return New ServerLKModelReplyContext(Of LKContactAssociationModel) With {.Success = False, .ErrorContext = rSuccess.ErrorContext}
        End If
        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"
        Dim m As New ServerLKModelReplyContext(Of LKContactAssociationModel)
        ' ID.ToString gives the same hyphenated text that the sync methods store, so the text
        ' comparison matches. No sort order is added because at most one row comes back.
        Dim sSQL As String = String.Format(LookupSQL(UseMasterDatabase) & " where ContactAssociation = '{0}' and " & sLocalTableName & ".RecordDeleted=0 ", ID.ToString())
        Using sqlCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
            Dim sdr As SqliteDataReader
            Try
                sqlCmd.CommandType = CommandType.Text
                sdr = Await sqlCmd.ExecuteReaderAsync
                Using (sdr)
                    While sdr.Read
                        m.Model = ReadLookup(sdr)
                    End While
                End Using
                Return m
            Catch ex As Exception
                m.Success = False
                m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                Return m
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Uses the same flow as ContactAssociationLookupAsync but filters on JobRole, and it returns
    ''' ServerModelListReplyContext instead of the LK list reply.
    ''' </summary>
    Public Async Function ContactAssociationLookupByJobRoleAsync(JobRole As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight object designed to be used to populate combos/lists.

        Dim m As New ServerModelListReplyContext(Of LKContactAssociationModel)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"

        If rSuccess.Success Then
            'First checks only
            Dim sSQL As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & sLocalTableName & ".ContactID"
            sSQL = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled after the sort order has been appended, by
            ' String.Format with the Guid's default hyphenated text, which matches the stored
            ' form.
            sSQL &= " where " & sLocalTableName & ".JobRole = '{0}' and " & sLocalTableName & ".RecordDeleted=0 " & SortOrder

            Using sqlCmd As New SqliteCommand(String.Format(sSQL, JobRole), LocalDatabase.LocalDatabaseConnection)
                Dim sdr As SqliteDataReader
                Try
                    sqlCmd.CommandType = CommandType.Text
                    sdr = Await sqlCmd.ExecuteReaderAsync
                    Using (sdr)
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rSuccess.ErrorContext
            Return m
        End If
    End Function

    ''' <summary>
    ''' Lists the associations in which the given contact appears as the child; the query can use
    ''' the ChildContactID index created during validation.
    ''' </summary>
    Public Async Function ContactAssociationLookupByChildContactIDAsync(ChildContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight object designed to be used to populate combos/lists.

        Dim m As New ServerModelListReplyContext(Of LKContactAssociationModel)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"

        If rSuccess.Success Then
            'First checks only
            Dim sSQL As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & sLocalTableName & ".ContactID"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where " & sLocalTableName & ".ChildContactID = '{0}' and " & sLocalTableName & ".RecordDeleted=0 " & SortOrder

            Using sqlCmd As New SqliteCommand(String.Format(sSQL, ChildContactID), LocalDatabase.LocalDatabaseConnection)
                Dim sdr As SqliteDataReader
                Try
                    sqlCmd.CommandType = CommandType.Text
                    sdr = Await sqlCmd.ExecuteReaderAsync
                    Using (sdr)
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rSuccess.ErrorContext
            Return m
        End If
    End Function

    ''' <summary>
    ''' Lists the associations owned by the given parent contact. The default sort is on the
    ''' filtered column, so rows come in the order GetLookupListSortOrder supplies, or otherwise the
    ''' engine's order.
    ''' </summary>
    Public Async Function ContactAssociationLookupByContactIDAsync(ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight object designed to be used to populate combos/lists.

        Dim m As New ServerModelListReplyContext(Of LKContactAssociationModel)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"

        If rSuccess.Success Then
            'First checks only
            Dim sSQL As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & sLocalTableName & ".ContactID"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where " & sLocalTableName & ".ContactID = '{0}' and " & sLocalTableName & ".RecordDeleted=0 " & SortOrder

            Using sqlCmd As New SqliteCommand(String.Format(sSQL, ContactID), LocalDatabase.LocalDatabaseConnection)
                Dim sdr As SqliteDataReader
                Try
                    sqlCmd.CommandType = CommandType.Text
                    sdr = Await sqlCmd.ExecuteReaderAsync
                    Using (sdr)
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rSuccess.ErrorContext
            Return m
        End If
    End Function

    ''' <summary>
    ''' Filters on Persona. Rows whose Persona is null never match, because a null column never
    ''' equals a quoted Guid.
    ''' </summary>
    Public Async Function ContactAssociationLookupByPersonaAsync(Persona As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactAssociationModel))
        'Used for populating combo boxes and retrieving small datasets.
        'This method returns a lightweight object designed to be used to populate combos/lists.

        Dim m As New ServerModelListReplyContext(Of LKContactAssociationModel)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase = True Then sLocalTableName &= "Master"

        If rSuccess.Success Then
            'First checks only
            Dim sSQL As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & sLocalTableName & ".ContactID"
            sSQL = LookupSQL(UseMasterDatabase)
            sSQL &= " where " & sLocalTableName & ".Persona = '{0}' and " & sLocalTableName & ".RecordDeleted=0 " & SortOrder

            Using sqlCmd As New SqliteCommand(String.Format(sSQL, Persona), LocalDatabase.LocalDatabaseConnection)
                Dim sdr As SqliteDataReader
                Try
                    sqlCmd.CommandType = CommandType.Text
                    sdr = Await sqlCmd.ExecuteReaderAsync
                    Using (sdr)
                        While sdr.Read
                            m.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return m
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return m
                End Try
            End Using
        Else
            m.Success = False
            m.ErrorContext = rSuccess.ErrorContext
            Return m
        End If
    End Function

#End Region

#Region "Get Methods"
    ''' <summary>
    ''' Reads a paged list from the server and leaves the local table alone. Arguments go out as a
    ''' query string; for example, False, 0 and 50 become
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=50.
    ''' </summary>
    Public Async Function GetContactAssociationListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationListAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The single-record fetch uses the bare ContactAssociation route with GetAsync. The list
    ''' methods instead name an action in their route.
    ''' </summary>
    Public Async Function GetContactAssociationAsync(ContactAssociation As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("ContactAssociation={0}", ContactAssociation)
        Return Await GetAsync(Of ContactAssociationModel)("ContactAssociation", cmd, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This method and the By methods that follow differ only in route and key name; each sends its
    ''' Guid in the default hyphenated form.
    ''' </summary>
    Public Async Function GetContactAssociationByJobRoleAsync(JobRole As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("JobRole={0}", JobRole)
        Return Await GetListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationByJobRoleAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactAssociationByChildContactIDAsync(ChildContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("ChildContactID={0}", ChildContactID)
        Return Await GetListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationByChildContactIDAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactAssociationByContactIDAsync(ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("ContactID={0}", ContactID)
        Return Await GetListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationByContactIDAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetContactAssociationByPersonaAsync(Persona As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim cmd As String = String.Format("Persona={0}", Persona)
        Return Await GetListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationByPersonaAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Update Methods"
    Public Async Function UpdateContactAssociationAsync(ContactAssociationModel As ContactAssociationModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim m As ServerReplyContext = Await UpdateAsync("ContactAssociation", ContactAssociationModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only after the server reports success, so a failed update keeps
        ' the model's change tracking for a retry.
        If m.Success Then
            ContactAssociationModel.AcceptAllChanges()
        End If
        Return m
    End Function

    Public Async Function UpdateContactAssociationListAsync(ContactAssociationModels As List(Of ContactAssociationModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If (ContactAssociationModels.Count > 0) Then
            ' Only added, modified or deleted models are sent. A non-empty list with no changes
            ' still calls UpdateListAsync, with an empty UpdateRecords. An empty input list skips
            ' the server and returns a newly constructed ServerReplyContext.
            Dim UpdateRecords As List(Of ContactAssociationModel) = (From cam In ContactAssociationModels Where cam.IsAddedOrModified() = True Or cam.IsDeleted = True).ToList
            Dim m As ServerReplyContext = Await UpdateListAsync("ContactAssociation", UpdateRecords, UseMaster).ConfigureAwait(False)
            If m.Success Then
                For Each rec As ContactAssociationModel In UpdateRecords
                    rec.AcceptAllChanges()
                Next
            End If
            Return m
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Sync To Server Methods"
    ''' <summary>
    ''' Validates the local table, then passes its ReplyObject (True if already valid, False if just
    ''' created) with the date and paging arguments to GetToSyncAsync. If validation fails, its
    ''' error context is copied into an empty list reply.
    ''' </summary>
    Public Async Function GetContactAssociationToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactAssociationModel))
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rSuccess.Success Then
            Return Await GetToSyncAsync(Of syncContactAssociationModel)("ContactAssociation", rSuccess.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim m As New ServerLKModelListReplyContext(Of syncContactAssociationModel)
            m.SetError(rSuccess.ErrorContext, "")
            Return m
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it shares the existence check, parameter
    ''' mapping and error handling of the list version.
    ''' </summary>
    Public Async Function UpdateContactAssociationToSyncAsync(RecordInSync As Boolean, syncContactAssociationModel As syncContactAssociationModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateContactAssociationListToSyncAsync(RecordInSync, New List(Of syncContactAssociationModel) From {syncContactAssociationModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes server rows into the local table one at a time, updating rows already present and
    ''' inserting the rest with RecordDeleted 0. No transaction is opened, so rows written before a
    ''' failure stay written.
    ''' </summary>
    Public Async Function UpdateContactAssociationListToSyncAsync(RecordInSync As Boolean, syncContactAssociationModels As List(Of syncContactAssociationModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rSuccess.Success Then
            Dim sLocalTableName As String = "tblContactAssociation"
            If UseMasterDatabase Then sLocalTableName &= "Master"
            'First check to see if the record exists in the database (only applies to user data that doesn't get loaded initially)
            Dim boolExists As Boolean
            ' The three commands are created once and reused for every model with freshly cleared
            ' parameters; the Finally block disposes all three on every exit path.
            Dim dataExists As SqliteCommand = New SqliteCommand("Select [ContactAssociation] from " & sLocalTableName & " where ContactAssociation = @ContactAssociation", LocalDatabase.LocalDatabaseConnection)
            dataExists.CommandType = CommandType.Text

            ' cmdInsert holds the UPDATE for existing rows and cmdUpsert holds the INSERT for new
            ' ones. The UPDATE leaves RecordDeleted untouched, so a soft-deleted row stays hidden
            ' from lookups after it is refreshed.
            Dim cmdInsert As New SqliteCommand("Update " & sLocalTableName & " Set [ContactAssociation] = @ContactAssociation,[ContactID] = @ContactID,[ChildContactID] = @ChildContactID,[JobRole] = @JobRole,[IsPrimaryContact] = @IsPrimaryContact,[JobTitle] = @JobTitle,[Persona] = @Persona,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactAssociation]= @ContactAssociation", LocalDatabase.LocalDatabaseConnection)
            cmdInsert.CommandType = CommandType.Text
            Dim cmdUpsert As New SqliteCommand("Insert into " & sLocalTableName & "([ContactAssociation],[ContactID],[ChildContactID],[JobRole],[IsPrimaryContact],[JobTitle],[Persona],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactAssociation,@ContactID,@ChildContactID,@JobRole,@IsPrimaryContact,@JobTitle,@Persona,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            cmdUpsert.CommandType = CommandType.Text
            Dim m As New ServerReplyContext
            Try
                For Each syncContactAssociationModel As syncContactAssociationModel In syncContactAssociationModels
                    'First check if the record exists
                    boolExists = False
                    ' On a new database every record is treated as absent, which saves one query
                    ' per record. This depends on IsNewDatabase being accurate: inserting a key
                    ' that already exists breaks the primary key and fails that row.
                    If LocalDatabase.IsNewDatabase = True Then
                        'If we are working with a brand new database then we know NO user data will exist in the database
                        boolExists = False
                    Else
                        dataExists.Parameters.Clear()
                        dataExists.Parameters.AddWithValue("@ContactAssociation", syncContactAssociationModel.ContactAssociation.ToString)
                        ' Any returned row marks the record as present; an empty result leaves
                        ' boolExists False and sends the record down the insert path.
                        Using sdr = Await dataExists.ExecuteReaderAsync
                            While sdr.Read
                                boolExists = True
                            End While
                        End Using
                    End If
                    If boolExists Then
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@ContactAssociation", syncContactAssociationModel.ContactAssociation.ToString)
                        cmdInsert.Parameters.AddWithValue("@ContactID", syncContactAssociationModel.ContactID.ToString)
                        cmdInsert.Parameters.AddWithValue("@ChildContactID", syncContactAssociationModel.ChildContactID.ToString)
                        cmdInsert.Parameters.AddWithValue("@JobRole", SetSQLiteNullable(syncContactAssociationModel.JobRole, "Guid"))
                        cmdInsert.Parameters.AddWithValue("@IsPrimaryContact", syncContactAssociationModel.IsPrimaryContact)
                        cmdInsert.Parameters.AddWithValue("@JobTitle", syncContactAssociationModel.JobTitle)
                        cmdInsert.Parameters.AddWithValue("@Persona", SetSQLiteNullable(syncContactAssociationModel.Persona, "Guid"))
                        cmdInsert.Parameters.AddWithValue("@Tags", syncContactAssociationModel.Tags)
                        ' RecordInSync True clears ModifiedDateTime and sets LastSyncDateTime to
                        ' the current local time. False marks the row as modified now and keeps
                        ' the model's LastSyncDateTime. Both timestamps use minute precision, so
                        ' seconds are dropped.
                        If RecordInSync Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncContactAssociationModel.LastSyncDateTime))
                        End If
                        ' A failed update returns at once, and the Finally block still disposes
                        ' the commands.
                        Try
                            Await cmdInsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                            Return m
                        End Try
                    Else
                        cmdUpsert.Parameters.Clear()
                        cmdUpsert.Parameters.AddWithValue("@ContactAssociation", syncContactAssociationModel.ContactAssociation.ToString)
                        cmdUpsert.Parameters.AddWithValue("@ContactID", syncContactAssociationModel.ContactID.ToString)
                        cmdUpsert.Parameters.AddWithValue("@ChildContactID", syncContactAssociationModel.ChildContactID.ToString)
                        cmdUpsert.Parameters.AddWithValue("@JobRole", SetSQLiteNullable(syncContactAssociationModel.JobRole, "Guid"))
                        cmdUpsert.Parameters.AddWithValue("@IsPrimaryContact", syncContactAssociationModel.IsPrimaryContact)
                        cmdUpsert.Parameters.AddWithValue("@JobTitle", syncContactAssociationModel.JobTitle)
                        cmdUpsert.Parameters.AddWithValue("@Persona", SetSQLiteNullable(syncContactAssociationModel.Persona, "Guid"))
                        cmdUpsert.Parameters.AddWithValue("@Tags", syncContactAssociationModel.Tags)
                        If RecordInSync Then
                            cmdUpsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdUpsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncContactAssociationModel.LastSyncDateTime))
                        End If
                        ' A failed insert leaves the loop through Exit For and reaches the shared
                        ' Return, so later models in the list are never written.
                        Try
                            Await cmdUpsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            m.Success = False
                            m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpsert)
                            Exit For
                        End Try
                    End If
                Next
            Catch ex2 As Exception
                ' Catches failures outside the two inner handlers, such as a failed existence
                ' query. It records the connection string because no single command is at fault.
                m.Success = False
                m.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                m.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                dataExists.Dispose()
                cmdInsert.Dispose()
                cmdUpsert.Dispose()
            End Try
            Return m
        Else
            Dim m As New ServerReplyContext
            m.SetError(rSuccess.ErrorContext, "")
            Return m
        End If
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, so lookups hide
    ''' the row while it stays in the table. An id that matches no row changes nothing and still
    ''' returns success. Failures come back through the reply instead of being thrown.
    ''' </summary>
    Public Async Function DeleteContactAssociationToSyncAsync(RecordInSync As Boolean, ContactAssociation As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'First make sure we have a database to write to.
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rSuccess.Success = False Then
            ' ToServerReplyContext carries the validation failure over to the plain reply type
            ' this method returns.
            Return rSuccess.ToServerReplyContext
        End If
        Dim sLocalTableName As String = "tblContactAssociation"
        If UseMasterDatabase Then sLocalTableName &= "Master"

        Dim m As New ServerReplyContext
        If RecordInSync Then
            Using cmdDelete As New SqliteCommand("Delete from " & sLocalTableName & " where [ContactAssociation] = @ContactAssociation", LocalDatabase.LocalDatabaseConnection)
                cmdDelete.CommandType = CommandType.Text
                Try
                    cmdDelete.Parameters.AddWithValue("@ContactAssociation", ContactAssociation.ToString)
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                End Try
            End Using
        Else
            Using cmdUpdate As New SqliteCommand("Update " & sLocalTableName & " Set RecordDeleted = 1 where [ContactAssociation] = @ContactAssociation", LocalDatabase.LocalDatabaseConnection)
                cmdUpdate.CommandType = CommandType.Text
                Try
                    cmdUpdate.Parameters.AddWithValue("@ContactAssociation", ContactAssociation.ToString)
                    Await cmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                End Try
            End Using
        End If
        Return m
    End Function

    ''' <summary>
    ''' Applies the same hard-or-soft delete choice as the single version to every listed id in one
    ''' statement, so one failure affects the whole batch.
    ''' </summary>
    Public Async Function DeleteContactAssociationListToSyncAsync(RecordInSync As Boolean, syncContactAssociationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'First make sure we have a database to write to.
        Dim rSuccess As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rSuccess.Success Then
            Dim sLocalTableName As String = "tblContactAssociation"
            If UseMasterDatabase Then sLocalTableName &= "Master"

            ' Builds a quoted, comma-separated IN list; two ids give 'id1','id2'. Guid text
            ' contains only hex digits and hyphens.
            Dim sGuids As String = ""
            For Each ContactAssociation In syncContactAssociationGuids
                If sGuids <> "" Then sGuids &= ","
                sGuids &= "'" & ContactAssociation.ToString & "'"
            Next
            Dim m As New ServerReplyContext
            If RecordInSync Then
                ' The command is not wrapped in Using, so the Finally block below disposes it
                ' whether or not the statement succeeds.
                Dim cmdDelete As New SqliteCommand("Delete from " & sLocalTableName & " where [ContactAssociation] In (" & sGuids & ")", LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdDelete.CommandType = CommandType.Text
                    Await cmdDelete.ExecuteNonQueryAsync
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                Finally
                    cmdDelete.Dispose()
                End Try
            Else
                ' Sets RecordDeleted to 1 on every listed row; the lookups then drop those rows
                ' through their RecordDeleted = 0 filter.
                Dim cmdUpdate As New SqliteCommand("Update " & sLocalTableName & " Set RecordDeleted = 1 where [ContactAssociation] In (" & sGuids & ")", LocalDatabase.LocalDatabaseConnection)
                Try
                    cmdUpdate.CommandType = CommandType.Text
                    Await cmdUpdate.ExecuteNonQueryAsync
                Catch ex As Exception
                    m.Success = False
                    m.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                Finally
                    cmdUpdate.Dispose()
                End Try
            End If
            Return m
        Else
            Dim m As New ServerReplyContext
            m.SetError(rSuccess.ErrorContext, "")
            Return m
        End If
    End Function
#End Region

End Class
