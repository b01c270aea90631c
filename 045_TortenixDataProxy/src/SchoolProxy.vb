' Provides client-side access to school records. It keeps a local SQLite school table matched to a
' fixed schema version, builds and reads a joined lookup query over that table, and sends
' query-string requests to School routes through the base proxy's GetAsync and GetListAsync. The
' table has to exist before the lookup query can run against it, which ValidateLocalTable ensures.
' ReadLookup then maps each row of that query into a lookup model. Both local helpers and every
' remote call take a flag that chooses the Master database over the normal one.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

Partial Public Class SchoolProxy
  Inherits TortenixBaseProxy

#Region "Constructors"

  Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Runs the base constructor first and then stores the key in the inherited APIKey member.
  ''' </summary>
  Sub New(APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub
#End Region

#Region "Functions"

  ''' <summary>
  ''' Helper function to validate or reconstruct the local SQLite Table.
  ''' Should be called by the Parent proxy when it needs it.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ' ReplyObject starts True, meaning the table was already current. It is set to False only
    ' after a rebuild completes, so callers can tell a freshly created, empty table from an
    ' existing one.
    Dim RetValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The Master flag only changes the table name, e.g. tblSchool becomes tblSchoolMaster. That
    ' same name then prefixes every index and keys the tblSyncTables row.
    Dim TableName As String = "tblSchool"

    If UseMasterDatabase = True Then
      TableName &= "Master"
    End If

    ' ValidatedObjectList records names already checked in this LocalDatabase, so the version and
    ' existence queries run at most once per table. A failure at any step returns before the name
    ' is added, so the next call retries the whole check.
    If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
      ' Schema version of the CREATE statement below. It must be raised whenever the columns or
      ' indexes change, otherwise existing local tables keep the old layout.
      Dim VersionNo As Integer = 7

      Dim GetVersion = LocalDatabase.GetLocalObjectVersionNo(TableName)
      If Not GetVersion.Success Then
        Return GetVersion.asServerObjectReplyContext(False)
      End If

      Dim TableExists = LocalDatabase.TableExists(TableName)
      If Not TableExists.Success Then Return TableExists

      ' Rebuilds when the stored version differs or the table is missing. Example: stored 6 with
      ' the table present drops and recreates it, then updates the row to 7. Stored -1 with no
      ' table just creates it and inserts a row with 7. Stored 7 with the table present skips the
      ' whole block.
      If GetVersion.ReplyObject <> VersionNo OrElse Not TableExists.ReplyObject Then

        If TableExists.ReplyObject Then
          ' Dropping discards all local school rows, and the recreated table starts empty.
          Dim Res1 = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}")
          If Not Res1.Success Then
            RetValue.Success = False
            RetValue.ErrorContext = Res1.ErrorContext
            Return RetValue
          End If
        End If

        ' Column types are written in bracketed SQL Server style; SQLite accepts any type name and
        ' maps it by affinity. SchoolID and the other GUID columns therefore hold GUIDs as text,
        ' which ReadLookup parses back.
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("CREATE TABLE " & TableName & "(")
        SQL.AppendLine("  [SchoolID] [text] " & " Not NULL Primary Key, ")
        SQL.AppendLine("  [DFENumber] [nvarchar] " & " Not NULL, ")
        SQL.AppendLine("  [FinancialCode] [nvarchar] " & " Not NULL, ")
        SQL.AppendLine("  [BillingMethod] [nvarchar] " & " Not NULL, ")
        SQL.AppendLine("  [Area] [text] " & " NULL, ")
        SQL.AppendLine("  [SchoolType] [text] " & " Not NULL, ")
        SQL.AppendLine("  [LocalAuthority] [text] " & " NULL, ")
        SQL.AppendLine("  [Ward] [text] " & " NULL, ")
        SQL.AppendLine("  [SchoolCategory] [text] " & " NULL, ")
        SQL.AppendLine("  [ConstitutionDate] [datetime] " & " NULL, ")
        SQL.AppendLine("  [Archive] [bit] " & " Not NULL, ")
        SQL.AppendLine("  [ArchivedDate] [datetime] " & " NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        Dim Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        ' Each index is created in its own statement and checked separately. The first failure
        ' stops the sequence and returns its error context, and any indexes created before it
        ' remain.
        SQL.AppendLine("CREATE INDEX " & TableName & "_Area On " & TableName & " (Area)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_SchoolCategory On " & TableName & " (SchoolCategory)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_SchoolType On " & TableName & " (SchoolType)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_LocalAuthority On " & TableName & " (LocalAuthority)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_Ward On " & TableName & " (Ward)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        SQL = New Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_DFENumber On " & TableName & " (DFENumber)")
        Res2 = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
        If Not Res2.Success Then
          RetValue.Success = False
          RetValue.ErrorContext = Res2.ErrorContext
          Return RetValue
        End If

        ' -1 from GetLocalObjectVersionNo means no tblSyncTables row exists yet, so the row must
        ' be inserted rather than updated. An update alone would match nothing, and the version
        ' would read -1 again on the next run.
        If GetVersion.ReplyObject = -1 Then
          'Should only happen when building the database for the first time or the item does not exist in SyncTable
          Res2 = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{TableName}',{VersionNo.ToString})")
          If Not Res2.Success Then
            RetValue.Success = False
            RetValue.ErrorContext = Res2.ErrorContext
            Return RetValue
          End If
        Else
          Res2 = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={VersionNo.ToString} where TableName = '{TableName}'")
          If Not Res2.Success Then
            RetValue.Success = False
            RetValue.ErrorContext = Res2.ErrorContext
            Return RetValue
          End If
        End If

        RetValue.ReplyObject = False
      End If

      ' Runs after both the rebuild path and the already-current path, so later calls on the same
      ' LocalDatabase return True without querying. If(TableName, "") only guards against Nothing,
      ' which TableName cannot be here since it is built from a literal.
      LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
    End If

    Return RetValue
  End Function

  ''' <summary>
  ''' Maps one row of the LookupSQL query to a lookup model, so the reader must carry every column
  ''' name that query selects. SchoolID and SchoolType go through Guid.Parse because they are stored
  ''' as text. Nullable columns go through ProxyHelper.ReadSQLiteNullable with a type name, and the
  ''' rest are assigned straight from the reader's value.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As Models.LKSchoolModel
    Dim RetValue As New Models.LKSchoolModel
    RetValue.SchoolID = Guid.Parse(sdr("SchoolID"))
    RetValue.ContactName = sdr("ContactName")
    RetValue.DFENumber = sdr("DFENumber")
    RetValue.FinancialCode = sdr("FinancialCode")
    RetValue.BillingMethod = sdr("BillingMethod")
    RetValue.Area = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid")
    RetValue.SchoolType = Guid.Parse(sdr("SchoolType"))
    RetValue.LocalAuthority = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("LocalAuthority"), "Guid")
    RetValue.Ward = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Ward"), "Guid")
    RetValue.SchoolCategory = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("SchoolCategory"), "Guid")
    RetValue.ConstitutionDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("ConstitutionDate"), "DateTime")
    RetValue.Archive = sdr("Archive")

    RetValue.AddressLine1 = sdr("AddressLine1")
    RetValue.AddressLine2 = sdr("AddressLine2")
    RetValue.Town = sdr("Town")
    RetValue.County = sdr("County")
    RetValue.PostCode = sdr("PostCode")

    RetValue.Email = sdr("Email")
    RetValue.LandLine1 = sdr("LandLine1")
    RetValue.WebSiteURL = sdr("WebSiteURL")

    ' SchoolTypeDsc comes from the inner join on tblSchoolType. SchoolCategoryDsc is wrapped in
    ' ifnull in the query, so a school with no category gives an empty string here rather than a
    ' null.
    RetValue.SchoolTypeDsc = sdr("SchoolTypeDsc")
    RetValue.SchoolCategoryDsc = sdr("SchoolCategoryDsc")

    RetValue.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")

    Return RetValue

  End Function
  ''' <summary>
  ''' Builds the lookup SELECT over tblSchool and passes it, with the Master flag, to
  ''' TransformLookupSQL. Because of the inner joins, a school appears only when tblContact has a
  ''' row whose ContactID equals its SchoolID and tblSchoolType has its SchoolType. The left join
  ''' keeps schools whose category is missing. The column list must stay in step with ReadLookup,
  ''' which reads each column by name.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Return TransformLookupSQL("Select" & vbTab & "tblSchool.SchoolID," & vbCrLf &
                              "tblContact.ContactName," & vbCrLf &
                              "tblSchool.DFENumber," & vbCrLf &
                              "tblSchool.FinancialCode," & vbCrLf &
                              "tblSchool.BillingMethod," & vbCrLf &
                              "tblSchool.Area," & vbCrLf &
                              "tblSchool.SchoolType," & vbCrLf &
                              "tblSchool.LocalAuthority," & vbCrLf &
                              "tblSchool.Ward," & vbCrLf &
                              "tblSchool.SchoolCategory," & vbCrLf &
                              "tblSchool.ConstitutionDate," & vbCrLf &
                              "tblSchool.Archive," & vbCrLf &
                              "tblContact.AddressLine1," & vbCrLf &
                              "tblContact.AddressLine2," & vbCrLf &
                              "tblContact.Town," & vbCrLf &
                              "tblContact.County," & vbCrLf &
                              "tblContact.PostCode," & vbCrLf &
                              "tblContact.Email," & vbCrLf &
                              "tblContact.LandLine1," & vbCrLf &
                              "tblContact.WebSiteURL," & vbCrLf &
                              "tblSchoolType.SchoolTypeDsc," & vbCrLf &
                              "ifnull(SchoolCategoryDsc,'') as SchoolCategoryDsc," & vbCrLf &
                              "tblContact.ZendevioContactID" & vbCrLf &
                              "From tblSchool" & vbCrLf &
                              "inner join tblContact on tblContact.ContactID=SchoolID" & vbCrLf &
                              "inner join tblSchoolType on tblSchoolType.SchoolType=tblSchool.SchoolType" & vbCrLf &
                              "left join tblSchoolCategory on tblSchoolCategory.SchoolCategory=tblSchool.SchoolCategory",
                              UseMasterDatabase)
  End Function

#End Region

#Region "Functions"
  ''' <summary>
  ''' Function LikeTown and LikeName
  ''' </summary>
  ''' <param name="LikeTown">Like Town: eg: Brigg</param>
  ''' <param name="LikeName">Like Name: eg: Brigg</param>
  ''' <param name="UseMaster">True = From The Master Database, False=From the 'DeviceID' down-sampled database, Default=False</param>
  Public Async Function FindSchoolsAsync(LikeTown As String, LikeName As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.School_FindSchoolsModel))
    ' Town and name are URL-escaped into the query string, e.g. LikeTown=Brigg and
    ' LikeName=Brigg give "LikeTown=Brigg&LikeName=Brigg".
    Dim QueryString As String = $"LikeTown={Uri.EscapeDataString(If(LikeTown, ""))}&LikeName={Uri.EscapeDataString(If(LikeName, ""))}"
    ' Goes through the base GetListAsync with the School/FindSchoolsAsync route.
    ' ConfigureAwait(False) lets the continuation run off the caller's synchronization context.
    Return Await Me.GetListAsync(Of Models.School_FindSchoolsModel)("School/FindSchoolsAsync", QueryString, UseMaster).ConfigureAwait(False)
  End Function
#End Region

#Region "GetSchoolListAsync"
  ''' <summary>
  ''' Gets a list of Schools from the database.
  ''' </summary>
  ''' <param name="IncludeArchive">True: Include Archived Schools, False Active Schools Only.</param>
  ''' <param name="Offset">Number of schools to 'offset' the list. Default=0</param>
  ''' <param name="Take">Number of Schools to include in the list, Default=0 (0=All)</param>
  ''' <param name="UseMaster">True = From The Master Database, False=From the 'DeviceID' down-sampled database, Default=False</param>
  Public Async Function GetSchoolListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.SchoolModel))

    ' Interpolation writes booleans as True or False and integers as digits, e.g.
    ' IncludeArchive=False, Offset=20, Take=10 gives "IncludeArchive=False&Offset=20&Take=10".
    ' Unlike FindSchoolsAsync, these values are not escaped.
    Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Dim RetValue = Await Me.GetListAsync(Of Models.SchoolModel)("School/GetSchoolListAsync", QueryString, UseMaster).ConfigureAwait(False)

    Return RetValue

  End Function

#End Region

#Region "GetSchoolAsync"
  ''' <summary>
  ''' Gets a one school record.
  ''' </summary>
  ''' <param name="SchoolID">SchoolID to request.</param>
  ''' <param name="SchoolDependantsMask">School Dependents, Default=0</param>
  ''' <param name="IncludeContact">True: Include all data on the Contact record, False: just include the Contact record values.</param>
  ''' <param name="UseMaster">True = From The Master Database, False=From the 'DeviceID' down-sampled database, Default=False</param>
  Public Async Function GetSchoolAsync(SchoolID As Guid, SchoolDependantsMask As Integer, IncludeContact As Boolean, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of Models.SchoolModel))

    ' A Guid interpolates in its hyphenated 36-character form, which needs no URL escaping. This
    ' call uses the plain School route with GetAsync, so it returns a single model rather than a
    ' list.
    Dim QueryString As String = $"SchoolID={SchoolID}&SchoolDependantsMask={SchoolDependantsMask}&IncludeContact={IncludeContact}"
    Dim RetValue = Await Me.GetAsync(Of Models.SchoolModel)("School", QueryString, UseMaster).ConfigureAwait(False)

    Return RetValue

  End Function

#End Region

#Region "GetSchoolByAreaAsync"
  ''' <summary>
  ''' Gets a list of Schools by their Area.
  ''' </summary>
  ''' <param name="Area">Area to request.</param>
  ''' <param name="SchoolDependantsMask">Dependant Options</param>
  ''' <param name="UseMaster">True = From The Master Database, False=From the 'DeviceID' down-sampled database, Default=False</param>
  Public Async Function GetSchoolByAreaAsync(Area As Guid, SchoolDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.SchoolModel))

    ' Same query-string form as GetSchoolAsync without IncludeContact, but sent to the list route
    ' through GetListAsync, so the reply carries a list of school models.
    Dim QueryString As String = $"Area={Area}&SchoolDependantsMask={SchoolDependantsMask}"
    Dim RetValue = Await Me.GetListAsync(Of Models.SchoolModel)("School/GetSchoolByAreaAsync", QueryString, UseMaster).ConfigureAwait(False)

    Return RetValue

  End Function

#End Region

End Class
