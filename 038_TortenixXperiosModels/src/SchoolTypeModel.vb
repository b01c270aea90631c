' Describes a school type, with its name and a from/to school year range, as a serializable record
' built on RecordCardBaseModel, and supplies the SQLite schema for its table. Unlike SchoolModel,
' the constructor generates a fresh Guid key, and RecordUniqueID and RecordTypeDsc read back that
' key and the name.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' The model for a School Type
''' </summary>
Public Class SchoolTypeModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ''' <summary>
    ''' The unique ID.
    ''' </summary>
    <DataMember()>
    Public Property SchoolType As System.Guid
    ''' <summary>
    ''' The Name
    ''' </summary>
    <DataMember()>
    Public Property SchoolTypeDsc As String
    ''' <summary>
    ''' School Year From
    ''' </summary>
    <DataMember()>
    Public Property SchoolYearFrom As Integer
    ''' <summary>
    ''' School Year To
    ''' </summary>
    <DataMember()>
    Public Property SchoolYearTo As Integer

    ''' <summary>
    ''' Returns the name, which is an empty string until one is set.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return SchoolTypeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchoolType"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return SchoolType
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' A new Guid is made for each instance, so every constructed type has a distinct key
        ' before it is ever saved.
        Me.SchoolType = Guid.NewGuid
        Me.SchoolTypeDsc = ""
        Me.SchoolYearFrom = 0
        Me.SchoolYearTo = 0
        Me.Archive = False

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the school table but adds no indexes. With UseMasterDatabase
    ''' True the table is tblSchoolTypeMaster, and the list holds three statements: CREATE TABLE,
    ''' then the tblSyncTables delete and insert.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblSchoolType"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim _sqlstatement As New List(Of String)
        Dim sb As StringBuilder
        'Create Statement
        sb = New StringBuilder()
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [SchoolType] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [SchoolTypeDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SchoolYearFrom] [int]  Not NULL, ")
        sb.AppendLine("  [SchoolYearTo] [int]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        _sqlstatement.Add(sb.ToString)

        _sqlstatement.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _sqlstatement.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _sqlstatement

    End Function
End Class
