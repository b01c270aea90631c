' Holds a school's details as a serializable data contract built on ContactBaseModel. It exposes
' the school's key, description and table name through the base-class record overrides, and builds
' the SQLite schema for its table. The constructor gives every scalar a default and creates the
' three child lists, so AddContactAssociation, AddVenueRoom and AddSubsidy can append straight
' away. Each of those helpers stamps the new child with the current SchoolID, so SchoolID must be
' settled before children are added. GetCreateSQLite is shared, needs no instance, and returns
' ordered SQL text for the caller to run.
Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' School model class.
''' </summary>
''' <remarks>This is used to get and save to the backend for School information.</remarks>
Public Class SchoolModel
    Inherits ContactBaseModel

#Region "Properties"

    ''' <summary>
    ''' Key of the record; the constructor copies it from ContactModel.ContactID and RecordUniqueID
    ''' returns it.
    ''' </summary>
    <DataMember()>
    Public Property SchoolID As Guid
    <DataMember()>
    Public Property DFENumber As String
    ''' <summary>
    ''' Holds one of the BillingMethodEnum codes, "E" or "I", and the constructor defaults it to
    ''' "E", the Invoiced code.
    ''' </summary>
    <DataMember()>
    Public Property BillingMethod As String
    ''' <summary>
    ''' Nullable Guid lookups such as this map to NULL-able text columns in GetCreateSQLite, while
    ''' SchoolType below is a plain Guid and its column is Not NULL.
    ''' </summary>
    <DataMember()>
    Public Property Area As Guid?
    <DataMember()>
    Public Property SchoolType As Guid
    <DataMember()>
    Public Property Funding As Guid?
    <DataMember()>
    Public Property LocalAuthority As Guid?
    <DataMember()>
    Public Property Ward As Guid?
    <DataMember()>
    Public Property SchoolCategory As Guid?
    <DataMember()>
    Public Property Prospectus As Guid?
    <DataMember()>
    Public Property FinancialCode As String
    <DataMember()>
    Public Property LastSLANotification As DateTime?
    <DataMember()>
    Public Property LastConfirmDiaryNotification As DateTime?
    <DataMember()>
    Public Property Manager As Guid?
    ''' <summary>
    ''' Stores an AlternativeTermBreakEnum value as a Byte, written to a tinyint column; 0 is
    ''' Standard.
    ''' </summary>
    <DataMember()>
    Public Property AlternativeTermBreak As Byte

    ''' <summary>
    ''' These child collections start empty in the constructor and are filled by the Add helpers
    ''' below.
    ''' </summary>
    <DataMember()>
    Public Property ContactAssociationModels As List(Of ContactAssociationModel)
    <DataMember()>
    Public Property VenueRoomModels As List(Of VenueRoomModel)
    <DataMember()>
    Public Property SubsidyModels As List(Of SubsidyModel)


    ''' <summary>
    ''' Uses the DFE number as the display description, so a freshly constructed school describes
    ''' itself with an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return DFENumber
        End Get
    End Property
    ''' <summary>
    ''' Matches the table name that GetCreateSQLite builds when the master database is not used.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchool"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return SchoolID
        End Get
    End Property
#End Region
#Region "Enumerations"
    ''' <summary>
    ''' String constants rather than an Enum because BillingMethod is a String, so code can compare
    ''' the property directly against Invoiced or Internal.
    ''' </summary>
    Public Class BillingMethodEnum
        Public Const Invoiced As String = "E"
        Public Const Internal As String = "I"
    End Class
    Public Enum AlternativeTermBreakEnum
        ''' <summary>
        ''' The Description text supplies a display label, and the numeric values are what
        ''' AlternativeTermBreak stores.
        ''' </summary>
        <ComponentModel.Description("Standard Breaks")>
        Standard = 0
        <ComponentModel.Description("Alternative 1")>
        Alternative1 = 1
        <ComponentModel.Description("Alternative 2")>
        Alternative2 = 2
    End Enum
#End Region

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        ' The key is not generated here but copied from ContactModel.ContactID, so the school
        ' carries that same Guid as its own ID.
        SchoolID = ContactModel.ContactID
        Me.DFENumber = ""
        Me.BillingMethod = "E"
        Me.Area = Nothing
        Me.SchoolType = Guid.Empty
        Me.Funding = Nothing
        Me.LocalAuthority = Nothing
        Me.Ward = Nothing
        Me.SchoolCategory = Nothing
        Me.Prospectus = Nothing
        Me.FinancialCode = ""
        Me.LastSLANotification = Nothing
        Me.LastConfirmDiaryNotification = Nothing
        Me.Manager = Nothing
        ' Archive belongs to the base class and maps to the Not NULL Archive column.
        MyBase.Archive = False
        Me.AlternativeTermBreak = 0

        ' The lists are created here so the Add helpers never meet Nothing on a new instance.
        ContactAssociationModels = New List(Of ContactAssociationModel)
        VenueRoomModels = New List(Of VenueRoomModel)
        SubsidyModels = New List(Of SubsidyModel)
    End Sub
    ''' <summary>
    ''' Returns the statements in run order: the CREATE TABLE first, then ten indexes that depend on
    ''' it, then a delete and an insert on tblSyncTables. With UseMasterDatabase True the name
    ''' becomes tblSchoolMaster, so the Area index is named tblSchoolMaster_Area and the sync row is
    ''' keyed on tblSchoolMaster.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblSchool"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim _sqlstatement As New List(Of String)
        Dim sb As StringBuilder

        'Create Statement
        sb = New StringBuilder()
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [SchoolID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [DFENumber] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [BillingMethod] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Area] [text]  NULL, ")
        sb.AppendLine("  [SchoolType] [text]  Not NULL, ")
        sb.AppendLine("  [Funding] [text]  NULL, ")
        sb.AppendLine("  [LocalAuthority] [text]  NULL, ")
        sb.AppendLine("  [Ward] [text]  NULL, ")
        sb.AppendLine("  [SchoolCategory] [text]  NULL, ")
        sb.AppendLine("  [Prospectus] [text]  NULL, ")
        sb.AppendLine("  [FinancialCode] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LastSLANotification] [datetime]  NULL, ")
        sb.AppendLine("  [LastConfirmDiaryNotification] [datetime]  NULL, ")
        sb.AppendLine("  [Manager] [text]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [AlternativeTermBreak] [tinyint]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Area On " & TableName & " (Area)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Funding On " & TableName & " (Funding)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_LocalAuthority On " & TableName & " (LocalAuthority)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Prospectus On " & TableName & " (Prospectus)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_SchoolCategory On " & TableName & " (SchoolCategory)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_SchoolType On " & TableName & " (SchoolType)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Manager On " & TableName & " (Manager)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Ward On " & TableName & " (Ward)")
        _sqlstatement.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_DFENumber On " & TableName & " (DFENumber)")
        _sqlstatement.Add(sb.ToString)

        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name even
        ' if the script runs again; the school table registers with 2, and the school type table
        ' registers with 1.
        _sqlstatement.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _sqlstatement.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Return _sqlstatement
    End Function
    ''' <summary>
    ''' Adds a new child to this model.
    ''' </summary>   
    Public Function AddContactAssociation() As ContactAssociationModel
        ' The child is linked by copying SchoolID at this moment, so a later change to SchoolID
        ' does not reach children already added.
        Dim cam As New ContactAssociationModel
        cam.ContactID = SchoolID
        ContactAssociationModels.Add(cam)
        Return cam
    End Function

    Public Function AddVenueRoom() As VenueRoomModel
        Dim vr As New VenueRoomModel
        ' The school's ID doubles as the venue ID, so rooms added here belong to the school as a
        ' venue.
        vr.VenueID = Me.SchoolID
        VenueRoomModels.Add(vr)
        Return vr
    End Function

    Public Function AddSubsidy() As SubsidyModel
        Dim subsidy As New SubsidyModel
        subsidy.SchoolID = Me.SchoolID
        SubsidyModels.Add(subsidy)
        Return subsidy
    End Function
End Class
