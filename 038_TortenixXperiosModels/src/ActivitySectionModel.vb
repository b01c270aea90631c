' Models an activity section record holding a description and a narrative, and supplies the SQLite
' script for its table. The overridden Record properties expose the description, the table name
' and the key to code that works through RecordCardBaseModel. The constructor gives each property
' declared here a non-Nothing default, matching the NOT NULL columns. GetCreateSQLite returns the
' table creation followed by its sync registration.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

Public Class ActivitySectionModel
    Inherits RecordCardBaseModel


#Region "Properties"

    <DataMember()> Public property ActivitySection as Guid			'Unique Record ID
    <DataMember()> Public property ActivitySectionDsc as String			'Activity Section Description
    <DataMember()> Public property ActivitySectionNarrative as String			'Generated Narrative (email template). 

#End Region


    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ActivitySectionDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Always the base name, even when the table was created with the Master suffix.
            Return "tblActivitySection"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ActivitySection
        End Get
    End Property

    Public Sub New()

        'Initialise Database Fields
        ActivitySection = Guid.NewGuid()		'Unique Record ID
        ActivitySectionDsc = ""		'Activity Section Description
        ActivitySectionNarrative = ""		'Generated Narrative (email template). 
        Archive = False		'The record is no longer required and is not available in lookups. 

    End Sub


    Public Shared Function GetCreateSQLite(UseMasterDatabase as Boolean) as List(Of String)

        Dim tblName as String = "tblActivitySection"
        ' For example, True gives tblActivitySectionMaster, and the same name is used in both sync
        ' statements.
        If UseMasterDatabase then tblName = tblName & "Master"
        Dim rtn as New List(Of String)
        Dim sql as New StringBuilder

        sql.AppendLine("CREATE TABLE " & tblName & "(")
        sql.AppendLine("  [ActivitySection] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [ActivitySectionDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ActivitySectionNarrative] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        rtn.Add(sql.ToString)

        rtn.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        ' Runs after the delete above, so this name ends with one tblSyncTables row holding the
        ' value 2.
        rtn.Add("Insert into tblSyncTables values ('" & tblName & "',2)")


        Return rtn

    End Function


End Class
