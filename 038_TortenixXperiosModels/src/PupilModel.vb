' Models a pupil record layered on a contact. The constructor gives every property a default that
' fits its SQLite column: empty strings for NOT NULL text, and Nothing for nullable keys and
' dates. GetCreateSQLite returns, in run order, the table, its indexes, the tblSyncTables rows and
' the vw_Pupil view, which joins the pupil to its contact, lookups, latest school and
' configuration. Shared helpers turn configuration months, a start age, DOB and SchoolYearOffset
' into a school year number, and that number into a label per education system. GetSchoolYears
' lists the same numbers for selection.
Imports System.Runtime.Serialization
Imports System.Runtime.InteropServices
Imports System.Text
Imports Tortenix.Xperios.Models.ConfigurationModel

''' <summary>
''' A pupil row shares its key with a contact row: the constructor copies the contact ID into
''' PupilID, and the view joins tblContact.ContactID to tblPupil.PupilID. Name, address and phone
''' data therefore live on the contact, not here.
''' </summary>
Public Class PupilModel : Inherits ContactBaseModel

#Region "Properties"
    'Implement abstract property from ModelBase
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' The same table name is typed again inside GetCreateSQLite and in the view text, so a
            ' rename has to change all three places.
            Return "tblPupil"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Describes the record by its pupil number as text. A freshly constructed model
            ' therefore reports "0" until PupilNo is assigned.
            Return PupilNo.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' The unique ID is the pupil key, which is also the contact key set in the
            ' constructor.
            Return PupilID
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Stored as text in the table. It must equal an existing tblContact.ContactID, or the view's
    ''' inner join leaves the pupil out.
    ''' </summary>
    <DataMember()>
    Public Property PupilID As Guid
    <DataMember()>
    Public Property PupilNo As Integer
    ''' <summary>
    ''' Nullable key into tblGender. The view left-joins on it to add GenderDsc, so an unset or
    ''' unmatched value gives a NULL description rather than dropping the row.
    ''' </summary>
    <DataMember()>
    Public Property Gender As Guid?
    <DataMember()>
    Public Property GenderSelfIdentify As String
    <DataMember()>
    Public Property UPID As String
    <DataMember()>
    Public Property DOB As Date?
    <DataMember()>
    Public Property Adult As Boolean
    <DataMember()>
    Public Property MatureStudent As Boolean
    ''' <summary>
    ''' Added to the computed school year by SchoolYear. The value 32767 makes SchoolYearDsc return
    ''' "Not currently at school" before any date arithmetic. The column is smallint, and 32767 is
    ''' the largest value a 16-bit signed integer can hold.
    ''' </summary>
    <DataMember()>
    Public Property SchoolYearOffset As Integer
    <DataMember()>
    Public Property DietaryNeeds As String
    <DataMember()>
    Public Property MedicalNotes As String
    <DataMember()>
    Public Property MedicalInformationXML As String
    <DataMember()>
    Public Property EducationEstablishment As String
    <DataMember()>
    Public Property DisabilityNote As String

    ''' <summary>
    ''' Eight independent nullable keys into tblDisability. Each one is indexed and joined under its
    ''' own alias in the view, which turns a missing match into an empty DisabilityDscN.
    ''' </summary>
    <DataMember()>
    Public Property Disability1 As Guid?
    <DataMember()>
    Public Property Disability2 As Guid?
    <DataMember()>
    Public Property Disability3 As Guid?
    <DataMember()>
    Public Property Disability4 As Guid?
    <DataMember()>
    Public Property Disability5 As Guid?
    <DataMember()>
    Public Property Disability6 As Guid?
    <DataMember()>
    Public Property Disability7 As Guid?
    <DataMember()>
    Public Property Disability8 As Guid?

    <DataMember()>
    Public Property LookedAfterChild As Boolean
    <DataMember()>
    Public Property SEND As Boolean
    ''' <summary>
    ''' Holds one of the single-character codes in BeenInCareEnum. The constructor starts it at No
    ''' so that the NOT NULL column always receives a value.
    ''' </summary>
    <DataMember()>
    Public Property BeenInCare As String
    <DataMember()>
    Public Property TimeInCare As String
    <DataMember()>
    Public Property YoungCarer As Boolean

    ''' <summary>
    ''' Plain string constants rather than an Enum, so the stored values are the letters themselves
    ''' and fit the nvarchar BeenInCare column directly.
    ''' </summary>
    Public Class BeenInCareEnum
        Public Const No As String = "N"
        Public Const PerferNotToSay As String = "P"
        Public Const Yes As String = "Y"
    End Class

    ''' <summary>
    ''' Both contact links are nullable and indexed, along with their relationship types. The view
    ''' passes them through without joining them to anything.
    ''' </summary>
    <DataMember()>
    Public Property Contact1ID As Guid?
    <DataMember()>
    Public Property Contact2ID As Guid?
    <DataMember()>
    Public Property Contact1RelationshipType As Guid?
    <DataMember()>
    Public Property Contact2RelationshipType As Guid?
    <DataMember()>
    Public Property ContactShareInfoQuestionDate As Date?
    <DataMember()>
    Public Property Contact1ShareInfoAllowed As Boolean
    <DataMember()>
    Public Property Contact2ShareInfoAllowed As Boolean
    <DataMember()>
    Public Property Contact2IncludeInCorrespondence As Boolean

    ''' <summary>
    ''' The only string property the constructor leaves as Nothing. Its column is the one nvarchar
    ''' column declared NULL.
    ''' </summary>
    <DataMember()>
    Public Property NationalityCode As String
    <DataMember()>
    Public Property EthnicGroup As Guid?
    <DataMember()>
    Public Property EthnicitySelfIdentify As String
    <DataMember()>
    Public Property Pronouns As String

    <DataMember()>
    Public Property FSM As Boolean
    <DataMember()>
    Public Property PupilPremium As Boolean

    ''' <summary>
    ''' ConsentDateN and ConsentGivenN are paired by their number N, and the view emits each pair
    ''' side by side. The date is nullable, while the flag column is NOT NULL and starts False.
    ''' </summary>
    <DataMember()>
    Public Property ConsentDate1 As Date?
    <DataMember()>
    Public Property ConsentDate2 As Date?
    <DataMember()>
    Public Property ConsentDate3 As Date?
    <DataMember()>
    Public Property ConsentDate4 As Date?
    <DataMember()>
    Public Property ConsentDate5 As Date?
    <DataMember()>
    Public Property ConsentDate6 As Date?

    <DataMember()>
    Public Property ConsentGiven1 As Boolean
    <DataMember()>
    Public Property ConsentGiven2 As Boolean
    <DataMember()>
    Public Property ConsentGiven3 As Boolean
    <DataMember()>
    Public Property ConsentGiven4 As Boolean
    <DataMember()>
    Public Property ConsentGiven5 As Boolean
    <DataMember()>
    Public Property ConsentGiven6 As Boolean

    <DataMember()>
    Public Property DoctorsName As String
    <DataMember()>
    Public Property DoctorsSurgery As String
    <DataMember()>
    Public Property DoctorsAddress As String
    <DataMember()>
    Public Property AssistedPurchaseDate As Date?
    <DataMember()>
    Public Property DoctorsTelNo As String
    <DataMember()>
    Public Property PersonalEvacuationPlan As Boolean

    ''' <summary>
    ''' Every string tied to a NOT NULL nvarchar column starts as "", and every bit column starts
    ''' False. A new model can therefore be inserted without violating a column constraint; nullable
    ''' Guid and Date properties start as Nothing.
    ''' </summary>
    Public Sub New()
        ' Takes the key from ContactModel.ContactID, so the pupil and its contact are saved under
        ' one ID.
        PupilID = ContactModel.ContactID
        PupilNo = 0
        Gender = Nothing
        GenderSelfIdentify = ""
        UPID = ""
        DOB = Nothing
        Adult = False
        MatureStudent = False
        SchoolYearOffset = 0
        DietaryNeeds = ""
        MedicalNotes = ""
        MedicalInformationXML = ""
        EducationEstablishment = ""
        DisabilityNote = ""

        Disability1 = Nothing
        Disability2 = Nothing
        Disability3 = Nothing
        Disability4 = Nothing
        Disability5 = Nothing
        Disability6 = Nothing
        Disability7 = Nothing
        Disability8 = Nothing

        LookedAfterChild = False
        SEND = False
        BeenInCare = BeenInCareEnum.No
        TimeInCare = ""
        YoungCarer = False

        Contact1ID = Nothing
        Contact2ID = Nothing
        Contact1RelationshipType = Nothing
        Contact2RelationshipType = Nothing
        ContactShareInfoQuestionDate = Nothing
        Contact1ShareInfoAllowed = False
        Contact2ShareInfoAllowed = False
        Contact2IncludeInCorrespondence = False

        NationalityCode = Nothing
        EthnicGroup = Nothing
        EthnicitySelfIdentify = ""
        Pronouns = ""

        FSM = False
        PupilPremium = False

        ConsentDate1 = Nothing
        ConsentDate2 = Nothing
        ConsentDate3 = Nothing
        ConsentDate4 = Nothing
        ConsentDate5 = Nothing
        ConsentDate6 = Nothing

        ConsentGiven1 = False
        ConsentGiven2 = False
        ConsentGiven3 = False
        ConsentGiven4 = False
        ConsentGiven5 = False
        ConsentGiven6 = False

        ' Archive is not declared in this class, but the table has a NOT NULL Archive column that
        ' the view selects, so it is given a value here.
        Archive = False

        DoctorsName = ""
        DoctorsSurgery = ""
        DoctorsAddress = ""
        AssistedPurchaseDate = Nothing
        DoctorsTelNo = ""
        PersonalEvacuationPlan = False
    End Sub

''' <summary>
''' Builds the SQL for a fresh SQLite schema as an ordered list: the table comes first because the
''' index statements depend on it. The tblSyncTables statements assume that table already exists.
''' The view refers to tblContact, tblGender, tblDisability, tblEthnicGroup, tblPupilSchool and
''' tblConfiguration, which must exist by the time the view is queried.
''' </summary>
Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim VarTableName = "tblPupil"
    ' With True the name becomes "tblPupilMaster". Every index name and the sync registration then
    ' use that name, so both tables can live in one database without their index names clashing.
    If UseMasterDatabase Then
        VarTableName = VarTableName & "Master"
    End If
    Dim listOfCreateStatements As New List(Of String)
    Dim stmt As New StringBuilder
    stmt.AppendLine("CREATE TABLE " & VarTableName & "(")
    ' The bracketed type names are kept as written, and SQLite derives column affinity from them.
    ' For example, int and smallint contain INT and get INTEGER affinity, nvarchar contains CHAR
    ' and text gets TEXT, while bit, datetime and boolean fall to NUMERIC. Guid keys therefore go
    ' in TEXT columns.
    stmt.AppendLine("  [PupilID] [text]  Not NULL Primary Key, ")
        stmt.AppendLine("  [PupilNo] [int]  Not NULL, ")
        stmt.AppendLine("  [Gender] [text]  NULL, ")
        stmt.AppendLine("  [GenderSelfIdentify] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [UPID] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [DOB] [datetime]  NULL, ")
        stmt.AppendLine("  [Adult] [bit]  Not NULL, ")
        stmt.AppendLine("  [MatureStudent] [bit]  Not NULL, ")
    stmt.AppendLine("  [SchoolYearOffset] [smallint]  Not NULL, ")
    stmt.AppendLine("  [DietaryNeeds] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [MedicalNotes] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [MedicalInformationXML] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [EducationEstablishment] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [DisabilityNote] [nvarchar]  Not NULL, ")

        stmt.AppendLine("  [Disability1] [text]  NULL, ")
        stmt.AppendLine("  [Disability2] [text]  NULL, ")
        stmt.AppendLine("  [Disability3] [text]  NULL, ")
        stmt.AppendLine("  [Disability4] [text]  NULL, ")
        stmt.AppendLine("  [Disability5] [text]  NULL, ")
        stmt.AppendLine("  [Disability6] [text]  NULL, ")
        stmt.AppendLine("  [Disability7] [text]  NULL, ")
        stmt.AppendLine("  [Disability8] [text]  NULL, ")

        stmt.AppendLine("  [LookedAfterChild] [bit]  Not NULL, ")
        stmt.AppendLine("  [SEND] [bit]  Not NULL, ")
        stmt.AppendLine("  [BeenInCare] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [TimeInCare] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [YoungCarer] [bit]  Not NULL, ")

        stmt.AppendLine("  [Contact1ID] [text]  NULL, ")
        stmt.AppendLine("  [Contact2ID] [text]  NULL, ")
        stmt.AppendLine("  [Contact1RelationshipType] [text]  NULL, ")
        stmt.AppendLine("  [Contact2RelationshipType] [text]  NULL, ")
        stmt.AppendLine("  [ContactShareInfoQuestionDate] [datetime]  NULL, ")
        stmt.AppendLine("  [Contact1ShareInfoAllowed] [bit]  Not NULL, ")
        stmt.AppendLine("  [Contact2ShareInfoAllowed] [bit]  Not NULL, ")
        stmt.AppendLine("  [Contact2IncludeInCorrespondence] [bit]  Not NULL, ")

        stmt.AppendLine("  [NationalityCode] [nvarchar]  NULL, ")
        stmt.AppendLine("  [EthnicGroup] [text]  NULL, ")
    stmt.AppendLine("  [EthnicitySelfIdentify] [nvarchar]  Not NULL, ")
    stmt.AppendLine("  [Pronouns] [nvarchar]  Not NULL, ")

        stmt.AppendLine("  [FSM] [bit]  Not NULL, ")
        stmt.AppendLine("  [PupilPremium] [bit]  Not NULL, ")

        stmt.AppendLine("  [ConsentDate1] [datetime]  NULL, ")
        stmt.AppendLine("  [ConsentDate2] [datetime]  NULL, ")
        stmt.AppendLine("  [ConsentDate3] [datetime]  NULL, ")
        stmt.AppendLine("  [ConsentDate4] [datetime]  NULL, ")
        stmt.AppendLine("  [ConsentDate5] [datetime]  NULL, ")
        stmt.AppendLine("  [ConsentDate6] [datetime]  NULL, ")

        stmt.AppendLine("  [ConsentGiven1] [bit]  Not NULL, ")
        stmt.AppendLine("  [ConsentGiven2] [bit]  Not NULL, ")
        stmt.AppendLine("  [ConsentGiven3] [bit]  Not NULL, ")
        stmt.AppendLine("  [ConsentGiven4] [bit]  Not NULL, ")
        stmt.AppendLine("  [ConsentGiven5] [bit]  Not NULL, ")
        stmt.AppendLine("  [ConsentGiven6] [bit]  Not NULL, ")
        stmt.AppendLine("  [Archive] [bit]  Not NULL, ")

        stmt.AppendLine("  [DoctorsName] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [DoctorsSurgery] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [DoctorsAddress] [nvarchar]  Not NULL, ")
        stmt.AppendLine("  [AssistedPurchaseDate] [datetime]  NULL, ")
        stmt.AppendLine("  [DoctorsTelNo] [nvarchar]  Not NULL, ")

        stmt.AppendLine("  [PersonalEvacuationPlan] [bit]  Not NULL, ")

    ' These three columns have no matching property in this class. RecordDeleted must still be
    ' supplied on insert because it is NOT NULL, while the two datetimes may stay NULL.
    stmt.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    stmt.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    stmt.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    ' Each index is its own list entry, named table-name-underscore-column. SQLite index names are
    ' global to the database, so the table prefix keeps the Master and plain sets apart.
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_PupilID On " & VarTableName & " (PupilID)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Contact1ID On " & VarTableName & " (Contact1ID)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Contact2ID On " & VarTableName & " (Contact2ID)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability1 On " & VarTableName & " (Disability1)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability2 On " & VarTableName & " (Disability2)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability3 On " & VarTableName & " (Disability3)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability4 On " & VarTableName & " (Disability4)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability5 On " & VarTableName & " (Disability5)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability6 On " & VarTableName & " (Disability6)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability7 On " & VarTableName & " (Disability7)")
    listOfCreateStatements.Add(stmt.ToString)
    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Disability8 On " & VarTableName & " (Disability8)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_EthnicGroup On " & VarTableName & " (EthnicGroup)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Gender On " & VarTableName & " (Gender)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Contact1RelationshipType On " & VarTableName & " (Contact1RelationshipType)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_Contact2RelationshipType On " & VarTableName & " (Contact2RelationshipType)")
    listOfCreateStatements.Add(stmt.ToString)

    stmt = New StringBuilder
    stmt.AppendLine("CREATE INDEX " & VarTableName & "_PupilNo On " & VarTableName & " (PupilNo)")
    listOfCreateStatements.Add(stmt.ToString)

    ' Deleting before inserting keeps a single registration row per table name when the statements
    ' are run against a database that already has one. The literal 4 is stored as given.
    listOfCreateStatements.Add("delete from tblSyncTables where TableName='" & VarTableName & "'")
    listOfCreateStatements.Add("Insert into tblSyncTables values ('" & VarTableName & "',4)")

    stmt = New StringBuilder
    stmt.AppendLine("")
    stmt.AppendLine("")

    ' The version line sits in the SQL text, and the 12 written here matches the number registered
    ' for vw_Pupil at the end of the method.
    stmt.AppendLine("-- DO NOT REMOVE THE VERSION NO")
    stmt.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
    stmt.AppendLine("-- Version=12")
    ' The view always selects from tblPupil, whatever table name UseMasterDatabase produced above,
    ' and it is built and registered in both modes.
    stmt.AppendLine("CREATE View [vw_Pupil]")
    stmt.AppendLine("As")
    stmt.AppendLine("	Select	tblPupil.PupilID,")
    stmt.AppendLine("			tblPupil.PupilNo,")
    stmt.AppendLine("			tblPupil.Gender,")
    stmt.AppendLine("			tblPupil.DietaryNeeds,")
    stmt.AppendLine("			tblPupil.MedicalNotes,")
    stmt.AppendLine("			tblPupil.MedicalInformationXML,")
    stmt.AppendLine("			tblPupil.UPID,")
    stmt.AppendLine("			tblPupil.SEND,")
    stmt.AppendLine("			tblPupil.FSM,")
    stmt.AppendLine("			tblPupil.PupilPremium,")
    stmt.AppendLine("			tblPupil.LookedAfterChild,")
    stmt.AppendLine("			tblPupil.Adult,")
    ' Prefers the school contact's ContactName from the latest tblPupilSchool row, then that row's
    ' own EducationEstablishment text, then ''. The tblPupil.EducationEstablishment column is not
    ' used here.
    stmt.AppendLine("			IFNULL(CS.ContactName, IFNULL(tblPupilSchool.EducationEstablishment, '')) EducationEstablishment,")
    stmt.AppendLine("			tblPupilSchool.SchoolID,")
    stmt.AppendLine("			tblPupil.DisabilityNote,")
    stmt.AppendLine("			tblPupil.Disability1,")
    stmt.AppendLine("			tblPupil.Disability2,")
    stmt.AppendLine("			tblPupil.Disability3,")
    stmt.AppendLine("			tblPupil.Disability4,")
    stmt.AppendLine("			tblPupil.Disability5,")
    stmt.AppendLine("			tblPupil.Disability6,")
    stmt.AppendLine("			tblPupil.Disability7,")
    stmt.AppendLine("			tblPupil.Disability8,")
    stmt.AppendLine("			tblPupil.SchoolYearOffset,")
    stmt.AppendLine("			tblPupil.BeenInCare,")
    stmt.AppendLine("			tblPupil.TimeInCare,")
    stmt.AppendLine("			tblPupil.YoungCarer,")
    stmt.AppendLine("			tblPupil.Contact1ID,")
    stmt.AppendLine("			tblPupil.Contact2ID,")
    stmt.AppendLine("			tblPupil.Contact1RelationshipType,")
    stmt.AppendLine("			tblPupil.Contact2RelationshipType,")
    stmt.AppendLine("			tblPupil.ContactShareInfoQuestionDate,")
    stmt.AppendLine("			tblPupil.Contact1ShareInfoAllowed,")
    stmt.AppendLine("			tblPupil.Contact2ShareInfoAllowed,")
    stmt.AppendLine("			tblPupil.Contact2IncludeInCorrespondence,")
    stmt.AppendLine("			tblPupil.NationalityCode,")
    stmt.AppendLine("			tblPupil.EthnicGroup,")
    stmt.AppendLine("			tblPupil.DOB,")
    stmt.AppendLine("			tblPupil.Archive,")
    stmt.AppendLine("			tblGender.GenderDsc,")
    stmt.AppendLine("			tblContact.Title,")
    stmt.AppendLine("			tblContact.FirstName,")
    stmt.AppendLine("			tblContact.MiddleName,")
    stmt.AppendLine("			tblContact.LastName,")
    stmt.AppendLine("			tblContact.KnownAs,")
    stmt.AppendLine("			tblContact.Email,")
    stmt.AppendLine("			tblContact.LandLine1,")
    stmt.AppendLine("			tblContact.LandLine2,")
    stmt.AppendLine("			tblContact.Mobile1,")
    stmt.AppendLine("			tblContact.Mobile2,")
    stmt.AppendLine("			tblContact.AddressLine1,")
    stmt.AppendLine("			tblContact.AddressLine2,")
    stmt.AppendLine("			tblContact.Town,")
    stmt.AppendLine("			tblContact.County,")
    stmt.AppendLine("			tblContact.PostCode,")
    stmt.AppendLine("			tblContact.CreatedDate,")
    stmt.AppendLine("			tblContact.Notes,")
    stmt.AppendLine("			tblContact.CountryCode,")
    stmt.AppendLine("			tblContact.Longitude,")
    stmt.AppendLine("			tblContact.Latitude,")
    stmt.AppendLine("			tblContact.WorkEmail,")
    stmt.AppendLine("			tblContact.BlockAllCommunication,")
    stmt.AppendLine("			IFNULL(Disability1.DisabilityDsc,'') as DisabilityDsc1,")
    stmt.AppendLine("			IFNULL(Disability2.DisabilityDsc,'') as DisabilityDsc2,")
    stmt.AppendLine("			IFNULL(Disability3.DisabilityDsc,'') as DisabilityDsc3,")
    stmt.AppendLine("			IFNULL(Disability4.DisabilityDsc,'') as DisabilityDsc4,")
    stmt.AppendLine("			IFNULL(Disability5.DisabilityDsc,'') as DisabilityDsc5,")
    stmt.AppendLine("			IFNULL(Disability6.DisabilityDsc,'') as DisabilityDsc6,")
    stmt.AppendLine("			IFNULL(Disability7.DisabilityDsc,'') as DisabilityDsc7,")
    stmt.AppendLine("			IFNULL(Disability8.DisabilityDsc,'') as DisabilityDsc8,")
    stmt.AppendLine("			tblEthnicGroup.EthnicGroupDsc,")
    ' School year, its label and age are computed at query time with date('now'), so they move on
    ' as days pass without any row being updated. These functions are not built into SQLite and
    ' must be available on the connection that queries the view.
    stmt.AppendLine("			[fnc_PupilSchoolYear](tblConfiguration.StartAcademicYearMonth,tblConfiguration.StartSchoolYearMonth,tblConfiguration.StartSchoolAge,tblConfiguration.EndSchoolAge,date('now'),DOB,SchoolYearOffset) as PupilSchoolYear,")
    stmt.AppendLine("			[fnc_PupilSchoolYearDsc](tblConfiguration.EducationSystem,tblConfiguration.StartAcademicYearMonth,tblConfiguration.StartSchoolYearMonth,tblConfiguration.StartSchoolAge,tblConfiguration.EndSchoolAge,date('now'),DOB,SchoolYearOffset) as PupilSchoolYearDsc,")
    stmt.AppendLine("			[fnc_PupilAge](date('now'),DOB) as Age,")

    stmt.AppendLine("			ConsentDate1,")
    stmt.AppendLine("			ConsentGiven1,")

    stmt.AppendLine("			ConsentDate2,")
    stmt.AppendLine("			ConsentGiven2,")

    stmt.AppendLine("			ConsentDate3,")
    stmt.AppendLine("			ConsentGiven3,")

    stmt.AppendLine("			ConsentDate4,")
    stmt.AppendLine("			ConsentGiven4,")

    stmt.AppendLine("			ConsentDate5,")
    stmt.AppendLine("			ConsentGiven5,")

    stmt.AppendLine("			ConsentDate6,")
    stmt.AppendLine("			ConsentGiven6")

    stmt.AppendLine("		from tblPupil")
    ' An inner join, unlike every other join here, so a pupil without a matching contact row does
    ' not appear in the view at all.
    stmt.AppendLine("		inner join tblContact on tblContact.ContactID=tblPupil.PupilID")
    stmt.AppendLine("		left join tblGender on tblGender.Gender=tblPupil.Gender")
    stmt.AppendLine("		left join tblDisability Disability1 on Disability1.Disability=tblPupil.Disability1")
    stmt.AppendLine("		left join tblDisability Disability2 on Disability2.Disability=tblPupil.Disability2")
    stmt.AppendLine("		left join tblDisability Disability3 on Disability3.Disability=tblPupil.Disability3")
    stmt.AppendLine("		left join tblDisability Disability4 on Disability4.Disability=tblPupil.Disability4")
    stmt.AppendLine("		left join tblDisability Disability5 on Disability5.Disability=tblPupil.Disability5")
    stmt.AppendLine("		left join tblDisability Disability6 on Disability6.Disability=tblPupil.Disability6")
    stmt.AppendLine("		left join tblDisability Disability7 on Disability7.Disability=tblPupil.Disability7")
    stmt.AppendLine("		left join tblDisability Disability8 on Disability8.Disability=tblPupil.Disability8")
    stmt.AppendLine("		left join tblEthnicGroup on tblEthnicGroup.EthnicGroup=tblPupil.EthnicGroup")
    ' Picks at most one school row per pupil, the one with the latest StartDate. When two rows
    ' share that date, the one SQLite returns first wins.
    stmt.AppendLine("		left join tblPupilSchool on PupilSchool=(Select PupilSchool from tblPupilSchool I where I.PupilID=tblPupil.PupilID order by StartDate desc limit 1)")
    stmt.AppendLine("		left join tblContact CS on CS.ContactID=tblPupilSchool.SchoolID,")
    ' The comma makes tblConfiguration a cross join, so each pupil appears once per configuration
    ' row. With exactly one configuration row, this gives one row per pupil.
    stmt.AppendLine("		tblConfiguration")
    stmt.AppendLine("")
    listOfCreateStatements.Add(stmt.ToString)
    ' Registers the view under the same version number written in its header comment.
    listOfCreateStatements.Add("Insert into tblSyncTables values ('vw_Pupil',12)")

    Return listOfCreateStatements
End Function


    ''' <summary>
    ''' The two last members are aliases with the same values as 2 and 3. Parsing either spelling
    ''' gives the same number, and converting 2 or 3 back to a string may produce either name.
    ''' </summary>
    Public Enum SiblingDiscountSearchOptionEnum
        None = 0
        FindSiblingsAcrossAll = 1
        FindSiblingsAcrossGroupAndTuition = 2
        FindSiblingsAcrossGroup = 3
        FindSiblingsAcrossTuition = 4
        FindSiblingsAcrossResources = 5
        FindSiblingsAcrossGroupsAndTuition = FindSiblingsAcrossGroupAndTuition
        FindSiblingsAcrossGroups = FindSiblingsAcrossGroup
    End Enum

    ''' <summary>
    ''' Builds a new list on every access, so callers can modify their copy freely. Keys 1 to 8 are
    ''' fixed choices, and 99 stands apart as the free-text option.
    ''' </summary>
    Public Shared ReadOnly Property PronounList As List(Of KeyValuePair(Of Integer, String))
        Get
            Return New List(Of KeyValuePair(Of Integer, String)) From {
                New KeyValuePair(Of Integer, String)(1, "He/Him/His/Himself"),
                New KeyValuePair(Of Integer, String)(2, "She/Her/Her/Herself"),
                New KeyValuePair(Of Integer, String)(3, "Zie/Zim/Zir/Zieself"),
                New KeyValuePair(Of Integer, String)(4, "Sie/Sie/Hir/Hirself"),
                New KeyValuePair(Of Integer, String)(5, "Ey/Em/Eir/Eirsself"),
                New KeyValuePair(Of Integer, String)(6, "Ve/Ver/Vis/Verself"),
                New KeyValuePair(Of Integer, String)(7, "Tey/Ter/Tem/Terself"),
                New KeyValuePair(Of Integer, String)(8, "E/Em/Eir/Emself"),
                New KeyValuePair(Of Integer, String)(99, "Let me specify")}
        End Get
    End Property

#Region "Student school year"

    ''' <summary>
    ''' Returns the selectable school year numbers with their labels for one education system. The
    ''' numbers are the ones SchoolYear produces. Optional extras are -9 as "None", the value
    ''' SchoolYear returns when it has no usable year, and 32767, the SchoolYearOffset that
    ''' SchoolYearDsc treats as not at school. Dictionary.Add would throw on a repeated key, and
    ''' none of the keys added here repeat.
    ''' </summary>
    Public Shared Function GetSchoolYears(
        EducationSystem As ConfigurationModel.EducationSystemEnum,
        AllowNotCurrentlyAtSchool As Boolean,
        Optional AddZeroYear As Boolean = False
    ) As Dictionary(Of Integer, String)
        Dim VarSchoolYears As New Dictionary(Of Integer, String)
        If AddZeroYear Then
            ' Added first, before any system-specific years.
            VarSchoolYears.Add(-9, "None")
        End If

        Select Case EducationSystem
            Case ConfigurationModel.EducationSystemEnum.Scottish
                Dim Display As String
                ' For Scottish, 1 to 7 become P1 to P7 and 8 to 13 become S1 to S6, for example 9
                ' gives S2. No Nursery or Reception entry is added for this system, although
                ' SchoolYearDsc can still produce those labels.
                For Cnt As Integer = 1 To 13
                    If Cnt < 8 Then
                        Display = "P"
                        VarSchoolYears.Add(Cnt, $"{Display}{Cnt}")
                    Else
                        Display = "S"
                        VarSchoolYears.Add(Cnt, $"{Display}{Cnt - 7}")
                    End If
                Next
            Case ConfigurationModel.EducationSystemEnum.NI
                ' For NI, keys start at -1 for Nursery. 0 to 6 become P1 to P7 and 7 to 13 become
                ' Y8 to Y14, so every label is the key plus one; for example, key 7 gives Y8.
                VarSchoolYears.Add(-1, "Nursery")

                Dim Display As String
                For Cnt As Integer = 0 To 13
                    If Cnt < 7 Then
                        Display = "P"
                        VarSchoolYears.Add(Cnt, $"{Display}{Cnt + 1}")
                    Else
                        Display = "Y"
                        VarSchoolYears.Add(Cnt, $"{Display}{Cnt + 1}")
                    End If
                Next
            Case Else
                ' Every other system gets Nursery at -1, Reception at 0, and the plain numbers 1
                ' to 13.
                VarSchoolYears.Add(-1, "Nursery")
                VarSchoolYears.Add(0, "Reception")

                For Cnt As Integer = 1 To 13
                    VarSchoolYears.Add(Cnt, $"{Cnt}")
                Next
        End Select

        If AllowNotCurrentlyAtSchool Then
            ' 32767 is added last and matches the SchoolYearOffset value that SchoolYearDsc checks
            ' first.
            VarSchoolYears.Add(32767, "Not currently at School")
        End If
        Return VarSchoolYears
    End Function

    ''' <summary>
    ''' Produces the label for a pupil's current school year. It returns "Not currently at school"
    ''' for the 32767 offset or an out-of-range year, and "" when DOB is missing. Otherwise it maps
    ''' SchoolYear's number through the same per-system scheme as GetSchoolYears.
    ''' </summary>
    Public Shared Function SchoolYearDsc(
        EducationSystem As ConfigurationModel.EducationSystemEnum,
        StartAcademicYearMonth As Byte,
        StartSchoolYearMonth As Byte,
        StartSchoolAge As Byte,
        DOB As Date?,
        SchoolYearOffset As Integer,
        Optional AsAtDate As Date = Nothing
    ) As String
        ' An omitted date arrives as Nothing, which for Date is its minimum value, so passing that
        ' value explicitly also means today.
        If AsAtDate = Nothing Then
            AsAtDate = Date.Now.Date
        End If
        ' Checked before DOB, so the not-at-school label wins even when DOB is empty.
        If SchoolYearOffset = 32767 Then
            Return "Not currently at school"
        End If
        If Not DOB.HasValue Then
            Return ""
        End If

        ' StartSchoolAge is a Byte here and widens to the Integer that SchoolYear expects, with
        ' the arguments in SchoolYear's order.
        Dim CalcSchoolYear As Integer = SchoolYear(StartAcademicYearMonth, StartSchoolYearMonth, DOB, SchoolYearOffset, StartSchoolAge, AsAtDate)
        ' SchoolYear returns -9 for a year it cannot place, and -9 is below -3, so that case ends
        ' here with the not-at-school label.
        If CalcSchoolYear < -3 Or CalcSchoolYear > 13 Then
            Return "Not currently at school"
        End If

        Select Case EducationSystem
            Case ConfigurationModel.EducationSystemEnum.Scottish
                Dim VarReturn As String = ""
                Select Case CalcSchoolYear
                    ' At this point CalcSchoolYear lies between -3 and 13. Any negative value is
                    ' Nursery, and 0 is Reception even under the Scottish scheme.
                    Case < 0 : VarReturn = "Nursery"
                    Case = 0 : VarReturn = "Reception"
                    Case 1 To 7 : VarReturn = "P" & CalcSchoolYear
                    Case 8 To 13 : VarReturn = "S" & (CalcSchoolYear - 7)
                    Case > 13 : VarReturn = "S6"
                End Select
                Return VarReturn

            Case ConfigurationModel.EducationSystemEnum.NI
                Dim VarReturn As String = ""
                Select Case CalcSchoolYear
                    Case < 0 : VarReturn = "Nursery"
                    ' NI labels add one to the number, so 0 gives P1, 6 gives P7, 7 gives Y8 and
                    ' 13 gives Y14.
                    Case 0 To 6 : VarReturn = "P" & (CalcSchoolYear + 1)
                    Case 7 To 13 : VarReturn = "Y" & (CalcSchoolYear + 1)
                    Case > 13 : VarReturn = "Y14"
                End Select
                Return VarReturn

            Case Else
                Dim VarReturn As String = ""
                Select Case CalcSchoolYear
                    Case < 0 : VarReturn = "Nursery"
                    Case = 0 : VarReturn = "Reception"
                    Case 1 To 13 : VarReturn = $"{CalcSchoolYear}"
                    ' Numbers 1 to 13 print as themselves, and any other value that reaches this
                    ' point falls into the Case Else branch and prints "13".
                    Case Else : VarReturn = "13"
                End Select
                Return VarReturn
        End Select

    End Function

    ''' <summary>
    ''' Computes the school year number as the difference between academic-year counts, minus the
    ''' starting age, plus the stored offset. The result is -1 to 13, or -9 when there is no DOB or
    ''' the raw value falls outside -1 to 14. Worked example: AsAtDate in month 10 of year Y with
    ''' StartAcademicYearMonth 9 gives Y. A DOB in month 3 of year Y-9 with StartSchoolYearMonth 9
    ''' gives Y-10. With StartSchoolAge 5 and offset 0, the result is Y-(Y-10)-5 = 5.
    ''' </summary>
    Public Shared Function SchoolYear(
        StartAcademicYearMonth As Byte,
        StartSchoolYearMonth As Byte,
        DOB As Date?,
        SchoolYearOffset As Integer,
        StartSchoolAge As Integer,
        Optional AsAtDate As Date = Nothing
    ) As Integer
        Try
            If AsAtDate = Nothing Then
                AsAtDate = Date.Now.Date
            End If
            If Not DOB.HasValue Then
                Return -9
            End If
            ' Dates before the academic year's starting month belong to the academic year that
            ' began the previous calendar year.
            Dim RunningAcademicYear As Integer = AsAtDate.Year
            If AsAtDate.Month < StartAcademicYearMonth Then
                RunningAcademicYear = RunningAcademicYear - 1
            End If
            ' The DOB is shifted the same way, using the school-year cut-off month rather than the
            ' academic start month. A DOB before the cut-off therefore joins the older cohort.
            Dim DOBAcademicYear As Integer = DOB.Value.Year
            If DOB.Value.Month < StartSchoolYearMonth Then
                DOBAcademicYear = DOBAcademicYear - 1
            End If

            Dim VarSchoolYear As Integer = 0

            VarSchoolYear = RunningAcademicYear - DOBAcademicYear - StartSchoolAge + SchoolYearOffset

            ' A raw value of -2 or lower, or 15 or higher, is treated as unplaceable and reported
            ' as -9.
            If VarSchoolYear < -1 Or VarSchoolYear > 14 Then
                Return -9
            End If
            ' A raw 14 is folded into 13, so callers never see 14 from this function.
            If VarSchoolYear = 14 Then
                Return 13
            End If
            Return VarSchoolYear
        Catch ex As Exception
            ' Any exception yields 0, which the label functions read as Reception (P1 for NI).
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Uses the same academic-year arithmetic as SchoolYear, but takes a non-null DOB and applies
    ''' neither an offset nor range limits. Any integer can come back, for example a negative year
    ''' for a young child, or 0 if an exception occurs.
    ''' </summary>
    Public Shared Function SchoolYearFromAge(
        StartAcademicYearMonth As Byte,
        StartSchoolYearMonth As Byte,
        StartSchoolAge As Integer,
        DOB As Date,
        Optional AsAtDate As Date = Nothing
    ) As Integer
        Try
            If AsAtDate = Nothing Then
                AsAtDate = Date.Now.Date
            End If

            Dim RunningAcademicYear As Integer = AsAtDate.Year
            If AsAtDate.Month < StartAcademicYearMonth Then
                RunningAcademicYear = RunningAcademicYear - 1
            End If
            Dim DOBAcademicYear As Integer = DOB.Year
            ' The same test as the DOB check in SchoolYear, with the comparison written the other
            ' way round.
            If StartSchoolYearMonth > DOB.Month Then
                DOBAcademicYear = DOBAcademicYear - 1
            End If


            Dim VarSchoolYear As Integer = 0

            VarSchoolYear = RunningAcademicYear - DOBAcademicYear - StartSchoolAge

            Return VarSchoolYear
        Catch ex As Exception
            Return 0
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Counts whole years between DOB and AsAtDate, returning 0 when DOB is missing or an exception
    ''' occurs. AsAtDate is required here, but passing the Date default value still means today.
    ''' </summary>
    Public Shared Function Age(DOB As Date?, AsAtDate As Date) As Integer
        Try
            If AsAtDate = Nothing Then
                AsAtDate = Date.Now.Date
            End If
            If Not DOB.HasValue Then
                Return 0
            End If

            Dim VarReturn As Integer
            ' Starts from the plain year difference, then removes one year if the birthday has not
            ' yet come round in AsAtDate's year.
            VarReturn = AsAtDate.Year - DOB.Value.Year

            Dim IsBirthdayNotOccured = (AsAtDate.Month < DOB.Value.Month)
            Dim IsBirthMonth = (AsAtDate.Month = DOB.Value.Month)
            ' True when AsAtDate's day of the month is earlier than DOB's day. It only matters in
            ' the birth month, because of the combination below.
            Dim IsBirthdayToday = (AsAtDate.Day < DOB.Value.Day)

            ' Example: a DOB of day 15 of month 6 and an AsAtDate of day 14 of month 6, ten years
            ' later, gives 10 - 1 = 9. A DOB on the 29th of month 2 is likewise not counted on the
            ' 28th of month 2.
            If (IsBirthdayNotOccured Or (IsBirthMonth And IsBirthdayToday)) Then
                VarReturn = VarReturn - 1
            End If
            Return VarReturn
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
