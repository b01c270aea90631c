' Keeps a local SQLite copy of group records in step with a fixed schema, and fetches group data
' through the request helpers inherited from TortenixBaseProxy. ValidateLocalTable compares the
' version number stored for the table with the one in the code. When they differ, or the table is
' missing, it drops and rebuilds the table and its indexes, then records the new version. Once a
' table name passes, it is cached in LocalDatabase.ValidatedObjectList so later calls skip the
' check. LookupSQL supplies the query whose rows ReadLookup maps to LKGroupModel, so both must
' agree with the column list built here. The async methods format query strings and pass them,
' with an endpoint path, to GetListAsync or GetAsync.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the base constructor first and then stores the key on the inherited APIKey property, so
    ''' the key is in place before any request method runs.
    ''' </summary>
    Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#Region " Local Database "

    ''' <summary>
    ''' Returns ReplyObject True when the table already matched, and False when it was just created
    ''' or rebuilt. Any failed database step gives Success False with that step's ErrorContext.
    ''' UseMasterDatabase switches to tblGroupMaster, which is validated and versioned as a separate
    ''' table with its own tblSyncTables row.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim mReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblGroup"
        If UseMasterDatabase Then TableName &= "Master"

        ' Once a name is in ValidatedObjectList, the whole check is skipped and the default True
        ' reply is returned.
        If _
            LocalDatabase.ValidatedObjectList.Contains(TableName) = False _
        Then
            ' Changing the CREATE TABLE columns needs a new VersionNo; a mismatch with the stored
            ' number drops the table and its rows and rebuilds it empty.
            Const VersionNo As Integer = 17

            ' A value of -1 is treated further down as having no row in tblSyncTables, which
            ' chooses INSERT over UPDATE when the version is recorded.
            Dim mcLocalVersion = LocalDatabase.GetLocalObjectVersionNo(TableName)

            If _
                mcLocalVersion.Success = False _
            Then
                ' A failed version read ends validation before anything is dropped or created.
                Return mcLocalVersion.asServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim mcTableExists = LocalDatabase.TableExists(TableName)

            If _
                mcTableExists.Success = False _
            Then
                ' Returned as it is, so the caller gets the existence check's own reply.
                Return mcTableExists
            End If

            ' Example: stored 16 with the table present drops and recreates it; stored 17 with the
            ' table missing only creates it; stored 17 with the table present changes nothing and
            ' the reply stays True.
            If _
                mcLocalVersion.ReplyObject <> VersionNo _
                OrElse
                mcTableExists.ReplyObject = False _
            Then
                If _
                    mcTableExists.ReplyObject = True _
                Then
                    ' The drop is needed because CREATE TABLE would fail while the old table
                    ' exists.
                    Dim mcDrop = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}")

                    If _
                        mcDrop.Success = False _
                    Then
                        mReply.Success = False
                        mReply.ErrorContext = mcDrop.ErrorContext
                        Return mReply
                    End If
                End If

                ' Bracketed type names such as [money] and [tinyint] are accepted by SQLite as
                ' declared types under its affinity rules. GUID-valued columns are [text] and are
                ' parsed back to Guid by ReadLookup, so the column names here must match the names
                ' ReadLookup reads.
                Dim mSQL As New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE TABLE {TableName}(")
                mSQL.AppendLine("  [GroupID] [text] " & " Not NULL Primary Key, ")
                mSQL.AppendLine("  [GroupDsc] [nvarchar] " & " Not NULL, ")

                mSQL.AppendLine("  [FullDsc] [nvarchar] " & " Not NULL, ")

                mSQL.AppendLine("  [Audience] [nvarchar] " & " Not NULL, ")
                mSQL.AppendLine("  [MinimumRequirements] [nvarchar] " & " Not NULL, ")
                mSQL.AppendLine("  [Instructions] [nvarchar] " & " Not NULL, ")

                mSQL.AppendLine("  [Genre] [text] " & " NULL, ")

                mSQL.AppendLine("  [Chargeable] [bit] " & " Not NULL, ")

                mSQL.AppendLine("  [ActivityRate] [text] " & " NULL, ")

                mSQL.AppendLine("  [EnrolmentFee] [money] " & " Not NULL, ")


                mSQL.AppendLine("  [VATCode] [text] " & " NULL, ")

                mSQL.AppendLine("  [GAEnabled] [bit] " & " Not NULL, ")

                mSQL.AppendLine("  [TeacherID] [text] " & " NULL, ")
                mSQL.AppendLine("  [Department] [text] " & " NULL, ")
                mSQL.AppendLine("  [LedgerCode] [text] " & " NULL, ")

                mSQL.AppendLine("  [CentreID] [text] " & " Not NULL, ")

                mSQL.AppendLine("  [ServiceType] [text] " & " Not NULL, ")

                mSQL.AppendLine("  [StartDateOption] [tinyint] " & " Not NULL, ")
                mSQL.AppendLine("  [AgeFrom] [tinyint] " & " Not NULL, ")
                mSQL.AppendLine("  [AgeTo] [tinyint] " & " Not NULL, ")
                mSQL.AppendLine("  [IncludeInCatalog] [bit] " & " Not NULL, ")

                mSQL.AppendLine("  [ActivitySection] [text] " & " NULL, ")
                mSQL.AppendLine("  [ActivityLevel] [text] " & " NULL, ")
                mSQL.AppendLine("  [InstallmentOption] [nvarchar] " & " Not NULL, ")
                mSQL.AppendLine("  [ImageExists] [bit] " & " Not NULL, ")
                mSQL.AppendLine("  [UsePart] [bit] " & " Not NULL, ")
                mSQL.AppendLine("  [UseMemberNo] [bit] " & " Not NULL, ")
                mSQL.AppendLine("  [Archive] [bit] " & " Not NULL, ")

                ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are stored in the table but
                ' are not mapped into LKGroupModel by ReadLookup.
                mSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")

                mSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                mSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' If this fails, the old table is already gone and the name is not cached. The
                ' next call therefore finds the table missing and tries again.
                Dim mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                ' Each index is run as its own statement with a fresh builder. A failure stops at
                ' that index and leaves the version row unchanged, so the next call still sees a
                ' mismatch and rebuilds from scratch.
                mSQL = New System.Text.StringBuilder

                ' Index names start with the table name, so tblGroup and tblGroupMaster can each
                ' hold their indexes without clashing, since SQLite index names are unique across
                ' a database.
                mSQL.AppendLine($"CREATE INDEX {TableName}_ActivityRate On {TableName} (ActivityRate)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_TeacherID On {TableName} (TeacherID)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_ActivitySection On {TableName} (ActivitySection)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_ServiceType On {TableName} (ServiceType)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_GroupID On {TableName} (GroupID)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_ActivityLevel On {TableName} (ActivityLevel)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_CentreID On {TableName} (CentreID)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_Department On {TableName} (Department)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_Genre On {TableName} (Genre)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_LedgerCode On {TableName} (LedgerCode)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                mSQL = New System.Text.StringBuilder

                mSQL.AppendLine($"CREATE INDEX {TableName}_VATCode On {TableName} (VATCode)")

                mcCreate = LocalDatabase.ExecuteLocalSQL(mSQL.ToString)
                If _
                    mcCreate.Success = False _
                Then
                    mReply.Success = False
                    mReply.ErrorContext = mcCreate.ErrorContext
                    Return mReply
                End If

                ' The version row is written last, so it only records the version after the table
                ' and every index have been created.
                If _
                    mcLocalVersion.ReplyObject = -1 _
                Then
                    ' TableName and VersionNo come from literals in this method, not from caller
                    ' input, so they are placed straight into the SQL text.
                    mcCreate = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{TableName}',{VersionNo})")
                    If _
                        mcCreate.Success = False _
                    Then
                        mReply.Success = False
                        mReply.ErrorContext = mcCreate.ErrorContext
                        Return mReply
                    End If
                Else
                    mcCreate = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={VersionNo} where TableName = '{TableName}'")
                    If _
                        mcCreate.Success = False _
                    Then
                        mReply.Success = False
                        mReply.ErrorContext = mcCreate.ErrorContext
                        Return mReply
                    End If
                End If

                ' False tells the caller the table was just built and so holds no rows yet.
                mReply.ReplyObject = False
            End If

            ' Reached both after a rebuild and when nothing needed changing, but never after a
            ' failed step, because each failure returns first.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return mReply
    End Function

    ''' <summary>
    ''' Maps the current row of a reader over LookupSQL's result to an LKGroupModel, so the reader
    ''' must already be on a row. Columns are read by name, so column order in the query does not
    ''' matter. As a Shared method it uses no instance state.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKGroupModel
        Dim mGroup As New LKGroupModel

        ' Guid.Parse throws if the stored text is not a GUID. GroupID, CentreID and ServiceType
        ' are the NOT NULL GUID columns parsed this way.
        mGroup.GroupID = Guid.Parse(sdr("GroupID"))

        mGroup.GroupDsc = sdr("GroupDsc")

        mGroup.FullDsc = sdr("FullDsc")

        mGroup.Audience = sdr("Audience")

        mGroup.MinimumRequirements = sdr("MinimumRequirements")

        mGroup.Instructions = sdr("Instructions")

        ' Columns declared NULL go through ProxyHelper.ReadSQLiteNullable with the target type
        ' name instead of Guid.Parse.
        mGroup.Genre = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Genre"), "Guid")

        ' The reader returns Object, which is converted implicitly to the property type here, so
        ' each stored value must convert to that type.
        mGroup.Chargeable = sdr("Chargeable")

        mGroup.ActivityRate = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")

        mGroup.EnrolmentFee = sdr("EnrolmentFee")

        mGroup.VATCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("VATCode"), "Guid")

        mGroup.GAEnabled = sdr("GAEnabled")

        mGroup.TeacherID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid")

        mGroup.Department = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Department"), "Guid")

        mGroup.LedgerCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LedgerCode"), "Guid")

        mGroup.CentreID = Guid.Parse(sdr("CentreID"))

        mGroup.ServiceType = Guid.Parse(sdr("ServiceType"))

        mGroup.StartDateOption = sdr("StartDateOption")

        mGroup.AgeFrom = sdr("AgeFrom")

        mGroup.AgeTo = sdr("AgeTo")

        mGroup.IncludeInCatalog = sdr("IncludeInCatalog")

        mGroup.ActivitySection = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid")

        mGroup.ActivityLevel = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid")

        mGroup.InstallmentOption = sdr("InstallmentOption")

        mGroup.ImageExists = sdr("ImageExists")

        mGroup.UsePart = sdr("UsePart")

        mGroup.UseMemberNo = sdr("UseMemberNo")

        mGroup.Archive = sdr("Archive")

        Return mGroup
    End Function

#End Region

    ''' <summary>
    ''' Uses the same table-name rule as ValidateLocalTable, so callers should pass the same flag to
    ''' both.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblGroup"
        If UseMasterDatabase Then TableName &= "Master"

        Return $"Select * from {TableName}"

    End Function

    ''' <summary>
    ''' String.Format("") yields an empty string, so the request carries no query parameters.
    ''' ConfigureAwait(False) in these methods means the continuation does not resume on the
    ''' captured context.
    ''' </summary>
    Public Async Function SelectOnLineAvailabilityAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel))
        Dim mParameters As String = String.Format("")

        Return Await GetListAsync(Of Group_SelectOnLineAvailabilityModel)("Group/SelectOnLineAvailabilityAsync", mParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' String.Format writes Booleans as True or False. For example, IncludeArchive True, Offset 20
    ''' and Take 10 give "IncludeArchive=True&amp;Offset=20&amp;Take=10".
    ''' </summary>
    Public Async Function GetGroupListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim mParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetListAsync(Of GroupModel)("Group/GetGroupListAsync", mParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Calls GetAsync on the bare "Group" path and returns a single model instead of a list. The
    ''' Guid is formatted in its default hyphenated form, and GroupDependantsMask is passed through
    ''' as a plain integer.
    ''' </summary>
    Public Async Function GetGroupAsync(GroupID As Guid, GroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GroupModel))
        Dim mParameters As String = String.Format("GroupID={0}&GroupDependantsMask={1}", GroupID, GroupDependantsMask)

        Return Await GetAsync(Of GroupModel)("Group", mParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Takes the same parameters as GetGroupAsync, with an ActivityRate Guid in place of GroupID,
    ''' but returns a list through a named path.
    ''' </summary>
    Public Async Function GetGroupByActivityRateAsync(ActivityRate As Guid, GroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim mParameters As String = String.Format("ActivityRate={0}&GroupDependantsMask={1}", ActivityRate, GroupDependantsMask)

        Return Await GetListAsync(Of GroupModel)("Group/GetGroupByActivityRateAsync", mParameters, UseMaster).ConfigureAwait(False)
    End Function

End Class
