' Models one per-language description of an activity rate and builds the SQLite script for its
' table. The constructor gives each instance a fresh record key and empty links.
' ActivityRateModel.AddActivityRateLanguage then fills in its own ActivityRate before adding the
' row to its list. GetCreateSQLite returns statements meant to run in list order: the table, then
' two indexes that reference it, then the sync registration.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

Public Class ActivityRateLanguageModel
    Inherits ListBaseModel


#Region "Properties"

    <DataMember()> Public property ActivityRateLanguage as Guid			'Unique Record ID
    <DataMember()> Public property ActivityRate as Guid			' 
    <DataMember()> Public property Language as Guid			' 
    <DataMember()> Public property ActivityRateDsc as String			' Activity Rate Description

#End Region


    Public Sub New()

        'Initialise Database Fields
        ActivityRateLanguage = Guid.NewGuid()		'Unique Record ID
        ' Stays Guid.Empty until a caller links the row, as AddActivityRateLanguage does with the
        ' parent's ActivityRate.
        ActivityRate = Guid.Empty		' 
        Language = Guid.Empty		' 
        ActivityRateDsc = ""		' Activity Rate Description

    End Sub


    Public Shared Function GetCreateSQLite(UseMasterDatabase as Boolean) as List(Of String)

        Dim tblName as String = "tblActivityRateLanguage"
        ' With True the name becomes tblActivityRateLanguageMaster, and that name flows into the
        ' index names and the sync statements below.
        If UseMasterDatabase then tblName = tblName & "Master"
        Dim rtn as New List(Of String)
        Dim sql as New StringBuilder

        sql.AppendLine("CREATE TABLE " & tblName & "(")
        sql.AppendLine("  [ActivityRateLanguage] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [ActivityRate] [text]  Not NULL, ")
        sql.AppendLine("  [Language] [text]  Not NULL, ")
        sql.AppendLine("  [ActivityRateDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        rtn.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & tblName & "_ActivityRate On " & tblName & " (ActivityRate)")
        rtn.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & tblName & "_Language On " & tblName & " (Language)")
        rtn.Add(sql.ToString)

        ' Deleting first means the following insert leaves a single tblSyncTables row for this
        ' name instead of adding a duplicate.
        rtn.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        rtn.Add("Insert into tblSyncTables values ('" & tblName & "',1)")


        Return rtn

    End Function


End Class
