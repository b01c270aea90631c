' Pairs a report technique Guid with a report level Guid under its own key. GetCreateSQLite
' returns statements to run in order: create the table, index each link column, then replace this
' table's row in tblSyncTables. When UseMasterDatabase is True, every name becomes
' tblReportTechniqueLevelMaster.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text
Public Class ReportTechniqueLevelModel
  Inherits ListBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportTechniqueLevel As Guid

  <DataMember>
  Public Property ReportTechnique As Guid

  <DataMember>
  Public Property ReportLevel As Guid
#End Region

#Region "Get Create Scripts"

  Public Sub New()
    Me.ReportTechniqueLevel = Guid.NewGuid
    ' Both links start as Guid.Empty, and the NOT NULL columns accept the empty Guid, so nothing
    ' in the table rejects an unset link.
    Me.ReportTechnique = Guid.Empty
    Me.ReportLevel = Guid.Empty
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportTechniqueLevel"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportTechniqueLevel] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ReportTechnique] [text]  Not NULL, ")
    sb.AppendLine("  [ReportLevel] [text]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    ' Separate single-column indexes let lookups run from either side: all levels for a technique,
    ' or all techniques that use a level.
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportLevel On " & _Table & " (ReportLevel)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportTechnique On " & _Table & " (ReportTechnique)")
    _CreateList.Add(sb.ToString)
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class
