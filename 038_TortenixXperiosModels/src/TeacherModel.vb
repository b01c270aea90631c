' TeacherModel is a serializable teacher record built on ContactBaseModel. Its constructor gives
' every string an empty value and leaves every nullable date or Guid empty, matching the NOT NULL
' and NULL columns that GetCreateSQLite declares. GetCreateSQLite returns the SQL statements that
' build the teacher table, its indexes and its entry in tblSyncTables, for either the normal or
' the Master database. AddTeacherContract and AddTeacherActivity create child models stamped with
' the current TeacherID, so TeacherID must hold its final value before they are called.
' EWCRegistrationCategoryEnum gives the meanings of the integer stored in EWCRegistrationCategory.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Text

Public Class TeacherModel
	Inherits ContactBaseModel

	''' <summary>
	''' Primary key of the table, stored in a text column; RecordUniqueID returns this value.
	''' </summary>
	<DataMember()>
	Public Property TeacherID As Guid

	<DataMember()>
	Public Property DateStarted As Date?

	<DataMember()>
	Public Property DateFinished As Date?

	<DataMember()>
	Public Property PayReference As String

	<DataMember()>
	Public Property DOB As Date?

	<DataMember()>
	Public Property QualifiedTeacher As Boolean

	<DataMember()>
	Public Property DfEENo As String

	<DataMember()>
	Public Property TravelBase As String

	<DataMember()>
	Public Property Area As Guid?

	<DataMember()>
	Public Property Faculty As Guid?

	<DataMember()>
	Public Property LineManager As Guid?

	<DataMember()>
	Public Property TeacherQualification As String

	<DataMember()>
	Public Property BioText As String

	<DataMember()>
	Public Property VisionModerator As Boolean

	<DataMember()>
	Public Property VisionAdministrator As Boolean

	<DataMember()>
	Public Property DBSCheck As Date?

	<DataMember()>
	Public Property DBSCheckSubmit As Date?

	<DataMember()>
	Public Property DBSCheckRef As String

	<DataMember()>
	Public Property DBSFormSentToContactDate As Date?

	<DataMember()>
	Public Property DBSFormReturnedFromContactDate As Date?

	<DataMember()>
	Public Property DBSCheckNotes As String

	<DataMember()>
	Public Property EWCRegistrationExpires As Date?

	''' <summary>
	''' Holds an EWCRegistrationCategoryEnum value as a plain Integer; the constructor's 0 is None.
	''' </summary>
	<DataMember()>
	Public Property EWCRegistrationCategory As Integer

	<DataMember()>
	Public Property SafeguardingTraining As Date?

	<DataMember()>
	Public Property LastObservation As Date?

	<DataMember()>
	Public Property NINumber As String

	<DataMember()>
	Public Property JobRole As Guid?

	<DataMember()>
	Public Property LastObservation1 As Date?

	<DataMember()>
	Public Property SafeguardingNotes As String

	<DataMember()>
	Public Property ObservationNotes As String

	<DataMember()>
	Public Property PLIExpires As Date?

	<DataMember()>
	Public Property PLINotes As String

	<DataMember()>
	Public Property EmergencyContactName As String

	<DataMember()>
	Public Property EmergencyContactTelNo As String

	<DataMember()>
	Public Property EmergencyContactEmail As String

	<DataMember()>
	Public Property Preferences As String

	<DataMember()>
	Public Property FacultyManager As Boolean

	'End of Database fields

	<DataMember()>
	Public Property TeacherContractModels As List(Of TeacherContractModel)

	''' <summary>
	''' Neither child list has a column in the table built by GetCreateSQLite; they are DataMembers
	''' only, so they travel with the serialized model.
	''' </summary>
	<DataMember()>
	Public Property TeacherActivityModels As List(Of TeacherActivityModel)

	''' <summary>
	''' Nullable(Of Date).ToString gives an empty string when DateStarted has no value, so a teacher
	''' with no start date has an empty description.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return DateStarted.ToString
		End Get
	End Property

	''' <summary>
	''' Always the base name, even when GetCreateSQLite was asked for the Master table.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblTeacher"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return TeacherID
		End Get
	End Property

	''' <summary>
	''' Strings start as "" because their columns are NOT NULL, while dates and Guid? start as
	''' Nothing because their columns accept NULL; Archive is not declared in this class.
	''' </summary>
	Public Sub New()
		' The key is copied from ContactModel.ContactID once, at construction; a later change to
		' TeacherID does not reach children already added.
		TeacherID = ContactModel.ContactID
		DateStarted = Nothing
		DateFinished = Nothing
		PayReference = ""
		DOB = Nothing
		QualifiedTeacher = False
		DfEENo = ""
		TravelBase = ""
		Area = Nothing
		Faculty = Nothing
		LineManager = Nothing
		TeacherQualification = ""
		BioText = ""
		VisionModerator = False
		VisionAdministrator = False
		DBSCheck = Nothing
		DBSCheckSubmit = Nothing
		DBSCheckRef = ""
		DBSFormSentToContactDate = Nothing
		DBSFormReturnedFromContactDate = Nothing
		DBSCheckNotes = ""
		EWCRegistrationExpires = Nothing
		EWCRegistrationCategory = 0
		SafeguardingTraining = Nothing
		LastObservation = Nothing
		NINumber = ""
		JobRole = Nothing
		LastObservation1 = Nothing
		SafeguardingNotes = ""
		ObservationNotes = ""
		PLIExpires = Nothing
		PLINotes = ""
		EmergencyContactName = ""
		EmergencyContactTelNo = ""
		EmergencyContactEmail = ""
		Preferences = ""
		FacultyManager = False
		Archive = False
		TeacherContractModels = New List(Of TeacherContractModel)
		TeacherActivityModels = New List(Of TeacherActivityModel)
	End Sub

	''' <summary>
	''' Returns the statements in run order: CREATE TABLE first, then six CREATE INDEX statements,
	''' then the tblSyncTables delete and insert.
	''' </summary>
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim TblName = "tblTeacher"
		' With True the name becomes "tblTeacherMaster", so every statement below, index names
		' included, uses that name, as in "tblTeacherMaster_Area".
		If UseMasterDatabase Then
			TblName &= "Master"
		End If
		Dim Result = New List(Of String)
		Dim Buffer = New StringBuilder
		' Bracketed types such as [bit] and [nvarchar] are accepted by SQLite, which gives each
		' column a type affinity from the type name rather than enforcing the type.
		Buffer.AppendLine("CREATE TABLE " & TblName & "(")
		Buffer.AppendLine("  [TeacherID] [text]  Not NULL Primary Key, ")
		Buffer.AppendLine("  [DateStarted] [datetime]  NULL, ")
		Buffer.AppendLine("  [DateFinished] [datetime]  NULL, ")
		Buffer.AppendLine("  [PayReference] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [DOB] [datetime]  NULL, ")
		Buffer.AppendLine("  [QualifiedTeacher] [bit]  Not NULL, ")
		Buffer.AppendLine("  [DfEENo] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [TravelBase] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [Area] [text]  NULL, ")
		Buffer.AppendLine("  [Faculty] [text]  NULL, ")
		Buffer.AppendLine("  [LineManager] [text]  NULL, ")
		Buffer.AppendLine("  [TeacherQualification] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [BioText] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [VisionModerator] [bit]  Not NULL, ")
		Buffer.AppendLine("  [VisionAdministrator] [bit]  Not NULL, ")
		Buffer.AppendLine("  [DBSCheck] [datetime]  NULL, ")
		Buffer.AppendLine("  [DBSCheckSubmit] [datetime]  NULL, ")
		Buffer.AppendLine("  [DBSCheckRef] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [DBSFormSentToContactDate] [datetime]  NULL, ")
		Buffer.AppendLine("  [DBSFormReturnedFromContactDate] [datetime]  NULL, ")
		Buffer.AppendLine("  [DBSCheckNotes] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [EWCRegistrationExpires] [datetime]  NULL, ")
		Buffer.AppendLine("  [EWCRegistrationCategory] [int]  Not NULL, ")
		Buffer.AppendLine("  [SafeguardingTraining] [datetime]  NULL, ")
		Buffer.AppendLine("  [LastObservation] [datetime]  NULL, ")
		Buffer.AppendLine("  [NINumber] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [JobRole] [text]  NULL, ")
		Buffer.AppendLine("  [LastObservation1] [datetime]  NULL, ")
		Buffer.AppendLine("  [SafeguardingNotes] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [ObservationNotes] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [PLIExpires] [datetime]  NULL, ")
		Buffer.AppendLine("  [PLINotes] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [EmergencyContactName] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [EmergencyContactTelNo] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [EmergencyContactEmail] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [Preferences] [nvarchar]  Not NULL, ")
		Buffer.AppendLine("  [FacultyManager] [bit]  Not NULL, ")
		Buffer.AppendLine("  [Archive] [bit]  Not NULL, ")
		' These last four columns have no property in this class, so their values come from
		' outside it.
		Buffer.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		Buffer.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		Buffer.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
		Result.Add(Buffer.ToString)
		' A new StringBuilder for each index makes each statement a separate list entry, so the
		' caller can run them one at a time.
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_LineManager On " & TblName & " (LineManager)")
		Result.Add(Buffer.ToString)
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_Area On " & TblName & " (Area)")
		Result.Add(Buffer.ToString)
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_TeacherID On " & TblName & " (TeacherID)")
		Result.Add(Buffer.ToString)
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_Faculty On " & TblName & " (Faculty)")
		Result.Add(Buffer.ToString)
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_JobRole On " & TblName & " (JobRole)")
		Result.Add(Buffer.ToString)
		Buffer = New StringBuilder
		Buffer.AppendLine("CREATE INDEX " & TblName & "_PayReference On " & TblName & " (PayReference)")
		Result.Add(Buffer.ToString)
		' The delete clears any earlier row for this table name before the insert, so running the
		' list again does not add a second row for this table.
		Result.Add("delete from tblSyncTables where TableName='" & TblName & "'")
		Result.Add("Insert into tblSyncTables values ('" & TblName & "',5)")
		Return Result
	End Function

	''' <summary>
	''' Builds an empty contract linked by the current TeacherID, appends it to
	''' TeacherContractModels and returns it for the caller to fill in.
	''' </summary>
	Public Function AddTeacherContract() As TeacherContractModel
		Dim TindtryModel = New TeacherContractModel
		TindtryModel.TeacherID = TeacherID
		TeacherContractModels.Add(TindtryModel)
		Return TindtryModel
	End Function

	''' <summary>
	''' Works the same way as AddTeacherContract, but for activities, using TeacherActivityModels.
	''' </summary>
	Public Function AddTeacherActivity() As TeacherActivityModel
		Dim TindtryModel = New TeacherActivityModel
		TindtryModel.TeacherID = TeacherID
		TeacherActivityModels.Add(TindtryModel)
		Return TindtryModel
	End Function

	''' <summary>
	''' Each named category has a distinct power of two from 1 to 4096, and None is 0; they are
	''' declared out of numeric order, so go by the values and not by position.
	''' </summary>
	Public Enum EWCRegistrationCategoryEnum As Integer
		<Description("None")>
		None = 0
		<Description("SchoolTeacher")>
		SchoolTeacher = 1
		<Description("Independent Special Post-16 Institution Learning Support Worker")>
		IndependentSpecialPost16InstitutionLearningSupportWorker = 1024
		<Description("Youth Worker")>
		YouthWorker = 128
		<Description("Principals and senior leaders in further education")>
		PrincipalsAndSeniorLeadersInFE = 16
		<Description("IndependantSchoolTeacher")>
		IndependantSchoolTeacher = 2
		<Description("FE Learning Support Worker")>
		FELearningSupportWorker = 2048
		<Description("School Learning Support Worker")>
		SchoolLearningSupportWorker = 256
		<Description("Adult learning practitioners")>
		AdultLearningPractitioners = 32
		<Description("Independent Special Post-16 Institution Teacher")>
		IndependentSpecialPost16InstitutionTeacher = 4
		<Description("Youth Support Worker")>
		YouthSupportWorker = 4096
		<Description("Independent School Learning Support Worker")>
		IndependentSchoolLearningSupportWorker = 512
		<Description("Work Based Learning Practitioner")>
		WorkBasedLearningPractitioner = 64
		<Description("FE Teacher")>
		FETeacher = 8
		' The spellings some view models use.
		IndependantSchoolLearningSupportWorker = IndependentSchoolLearningSupportWorker
		''' <summary>
		''' These names share values with entries above and carry no Description, so turning a
		''' number back into a name may give either spelling.
		''' </summary>
		IndependantSpecialPost16InstitutionLearningSupportWorker = IndependentSpecialPost16InstitutionLearningSupportWorker
		PrincipalsAndSeniorLeadersInFurtherEducation = PrincipalsAndSeniorLeadersInFE
		PrincipalandSeniorLeadersinFE = PrincipalsAndSeniorLeadersInFE
		IndependentSchoolTeacher = IndependantSchoolTeacher
	End Enum

End Class
