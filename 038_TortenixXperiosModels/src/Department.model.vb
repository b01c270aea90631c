Imports System.Text
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Department record, keyed by the Department Guid and stored in tblDepartment, or
''' tblDepartmentMaster when the master database is used.
''' </summary>
Public Class DepartmentModel
    Inherits RecordCardBaseModel

#Region "Model Properties"

    ''' <summary>
    ''' Gets or sets the Department Unique ID
    ''' </summary>
    <DataMember()>
    Public Property Department As Guid

    ''' <summary>
    ''' Gets the Department Description
    ''' </summary>
    <DataMember()>
    Public Property DepartmentDsc As String

#End Region

#Region "Base Record Properties"


    ''' <summary>
    ''' Gets the record type description
    ''' </summary>
    ''' <value>The record type description.</value>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The description is DepartmentDsc, which starts as an empty string.
            Return DepartmentDsc
        End Get
    End Property

    ''' <summary>
    ''' Gets the record type table.
    ''' </summary>
    ''' <value>The record type table.</value>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblDepartment"
        End Get
    End Property


    ''' <summary>
    ''' Gets the unique ID (GUID) for this record
    ''' </summary>
    ''' <value>The record unique ID.</value>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Department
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
        Me.Department = Guid.NewGuid
        Me.DepartmentDsc = ""

        'Setup Export Results
        Me.Archive = False

    End Sub

#End Region

#Region "SQLite Create Table"

    ''' <summary>
    ''' Returns only the create table statement and the sync registration. This table gets no extra
    ''' indexes.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

        'Get the Table name
        Dim xTableName As String = "tblDepartment"

        'Add the master if the flag is there
        If UseMasterDatabase Then
            xTableName &= "Master"
        End If

        'Return Value
        Dim xReturnValue As New List(Of String)

        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & xTableName & "(")
        sSQL.AppendLine("  [Department] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [DepartmentDsc] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        xReturnValue.Add(sSQL.ToString)

        'Setup the Table for Syncronisation
        xReturnValue.Add("delete from tblSyncTables where TableName='" & xTableName & "'")
        ' The delete just before this insert keeps one registration row per table. The second
        ' value here is 1, while the default image table uses 2.
        xReturnValue.Add("Insert into tblSyncTables values ('" & xTableName & "',1)")

        'Return Value
        Return xReturnValue

    End Function

#End Region


End Class
