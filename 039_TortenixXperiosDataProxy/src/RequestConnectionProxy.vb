' Keeps a local SQLite table of request-connection rows matched to an expected schema version,
' turns its rows into lookup models, and fetches request-connection lists from remote endpoints
' through the inherited GetModelListAsync. UseMasterDatabase is set by the constructors and adds
' the "Master" suffix to the table name in both ValidateLocalTable and LookupSQL, so both always
' point at the same table. The query from LookupSQL needs the table that ValidateLocalTable
' creates, and ReadLookup maps each row that query returns. The remote calls build a query string
' and name an endpoint path, and the shared base call does the rest.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy


#Region "Constructors"
    ''' <summary>
    ''' Sets no flags and no key, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a proxy that uses the unauthorised API server.
    ''' You must specify the encrypted XperiosKey that restricts access to this database.
    ''' </summary>
    ''' <param name="APIKey">AES256Encrypted string which is used to prove your identity and restrict access</param>
    ''' <remarks>This method also accepts the unencrypted GUID.ToString() of your XperiosKey</remarks>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        ' The key is stored exactly as passed; this constructor does not check its form.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Creates a proxy that uses the authorised API server.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' This overload never sets APIKey.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#End Region

    ''' <summary>
    ''' Returns ReplyObject True when the table was already current, and False when it had to be
    ''' created or rebuilt, with Success still True. A failed step sets Success False and carries
    ''' the error. For example, a stored version of 1 against the expected 2 means drop, recreate
    ''' and return False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim SQL As String
        Dim rep As ServerObjectReplyContext(Of Boolean)

        rep = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblRequestConnection"
        ' With the master flag set, the name becomes "tblRequestConnectionMaster".
        If Me.UseMasterDatabase Then TableName &= "Master"


        Using db As New DatabaseConnection
            ' This is the schema version the create SQL is expected to produce. Raising it makes
            ' every existing local table be dropped and rebuilt on the next check.
            Dim RealVersionNo As Integer = 2
            Dim VersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            If VersionNo.Success = False Then
                ' Turns the failed integer reply into a Boolean reply with the same outcome and
                ' the value False.
                rep = VersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return rep
            End If

            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
            ' This reply already has the Boolean type, so a failure is passed back unchanged.
            If TableExists.Success = False Then Return TableExists

            ' A rebuild happens on either condition. With version 2 but no table, nothing is
            ' dropped and the table is only created.
            If VersionNo.ReplyObject <> RealVersionNo OrElse TableExists.ReplyObject = False Then 'Check if table requires it's structure to be modified 
                'Drop table if exists
                If TableExists.ReplyObject Then
                    ' Dropping discards every stored row; nothing is copied across to the new
                    ' table.
                    SQL = "Drop table " & TableName & ""
                    Dim Result As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, db.Connection)
                    If Result.Success = False Then
                        rep.Success = False
                        rep.ErrorContext = Result.ErrorContext
                        Return rep
                    End If
                End If

                're/Create table
                Dim SQLLst As List(Of String) = RequestConnectionModel.GetCreateSQLite(Me.UseMasterDatabase)

                ' Statements run in list order. The loop stops at the first failure and returns
                ' its error, and statements that already ran are not undone here.
                For Each SQL In SQLLst
                    Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL, db.Connection)
                    If CreateResult.Success = False Then
                        rep.Success = False
                        rep.ErrorContext = CreateResult.ErrorContext
                        Return rep
                    End If
                Next

                ' False here means "rebuilt", not failure; callers must read Success to tell the
                ' two apart.
                rep.ReplyObject = False
            End If

        End Using

        ' Still holds the initial True when neither the version nor the existence check asked for
        ' a rebuild.
        Return rep
    End Function

    ''' <summary>
    ''' Reads a lookup item from a SQLite data reader
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKRequestConnectionModel

        ' Columns are read by name. Nullable ones go through ReadSQLiteNullable, while ones
        ' converted with CType need a non-null value, or the cast throws.
        Dim Item As New LKRequestConnectionModel()

        ' The ID column must hold GUID text; malformed text makes Guid.Parse throw a
        ' FormatException.
        Item.RequestConnectionID = Guid.Parse(sdr("RequestConnectionID"))
        Item.RequestConnectionStatus = CType(sdr("RequestConnectionStatus"), String)
        Item.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
        Item.ContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ContactID"), "Guid")
        Item.SchoolID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolID"), "Guid")
        Item.TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid")
        Item.DietaryNeeds = CType(sdr("DietaryNeeds"), String)
        Item.SpecialAccess = CType(sdr("SpecialAccess"), String)
        Item.MedicalNotes = CType(sdr("MedicalNotes"), String)
        Item.FirstName = CType(sdr("FirstName"), String)
        Item.LastName = CType(sdr("LastName"), String)
        Item.Email = CType(sdr("Email"), String)
        Item.SEND = CType(sdr("SEND"), Boolean)
        Item.LookedAfterChild = CType(sdr("LookedAfterChild"), Boolean)
        Item.SchoolYearOffset = CType(sdr("SchoolYearOffset"), Integer)
        Item.BeenInCare = CType(sdr("BeenInCare"), String)
        Item.TimeInCare = CType(sdr("TimeInCare"), String)
        Item.YoungCarer = CType(sdr("YoungCarer"), Boolean)
        Item.EthnicGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EthnicGroup"), "Guid")
        Item.DOB = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DOB"), "DateTime")
        Item.NationalityCode = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("NationalityCode"), "String")
        Item.Gender = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Gender"), "Guid")
        Item.Pronouns = CType(sdr("Pronouns"), String)
        Item.GenderSelfIdentify = CType(sdr("GenderSelfIdentify"), String)
        Item.EthnicitySelfIdentify = CType(sdr("EthnicitySelfIdentify"), String)
        Item.RelationshipType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RelationshipType"), "Guid")
        Item.RequestDateTime = CType(sdr("RequestDateTime"), Date)
        Item.HireRequired = CType(sdr("HireRequired"), Boolean)
        Item.ResourceGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceGroup"), "Guid")
        Item.ResourceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceType"), "Guid")
        Item.ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid")
        Item.HireRemission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("HireRemission"), "Guid")

        Return Item

    End Function

    ''' <summary>
    ''' ReadLookup reads every column by name, so this unfiltered select must return all of them.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblRequestConnection"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Return "Select * from " & TableName & ""

    End Function

    Public Async Function ConfirmConnectionCreationAsync(ByVal TeacherID As System.Guid, ByVal StartDate As Date, ByVal ActivityPlan As System.Guid, ByVal AcademicYear As System.Guid, ByVal RequestConnectionID As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnection_ConfirmConnectionCreationModel))
        Dim Rep As ServerModelListReplyContext(Of RequestConnection_ConfirmConnectionCreationModel)
        Dim Parameters As String = ""

        ' StartDate is converted to UTC and written as ISO 8601 with milliseconds and a trailing
        ' Z. The GUIDs use their default hyphenated form.
        Parameters = String.Format("TeacherID={0}&StartDate={1}&ActivityPlan={2}&AcademicYear={3}&RequestConnectionID={4}", TeacherID, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), ActivityPlan, AcademicYear, RequestConnectionID)

        ' ConfigureAwait(False) lets the method resume without returning to the caller's
        ' synchronisation context.
        Rep = Await GetModelListAsync(Of RequestConnection_ConfirmConnectionCreationModel)("RequestConnection/ConfirmConnectionCreation", Parameters).ConfigureAwait(False)

        Return Rep

    End Function

    Public Async Function GetRequestConnectionModelListByEthnicGroupAsync(ByVal EthnicGroup As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim Parameters As String
        Dim Rep As ServerModelListReplyContext(Of RequestConnectionModel)

        ' This call and the other two list calls send a single GUID filter to their own endpoint,
        ' and hand back whatever reply the base call returns, failures included.
        Parameters = String.Format("EthnicGroup={0}", EthnicGroup)

        Rep = Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByEthnicGroup", Parameters).ConfigureAwait(False)

        Return Rep

    End Function

    Public Async Function GetRequestConnectionModelListByGenderAsync(ByVal Gender As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim Parameters As String
        Dim Rep As ServerModelListReplyContext(Of RequestConnectionModel)

        Parameters = String.Format("Gender={0}", Gender)

        Rep = Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByGender", Parameters).ConfigureAwait(False)

        Return Rep

    End Function

    Public Async Function GetRequestConnectionModelListByPupilIDAsync(ByVal PupilID As System.Guid) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim Parameters As String
        Dim Rep As ServerModelListReplyContext(Of RequestConnectionModel)

        Parameters = String.Format("PupilID={0}", PupilID)

        Rep = Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelListByPupilID", Parameters).ConfigureAwait(False)

        Return Rep

    End Function

End Class
