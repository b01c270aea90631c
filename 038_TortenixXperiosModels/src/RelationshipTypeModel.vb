' Models a relationship type as a serializable record card and returns the SQLite statements that
' create its table and register it in tblSyncTables. The RelationshipType Guid serves as both the
' primary key and RecordUniqueID, and RelationshipTypeDsc serves as the record description. The
' constructor sets defaults that satisfy the NOT NULL columns.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class RelationshipTypeModel
    Inherits RecordCardBaseModel

#Region "Fields"
    <DataMember> Public Property RelationshipType As Guid
    <DataMember> Public Property RelationshipTypeDsc As String
    ''' <summary>
    ''' Written to a smallint column; the constructor default is 0.
    ''' </summary>
    <DataMember> Public Property Position As Integer
    <DataMember> Public Property ParentGuardianCarer As Boolean

#End Region

#Region "Inherited Properties"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            RecordTypeDsc = RelationshipTypeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            RecordTypeTable = "tblRelationshipType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            RecordUniqueID = RelationshipType
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Each instance gets a new Guid key; the string starts empty and the flags start False to fit
    ''' the NOT NULL columns.
    ''' </summary>
    Public Sub New()
        RelationshipType = Guid.NewGuid
        RelationshipTypeDsc = ""
        Position = 0
        ParentGuardianCarer = False
        Archive = False

    End Sub

    ''' <summary>
    ''' UseMasterDatabase only changes the table name; True gives tblRelationshipTypeMaster in all
    ''' three returned statements.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblRelationshipType"
        If UseMasterDatabase Then TableName = TableName & "Master"


        GetCreateSQLite = New List(Of String)
        Dim ReturnString As New StringBuilder

        ReturnString.AppendLine("CREATE TABLE " & TableName & "(")
        ReturnString.AppendLine("  [RelationshipType] [text]  Not NULL Primary Key, ")
        ReturnString.AppendLine("  [RelationshipTypeDsc] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [Position] [smallint]  Not NULL, ")
        ReturnString.AppendLine("  [ParentGuardianCarer] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [Archive] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ReturnString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ReturnString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        GetCreateSQLite.Add(ReturnString.ToString)
        ' Deleting before inserting means a rerun leaves a single registration row.
        GetCreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        GetCreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


    End Function
End Class
