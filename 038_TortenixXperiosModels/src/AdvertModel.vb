Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

''' <summary>
''' An advert record. Its type and its viewing contact category are stored as integers taken from
''' the enums below.
''' </summary>
Public Class AdvertModel
    Inherits RecordCardBaseModel


#Region "Properties"

    <DataMember()> Public property AdvertID as Guid			'Unique Record ID
    <DataMember()> Public property AdvertDsc as String			'Advert Description
    <DataMember()> Public property AdvertTitle as String			'Advert Title
    ''' <summary>
    ''' This holds the integer value of AdvertTypeEnum, not the enum itself.
    ''' </summary>
    <DataMember()> Public property AdvertType as Integer			'Advert Type (Image, Text, Image & Text)
    <DataMember()> Public property AdvertDetail as String			'Advert Detail
    ''' <summary>
    ''' This holds the integer value of a ContactCategoryEnum member.
    ''' </summary>
    <DataMember()> Public property ContactCategory as Integer			'Category of Contact that can view advert
    <DataMember()> Public property ExpiresDate as Nullable(Of DateTime)			'Date the advert expires. Does not expire if blank. 
    <DataMember()> Public property Link as String			'Link to...

#End Region

    Public Enum AdvertTypeEnum
        ''' <summary>
        ''' The Description attributes give the display text, which is separate from the stored
        ''' number.
        ''' </summary>
        <System.ComponentModel.Description("Image")> Image = 1
        <System.ComponentModel.Description("Text")> Text = 2
        <System.ComponentModel.Description("Image and Text")> ImageAndText = 3
    End Enum

    ''' <summary>
    ''' These values are not sequential (1, 32, 66, 8), and the raw number is what gets stored.
    ''' Changing a value alters the meaning of rows already saved.
    ''' </summary>
    Public Enum ContactCategoryEnum
        <System.ComponentModel.Description("User")> User = 1
        <System.ComponentModel.Description("Teacher")> Teacher = 32
        <System.ComponentModel.Description("Debtor or Booker")> DebtorBooker = 66
        <System.ComponentModel.Description("School")> School = 8
    End Enum

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AdvertDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblAdvert"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return AdvertID
        End Get
    End Property

    Public Sub New()

        'Initialise Database Fields
        AdvertID = Guid.NewGuid()		'Unique Record ID
        AdvertDsc = ""		'Advert Description
        AdvertTitle = ""		'Advert Title
        ' 1 is AdvertTypeEnum.Image.
        AdvertType = 1		'Advert Type (Image, Text, Image & Text)
        AdvertDetail = ""		'Advert Detail
        ' 1 is ContactCategoryEnum.User.
        ContactCategory = 1		'Category of Contact that can view advert
        ExpiresDate = Nothing		'Date the advert expires. Does not expire if blank. 
        Link = ""		'Link to...
        Archive = False		'The record is no longer required and is not available in lookups. 

    End Sub


    Public Shared Function GetCreateSQLite(UseMasterDatabase as Boolean) as List(Of String)

        Dim tblName as String = "tblAdvert"
        If UseMasterDatabase then tblName = tblName & "Master"
        Dim rtn as New List(Of String)
        Dim sql as New StringBuilder

        sql.AppendLine("CREATE TABLE " & tblName & "(")
        sql.AppendLine("  [AdvertID] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [AdvertDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [AdvertTitle] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [AdvertType] [int]  Not NULL, ")
        sql.AppendLine("  [AdvertDetail] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ContactCategory] [int]  Not NULL, ")
        ' This is the only data column that allows NULL, to match the Nullable ExpiresDate
        ' property.
        sql.AppendLine("  [ExpiresDate] [datetime]  NULL, ")
        sql.AppendLine("  [Link] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        rtn.Add(sql.ToString)

        rtn.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        ' The second value differs from table to table, so take care to keep it when copying this
        ' pattern.
        rtn.Add("Insert into tblSyncTables values ('" & tblName & "',5)")


        Return rtn

    End Function


End Class
