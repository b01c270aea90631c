' Holds one connection request as serializable properties, and builds the SQLite statements that
' create the table storing it. Most reference fields are nullable Guids stored in text columns
' that allow NULL. String and Boolean fields default to empty or False so they meet their Not NULL
' columns. GetCreateSQLite is shared and only builds statements. The caller must run them in list
' order, because the indexes need the table to exist first.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' One family's request to connect a pupil with lessons or hire. The properties map one-to-one
''' onto the columns created in GetCreateSQLite, so keep both in step when adding a field.
''' </summary>
Public Class RequestConnectionModel
	Inherits ListBaseModel

#Region "Properties"		

	''' <summary>
	''' Each new instance starts with a fresh Guid, so a model made by the constructor already has a
	''' primary key value before it is saved.
	''' </summary>
	<DataMember>
	Public Property RequestConnectionID As Guid = Guid.NewGuid
       ''' <summary>
       ''' This is an empty string rather than Nothing because the RequestConnectionStatus column is
       ''' Not NULL. The same holds for every String property below that starts as an empty string.
       ''' </summary>
       <DataMember>
	Public Property RequestConnectionStatus As String = ""
	<DataMember>
       Public Property PupilID As Guid? = New Guid?()
       <DataMember>
       Public Property ContactID As Guid?
       <DataMember>
       Public Property SchoolID As Guid? = New Guid?()
       <DataMember>
       Public Property TeacherID As Guid?
       <DataMember>
       Public Property DietaryNeeds As String = ""
       <DataMember>
       Public Property SpecialAccess As String = ""
       <DataMember>
       Public Property MedicalNotes As String = ""
       <DataMember>
       Public Property FirstName As String = ""
       <DataMember>
       Public Property LastName As String = ""
       <DataMember>
       Public Property Email As String = ""
       ''' <summary>
       ''' The Booleans default to False, which meets their Not NULL bit columns.
       ''' </summary>
       <DataMember>
       Public Property SEND As Boolean = False
       <DataMember>
       Public Property LookedAfterChild As Boolean = False
       <DataMember>
       Public Property SchoolYearOffset As Integer = 0
       <DataMember>
       Public Property BeenInCare As String = ""
       <DataMember>
       Public Property TimeInCare As String = ""
       <DataMember>
       Public Property YoungCarer As Boolean = False
       <DataMember>
       Public Property EthnicGroup As Guid? = New Guid?        
       <DataMember>
       Public Property DOB As Date?                        
       <DataMember>
       Public Property NationalityCode As String = Nothing
       <DataMember>
       Public Property Gender As Guid? = New Guid?
       <DataMember>
       Public Property Pronouns As String = ""
       <DataMember>
       Public Property GenderSelfIdentify As String = ""
       <DataMember>
       Public Property EthnicitySelfIdentify As String = ""
       <DataMember>
       Public Property RelationshipType As Guid? = New Guid?  
       <DataMember>
       Public Property RequestDateTime As Date = Date.Now
       <DataMember>
       Public Property HireRequired As Boolean = False
       <DataMember>
       Public Property ResourceGroup As Guid? = New Guid?()
       <DataMember>
       Public Property ResourceType As Guid? = New Guid?() 
       <DataMember>
       Public Property ActivityPlan As Guid? = New Guid?()
       <DataMember>
       Public Property HireRemission As Guid? = New Guid?() 

#End Region

#Region "Constructors"

	''' <summary>
	''' Does nothing beyond the property initializers above, which supply every default.
	''' </summary>
	Public Sub New()

	End Sub

       ''' <summary>
       ''' Returns, in order: the table, eleven single-column indexes on the ID columns, then the
       ''' sync registration. CREATE TABLE has no IF NOT EXISTS, so run it only where the table is
       ''' absent.
       ''' </summary>
       Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

           Dim TableName As String = "tblRequestConnection"

           ' With True, the name becomes tblRequestConnectionMaster. Every statement below uses
           ' TableName, so that variant gets its own table, indexes and sync row.
           If UseMasterDatabase Then TableName &= "Master"

           ' Collects one statement per entry, in the order they must be run.
           Dim oReturn As New List(Of String)
           Dim sb As Text.StringBuilder

           ' A fresh builder for each statement keeps every list entry to a single SQL statement.
           sb = New Text.StringBuilder
           sb.AppendLine("CREATE TABLE " & TableName & "(")
           ' The Guid key is stored as text, so inserting a duplicate RequestConnectionID is
           ' rejected by the primary key.
           sb.AppendLine("  [RequestConnectionID] [text]  Not NULL Primary Key, ")
           sb.AppendLine("  [RequestConnectionStatus] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [PupilID] [text]  NULL, ")
           sb.AppendLine("  [ContactID] [text]  NULL, ")
           sb.AppendLine("  [SchoolID] [text]  NULL, ")
           sb.AppendLine("  [TeacherID] [text]  NULL, ")
           sb.AppendLine("  [DietaryNeeds] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [SpecialAccess] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [MedicalNotes] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [FirstName] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [LastName] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [Email] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [SEND] [bit]  Not NULL, ")
           sb.AppendLine("  [LookedAfterChild] [bit]  Not NULL, ")
           sb.AppendLine("  [SchoolYearOffset] [smallint]  Not NULL, ")
           sb.AppendLine("  [BeenInCare] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [TimeInCare] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [YoungCarer] [bit]  Not NULL, ")
           sb.AppendLine("  [EthnicGroup] [text]  NULL, ")
           sb.AppendLine("  [DOB] [datetime]  NULL, ")
           sb.AppendLine("  [NationalityCode] [nvarchar]  NULL, ")
           sb.AppendLine("  [Gender] [text]  NULL, ")
           sb.AppendLine("  [Pronouns] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [GenderSelfIdentify] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [EthnicitySelfIdentify] [nvarchar]  Not NULL, ")
           sb.AppendLine("  [RelationshipType] [text]  NULL, ")
           ' Not NULL here is always met by the model, since RequestDateTime is a non-nullable
           ' Date with a default.
           sb.AppendLine("  [RequestDateTime] [datetime]  Not NULL, ")
           sb.AppendLine("  [HireRequired] [bit]  Not NULL, ")
           sb.AppendLine("  [ResourceGroup] [text]  NULL, ")
           sb.AppendLine("  [ResourceType] [text]  NULL, ")
           sb.AppendLine("  [ActivityPlan] [text]  NULL, ")
           sb.AppendLine("  [HireRemission] [text]  NULL, ")
           ' These last three columns have no property in this class. RecordDeleted is Not NULL
           ' with no column default, so every insert must give it a value.
           sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
           sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
           sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

           ' The table statement goes first, because each CREATE INDEX after it fails if the table
           ' does not exist yet.
           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           ' Index names carry the table name. SQLite index names are database-wide, so this lets
           ' the Master and plain tables live in one database without clashing.
           sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           ' With UseMasterDatabase False, this gives CREATE INDEX tblRequestConnection_ContactID
           ' On tblRequestConnection (ContactID).
           sb.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_EthnicGroup On " & TableName & " (EthnicGroup)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_Gender On " & TableName & " (Gender)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_RelationshipType On " & TableName & " (RelationshipType)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_HireRemission On " & TableName & " (HireRemission)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_ResourceType On " & TableName & " (ResourceType)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")

           oReturn.Add(sb.ToString)

           sb = New Text.StringBuilder
           sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")

           oReturn.Add(sb.ToString)

           ' Deleting first leaves exactly one registration row per table name when this runs
           ' again. The insert gives no column list, so it depends on tblSyncTables taking the
           ' name first and then the number.
           oReturn.Add("delete from tblSyncTables where TableName='" & TableName & "'")
           ' The table name goes in here as a quoted string literal, while the DDL above puts it
           ' in unquoted.
           oReturn.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

           ' The list holds fourteen entries: one CREATE TABLE, eleven CREATE INDEX, then the
           ' delete and the insert.
           Return oReturn

       End Function

#End Region

   End Class
