' Holds one report technique record as data-contract members and supplies its description, table
' name and key to RecordCardBaseModel through overridden properties. GetCreateSQLite returns
' SQLite setup statements in the order they must run: create the table, index the category column,
' then replace the table's row in tblSyncTables. AddReportTechniqueLevel creates child level
' models that carry this record's key and adds them to ReportTechniqueLevelModels.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ReportTechniqueModel
Inherits RecordCardBaseModel

#Region "Properties"		

<DataMember>
    Public Property ReportTechnique As Guid = Guid.NewGuid()
<DataMember>
    Public Property TechniqueDsc As String = ""
    <DataMember>
    Public Property ReportTechniqueCategory As Guid = Guid.Empty

    <DataMember>
    Public Property ReportTechniqueLevelModels As List(Of ReportTechniqueLevelModel) = New List(Of ReportTechniqueLevelModel)


#End Region

#Region "Properties Methods"

Public Overrides ReadOnly Property RecordTypeDsc() As String
Get
Return TechniqueDsc
End Get
End Property

Public Overrides ReadOnly Property RecordTypeTable() As String
Get
Return "tblReportTechnique"
End Get
End Property

Public Overrides ReadOnly Property RecordUniqueID() As Guid
Get
Return ReportTechnique
End Get
End Property

#End Region

#Region "Constructors"

Public Sub New()

Archive = False

End Sub

Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

Dim TableName As String = "tblReportTechnique"

' When this is True the name becomes tblReportTechniqueMaster, and that suffixed name also flows
' into the index name and the tblSyncTables rows.
If UseMasterDatabase Then TableName &= "Master"

Dim oReturn As New List(Of String)
Dim sb As Text.StringBuilder

sb = New Text.StringBuilder
sb.AppendLine("CREATE TABLE " & TableName & "(")
sb.AppendLine("  [ReportTechnique] [text]  Not NULL Primary Key, ")
sb.AppendLine("  [TechniqueDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ReportTechniqueCategory] [text]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

oReturn.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ReportTechniqueCategory On " & TableName & " (ReportTechniqueCategory)")

        oReturn.Add(sb.ToString)

        ' Deleting first means rerunning the script leaves a single tblSyncTables row for this
        ' table name.
        oReturn.Add("delete from tblSyncTables where TableName='" & TableName & "'")
oReturn.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

Return oReturn

End Function

#End Region

#Region "Functions"

Public Function AddReportTechniqueLevel() As ReportTechniqueLevelModel
Dim oReturn As New ReportTechniqueLevelModel

' The parent key is copied at creation time, so a later change to ReportTechnique does not reach
' levels that were already added.
oReturn.ReportTechnique = ReportTechnique

ReportTechniqueLevelModels.Add(oReturn)

Return oReturn

End Function

#End Region

End Class
