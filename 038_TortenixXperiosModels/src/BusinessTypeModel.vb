' Describes a business type record keyed by a generated Guid, with a description and a numeric
' category taken from BusinessTypeCategoryEnum. The overridden RecordType properties let
' RecordCardBaseModel read its description, table name and key. The shared GetCreateSQLite
' returns, in run order, the statements that create the table and then register it in
' tblSyncTables.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class BusinessTypeModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property BusinessType As Guid

    <DataMember>
    Public Property BusinessTypeDsc As String

    ''' <summary>
    ''' Values start at 1 and count up, so School is 1, Charity is 2 and Orchestra is 9; the
    ''' Description attributes hold the display text for each.
    ''' </summary>
    Enum BusinessTypeCategoryEnum As Integer
        <Description("School")>
        School = 1
        <Description("Charity")>
        Charity
        <Description("Business")>
        Business
        <Description("College")>
        College
        <Description("Conservatoire")>
        Conservatoire
        <Description("Choir")>
        Choir
        <Description("Club")>
        Club
        <Description("Group")>
        Group
        <Description("Orchestra")>
        Orchestra
    End Enum
    ''' <summary>
    ''' Held as a plain Integer containing one of the enum values, which matches the int column
    ''' built in GetCreateSQLite.
    ''' </summary>
    <DataMember>
    Public Property BusinessTypeCategory As Integer

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return BusinessTypeDsc
        End Get
    End Property


    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblBusinessType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return BusinessType
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        BusinessType = Guid.NewGuid()
        BusinessTypeDsc = ""
        ' New records default to School, which is stored as 1.
        BusinessTypeCategory = BusinessTypeCategoryEnum.School
        Archive = False
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblBusinessType"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [BusinessType] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [BusinessTypeDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [BusinessTypeCategory] [int]  Not NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        ' Deleting any existing row for this table before inserting keeps a single registration if
        ' the script is run again.
        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',2)")

        Return ret
    End Function

End Class
