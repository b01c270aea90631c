Imports System.Text
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Default image record, keyed by the DefaultImage Guid and stored in tblDefaultImage, or
''' tblDefaultImageMaster when the master database is used.
''' </summary>
Public Class DefaultImageModel
    Inherits RecordCardBaseModel

#Region "Model Properties"

    ''' <summary>
    ''' Gets or sets the Default Image Unique ID
    ''' </summary>
    <DataMember()>
    Public Property DefaultImage As Guid

    ''' <summary>
    ''' Gets the Default Image Name
    ''' </summary>
    <DataMember()>
    Public Property DefaultImageName As String

    ''' <summary>
    ''' Gets the Default Image Type
    ''' </summary>
    <DataMember()>
    Public Property DefaultImageType As Integer

#End Region


#Region "Base Record Properties"


    ''' <summary>
    ''' Gets the record type description
    ''' </summary>
    ''' <value>The record type description.</value>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The description is the image name, so it is empty until a name is set.
            Return DefaultImageName
        End Get
    End Property

    ''' <summary>
    ''' Gets the record type table.
    ''' </summary>
    ''' <value>The record type table.</value>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblDefaultImage"
        End Get
    End Property


    ''' <summary>
    ''' Gets the unique ID (GUID) for this record
    ''' </summary>
    ''' <value>The record unique ID.</value>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' The record identity is the DefaultImage property, so changing it makes this a
            ' different record.
            Return DefaultImage
        End Get
    End Property

#End Region

#Region "Constructors and Destructors"

    ''' <summary>
    ''' Public Constructor 
    ''' </summary>
    Sub New()
        ' Each new instance gets a fresh key. Values loaded for an existing record must replace
        ' it.
        DefaultImage = Guid.NewGuid
        DefaultImageName = ""
        ' Stored as an Integer, so None is kept as 0.
        DefaultImageType = DefaultImageTypeEnum.None

        'Setup Export Results
        Archive = False

    End Sub

#End Region

#Region "SQLite Create Table"

    ''' <summary>
    ''' Returns the statements in run order: create table, create index, then re-register the table
    ''' for synchronisation. For example, passing True targets tblDefaultImageMaster.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

        'Get the Table name
        Dim xTableName As String = "tblDefaultImage"

        'Add the master if the flag is there
        If UseMasterDatabase Then
            xTableName &= "Master"
        End If

        'Return Value
        Dim xReturnValue As New List(Of String)

        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & xTableName & "(")
        ' The Guid key is held as text.
        sSQL.AppendLine("  [DefaultImage] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [DefaultImageName] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [DefaultImageType] [int]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        xReturnValue.Add(sSQL.ToString)

        'Add the Indexes if needed

        sSQL = New StringBuilder
        ' The index name starts with the table name, so the master and normal tables get different
        ' index names in the same database.
        sSQL.AppendLine("CREATE INDEX " & xTableName & "_DefaultImageType On " & xTableName & " (DefaultImageType)")
        xReturnValue.Add(sSQL.ToString)

        'Setup the Table for Syncronisation
        xReturnValue.Add("delete from tblSyncTables where TableName='" & xTableName & "'")
        ' The delete just before this insert means running the list again leaves one registration
        ' row. The insert lists no column names, so it depends on tblSyncTables having exactly
        ' these two values in this order.
        xReturnValue.Add("Insert into tblSyncTables values ('" & xTableName & "',2)")

        'Return Value
        Return xReturnValue

    End Function

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' Enumeration of the different DefaultImageType values
    ''' </summary>
    Enum DefaultImageTypeEnum
        ''' <summary>
        ''' These numbers are what the DefaultImageType column stores, so renumbering them changes
        ''' the meaning of saved rows.
        ''' </summary>
        <ComponentModel.Description("None")> None = 0
        <ComponentModel.Description("Activity")> ActivityImage = 1
        <ComponentModel.Description("Service Type")> ServiceTypeImage = 2
        <ComponentModel.Description("Event")> EventImage = 3
        <ComponentModel.Description("Audition")> AuditionImage = 4
        <ComponentModel.Description("Exam Session")> ExamSessionImage = 5
        <ComponentModel.Description("Group")> GroupImage = 6
        <ComponentModel.Description("Activity Section")> ActivitySectionImage = 7
        ' The resource group screen's name for no image type.
        Unspecified = None
        ' The system manager's names: the activities' default images, and the groups'.
        NormalDefaultImage = ActivityImage
        Group = GroupImage
        ' The exam session and event screens' names for their image types.
        ExamSession = ExamSessionImage
        DefaultEventImage = EventImage
        ' The activity, default image, audition and group screens' names; the configuration's
        ' logos have no default images.
        Activities = ActivityImage
        Activity = ActivityImage
        Audition = AuditionImage
        Group_RU = GroupImage
        Logo = None
    End Enum

#End Region

End Class
