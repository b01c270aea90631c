' Records the level given to a report pupil for one technique, as three Guid links plus the
' record's own key. GetCreateSQLite returns an ordered list: create the table, build four indexes,
' then replace this table's row in tblSyncTables. When UseMasterDatabase is True, every statement
' targets tblReportPupilLevelMaster.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text
Public Class ReportPupilLevelModel
  Inherits ListBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportPupilLevel As Guid

  <DataMember>
  Public Property ReportPupil As Guid

  <DataMember>
  Public Property ReportTechnique As Guid

  <DataMember>
  Public Property ReportLevel As Guid
#End Region

#Region "Get Create Scripts"

  Public Sub New()
    Me.ReportPupilLevel = Guid.NewGuid
    ' The links start as Guid.Empty, which the NOT NULL text columns accept, so a row saved
    ' without setting them holds empty-Guid links instead of failing.
    Me.ReportPupil = Guid.Empty
    Me.ReportTechnique = Guid.Empty
    Me.ReportLevel = Guid.Empty
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportPupilLevel"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportPupilLevel] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ReportPupil] [text]  Not NULL, ")
    sb.AppendLine("  [ReportTechnique] [text]  Not NULL, ")
    sb.AppendLine("  [ReportLevel] [text]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportLevel On " & _Table & " (ReportLevel)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportPupil On " & _Table & " (ReportPupil)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportTechnique On " & _Table & " (ReportTechnique)")
    _CreateList.Add(sb.ToString)
    sb = New StringBuilder
    ' The two-column index serves queries that filter on a pupil and a technique together, such as
    ' finding the level recorded for one technique on one report.
    sb.AppendLine("CREATE INDEX " & _Table & "_ReportPupilReportTechnique On " & _Table & " (ReportPupil,ReportTechnique)")
    _CreateList.Add(sb.ToString)
    ' Registration matches the other create scripts: delete any tblSyncTables row for this table
    ' name, then insert one with the value 1.
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class
