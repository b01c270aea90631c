' Each record links an audition applicant to an audition time slot through two Guid references,
' under its own fresh Guid key. Both references start as Guid.Empty, and
' AuditionApplicantModel.AddAuditionApplicantTimeSlot fills only the applicant one.
' GetCreateSQLite creates the table with both references Not NULL and indexed, then registers it
' in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class AuditionApplicantTimeSlotModel : Inherits ListBaseModel

  ''' <summary>
  ''' Field: AuditionApplicantTimeSlot
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionApplicantTimeSlot As Guid = Guid.NewGuid
  ''' <summary>
  ''' Field: AuditionTimeSlot
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionTimeSlot As Guid = Guid.Empty
  ''' <summary>
  ''' Field: AuditionApplicant
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionApplicant As Guid = Guid.Empty

  ''' <summary>
  ''' Statements must run in list order. UseMasterDatabase yields names such as
  ''' "tblAuditionApplicantTimeSlotMaster_AuditionTimeSlot".
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblAuditionApplicantTimeSlot"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim Ret As New List(Of String)
    Dim SQL As New StringBuilder
    SQL.AppendLine("CREATE TABLE " & TableName & "(")
    SQL.AppendLine("  [AuditionApplicantTimeSlot] [text]  Not NULL Primary Key, ")
    SQL.AppendLine("  [AuditionTimeSlot] [text]  Not NULL, ")
    SQL.AppendLine("  [AuditionApplicant] [text]  Not NULL, ")
    SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AuditionTimeSlot On " & TableName & " (AuditionTimeSlot)")
    Ret.Add(SQL.ToString)

    ' Deleting first leaves exactly one tblSyncTables row for this table name, even when the
    ' script runs again.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return Ret
  End Function

End Class
