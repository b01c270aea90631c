' Defines an issue severity record and the SQLite statements that create its table. The
' constructor gives each instance a fresh Guid key and empty or zero values. The three overrides
' give the inherited record-card base its description, table name and unique ID. GetCreateSQLite
' returns its statements in run order: the table first, then the rows that register the table in
' tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' The severity allocated to an Issue.
''' When an issue is declared, one of the severities must be applied to the issue.
''' </summary>
Public Class IssueSeverityModel
    Inherits RecordCardBaseModel

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        ' Each new instance gets its own Guid key. The strings start as "" because their columns
        ' are Not NULL.
        IssueSeverity = Guid.NewGuid
        IssueSeverityDsc = ""
        IssueSeverityFullDsc = ""
        IssueSeverityImportance = 0
        Archive = False

    End Sub


#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Severity type ID
    ''' </summary>
    <DataMember>
    Public Property IssueSeverity As Guid

    ''' <summary>
    ''' Severity Dsc
    ''' </summary>
    <DataMember>
    Public Property IssueSeverityDsc As String

    ''' <summary>
    ''' Severity full Dsc
    ''' </summary>
    <DataMember>
    Public Property IssueSeverityFullDsc As String

    ''' <summary>
    ''' Relative Importantce within the hierarchy of severities.
    ''' </summary>
    <DataMember>
    Public Property IssueSeverityImportance As Byte

    ''' <summary>
    ''' Returns the short description, so an empty IssueSeverityDsc gives an empty description.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return IssueSeverityDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblIssueSeverity"
        End Get
    End Property

    ''' <summary>
    ''' This is the same Guid that is stored in the IssueSeverity primary key column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return IssueSeverity
        End Get
    End Property

#End Region

#Region "SQLite Table Create Code"

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim vTableName As String = "tblIssueSeverity"
        ' False gives "tblIssueSeverity" and True gives "tblIssueSeverityMaster". That name is
        ' used in every statement, including the sync rows.
        If UseMasterDatabase = True Then vTableName &= "Master"

        Dim vList As New List(Of String)
        Dim vSB As New StringBuilder
        vSB.AppendLine("CREATE TABLE " & vTableName & "(")
        vSB.AppendLine("  [IssueSeverity] [text]  Not NULL Primary Key, ")
        vSB.AppendLine("  [IssueSeverityDsc] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueSeverityFullDsc] [nvarchar]  Not NULL, ")
        ' IssueSeverityImportance is a Byte, so this tinyint column only receives values from 0 to
        ' 255.
        vSB.AppendLine("  [IssueSeverityImportance] [tinyint]  Not NULL, ")
        vSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        vList.Add(vSB.ToString)

        ' Deleting before inserting leaves one tblSyncTables row for this table name, even when
        ' the list is run again.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")

        Return vList

    End Function

#End Region

End Class
