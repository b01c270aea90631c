' Records a response to one observation category, with a count of how many of its questions were
' answered, and supplies the SQLite script for its table. The constructor gives each response a
' new key and leaves both links unset. GetCreateSQLite returns the table, three indexes and the
' sync registration, in that order.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class VisionObservationCategoryResponseModel
  Inherits ListBaseModel

#Region "Constructors"

  Public Sub New()
    _VisionObservationCategoryResponse = Guid.NewGuid
    ' The category link is a plain Guid, so it starts as Guid.Empty, and its NOT NULL column needs
    ' a real category before a save.
    _VisionObservationCategory = Guid.Empty
    ' The section response link is a Guid? and starts null. It is the only link column in this
    ' table that allows NULL.
    _VisionObservationSectionResponse = Nothing
    ' The count is a Byte, so it stays within 0 to 255, as the tinyint column does.
    _NoOfQuestionsAnswered = 0

  End Sub

#End Region

#Region "Properties"

  <DataMember()>
  Public Property VisionObservationCategoryResponse As Guid

  <DataMember()>
  Public Property VisionObservationCategory As Guid

  <DataMember()>
  Public Property VisionObservationSectionResponse As Guid?

  <DataMember()>
  Public Property NoOfQuestionsAnswered As Byte

#End Region

#Region "Public Methods"

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String

    TableName = "tblVisionObservationCategoryResponse"
    If UseMasterDatabase = True Then TableName &= "Master"

    Dim List As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [VisionObservationCategoryResponse] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [VisionObservationCategory] [text]  Not NULL, ")
    sb.AppendLine("  [VisionObservationSectionResponse] [text]  NULL, ")
    sb.AppendLine("  [NoOfQuestionsAnswered] [tinyint]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationCategory On " & TableName & " (VisionObservationCategory)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSectionResponse On " & TableName & " (VisionObservationSectionResponse)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    ' The composite index leads with the section response, so SQLite can use it to find one
    ' category within one section response.
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSectionResponseVisionObservationCategory On " & TableName & " (VisionObservationSectionResponse,VisionObservationCategory)")
    List.Add(sb.ToString)

    ' The delete and insert come last and register the table after its indexes; running the script
    ' again leaves a single row for the name.
    List.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    List.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return List

  End Function

#End Region

End Class
