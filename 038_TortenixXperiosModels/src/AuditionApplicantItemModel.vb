' Each list item links an audition applicant to an audition item. It holds optional Guid
' references (genre, subject, exam board, grades, learning duration), an exam year and two
' free-text fields. A new item gets a fresh Guid key, but both parent links start as Guid.Empty
' until set, for example by AuditionApplicantModel.AddAuditionApplicantItem. GetCreateSQLite
' mirrors the properties in a SQLite table: non-nullable Guids become Not NULL text columns and
' Guid? properties become nullable ones. It then adds one index per reference column and registers
' the table in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class AuditionApplicantItemModel : Inherits ListBaseModel

  ''' <summary>
  ''' Field: AuditionApplicantItem
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionApplicantItem As Guid = Guid.NewGuid

  ''' <summary>
  ''' Field: AuditionApplicant
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionApplicant As Guid = Guid.Empty
  ''' <summary>
  ''' Field: AuditionItem
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property AuditionItem As Guid = Guid.Empty
  ''' <summary>
  ''' Field: Genre
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property Genre As Guid? = Nothing
  ''' <summary>
  ''' Field: Subject
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property Subject As Guid? = Nothing
  ''' <summary>
  ''' Field: ExamBoard
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property ExamBoard As Guid? = Nothing
  ''' <summary>
  ''' Field: ExamBoardGrade
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property ExamBoardGrade As Guid? = Nothing
  ''' <summary>
  ''' Field: ExamBoardGradeCurrentEstimate
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property ExamBoardGradeCurrentEstimate As Guid? = Nothing
  ''' <summary>
  ''' Field: ExamYear
  ''' </summary>
  ''' <value>int</value>
  <DataMember()> Public Property ExamYear As Integer = 0
  ''' <summary>
  ''' Field: LearningDuration
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property LearningDuration As Guid? = Nothing
  ''' <summary>
  ''' Field: CurrentlyLearningAt
  ''' </summary>
  ''' <value>nvarchar(100)</value>
  <DataMember()> Public Property CurrentlyLearningAt As String = ""
  ''' <summary>
  ''' Field: CurrentTeacherName
  ''' </summary>
  ''' <value>nvarchar(100)</value>
  <DataMember()> Public Property CurrentTeacherName As String = ""

  ''' <summary>
  ''' Returns statements to run in list order, because every CREATE INDEX refers to the table made
  ''' by the first one. UseMasterDatabase turns the name into "tblAuditionApplicantItemMaster".
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblAuditionApplicantItem"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim Ret As New List(Of String)
    Dim SQL As New StringBuilder
    SQL.AppendLine("CREATE TABLE " & TableName & "(")
    ' Guid values are stored as text. Keys and references therefore compare as strings in SQLite,
    ' so their textual form must match wherever they are joined.
    SQL.AppendLine("  [AuditionApplicantItem] [text]  Not NULL Primary Key, ")
    SQL.AppendLine("  [AuditionApplicant] [text]  Not NULL, ")
    SQL.AppendLine("  [AuditionItem] [text]  Not NULL, ")
    ' These nullable columns match the Guid? properties, which stay Nothing until a value is
    ' chosen, so an unset genre is written as NULL rather than as Guid.Empty.
    SQL.AppendLine("  [Genre] [text]  NULL, ")
    SQL.AppendLine("  [Subject] [text]  NULL, ")
    SQL.AppendLine("  [ExamBoard] [text]  NULL, ")
    SQL.AppendLine("  [ExamBoardGrade] [text]  NULL, ")
    SQL.AppendLine("  [ExamBoardGradeCurrentEstimate] [text]  NULL, ")
    ' ExamYear defaults to 0, so an item whose year was never set writes 0 into this Not NULL
    ' column.
    SQL.AppendLine("  [ExamYear] [int]  Not NULL, ")
    SQL.AppendLine("  [LearningDuration] [text]  NULL, ")
    ' Both text properties default to "", so a new item satisfies these Not NULL columns with
    ' empty strings.
    SQL.AppendLine("  [CurrentlyLearningAt] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [CurrentTeacherName] [nvarchar]  Not NULL, ")
    ' These three bookkeeping columns have no property declared in this class, yet every table
    ' script in these files ends with them.
    SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SQL.ToString)

    ' Each index is built in a fresh StringBuilder and added as its own statement. Names take the
    ' form TableName_Column, for example "tblAuditionApplicantItemMaster_Genre". SQLite index
    ' names are unique across the whole database, so prefixing with the table name keeps master
    ' and normal tables from clashing.
    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AuditionItem On " & TableName & " (AuditionItem)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_ExamBoard On " & TableName & " (ExamBoard)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_ExamBoardGrade On " & TableName & " (ExamBoardGrade)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_ExamBoardGradeCurrentEstimate On " & TableName & " (ExamBoardGradeCurrentEstimate)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Genre On " & TableName & " (Genre)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_LearningDuration On " & TableName & " (LearningDuration)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
    Ret.Add(SQL.ToString)

    ' As in the other scripts, delete then insert leaves a single tblSyncTables row for this table
    ' name. Unlike the applicant table, this one is registered with 1.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return Ret
  End Function

End Class
