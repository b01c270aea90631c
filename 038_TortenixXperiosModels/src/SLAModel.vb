' Describes an SLA record as a serializable model and supplies the SQLite statements that build
' its table. GetCreateSQLite returns an ordered list: the CREATE TABLE, then three indexes, then a
' delete and an insert that register the table in tblSyncTables. The nested StatusEnum holds the
' one-letter codes stored in Status.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SLAModel
  Inherits ListBaseModel

  <DataMember>
  Public Property SLA As Guid = System.Guid.NewGuid
  <DataMember>
  Public Property ContactID As Guid = System.Guid.Empty
  <DataMember>
  Public Property AcademicYear As Guid = System.Guid.Empty
  <DataMember>
  Public Property AgreementDate As Date = Date.Now
  <DataMember>
  Public Property AgreementSigned As Date? = Nothing
  <DataMember>
  Public Property SignedBy As Guid? = Nothing
  <DataMember>
  Public Property PONumber As String = ""
  <DataMember>
  Public Property Status As String = StatusEnum.Pending
  <DataMember>
  Public Property LastEmailNotification As Date? = Nothing
  <DataMember>
  Public Property Archive As Boolean = False

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    ' The Master flag only renames things. With True, the table becomes tblSLAMaster, and so does
    ' every index name built from TableName, for example tblSLAMaster_ContactID.
    Dim TableName As String = "tblSLA"
    If UseMasterDatabase = True Then TableName &= "Master"

    'Create table
    Dim CreateSQLite As New List(Of String)
    Dim TableSQLite As New StringBuilder
    TableSQLite.AppendLine("CREATE TABLE " & TableName & "(")
    TableSQLite.AppendLine("  [SLA] [text]  Not NULL Primary Key, ")
    TableSQLite.AppendLine("  [ContactID] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [AcademicYear] [text]  Not NULL, ")
    TableSQLite.AppendLine("  [AgreementDate] [datetime]  Not NULL, ")
    TableSQLite.AppendLine("  [AgreementSigned] [datetime]  NULL, ")
    TableSQLite.AppendLine("  [SignedBy] [text]  NULL, ")
    TableSQLite.AppendLine("  [PONumber] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [Status] [nvarchar]  Not NULL, ")
    TableSQLite.AppendLine("  [LastEmailNotification] [datetime]  NULL, ")
    TableSQLite.AppendLine("  [Archive] [bit]  Not NULL, ")
    ' The last three columns have no matching property in this class; every GetCreateSQLite in
    ' these files ends its table with them.
    TableSQLite.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    TableSQLite.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    TableSQLite.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Create indexes
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
    CreateSQLite.Add(TableSQLite.ToString)
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
    CreateSQLite.Add(TableSQLite.ToString)
    TableSQLite = New StringBuilder
    TableSQLite.AppendLine("CREATE INDEX " & TableName & "_SignedBy On " & TableName & " (SignedBy)")
    CreateSQLite.Add(TableSQLite.ToString)

    'Import table
    CreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    CreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

    Return CreateSQLite
  End Function

#Region "Enums"
  Public Class StatusEnum
    Public Const Pending As String = "P"
    Public Const Released As String = "R"
  End Class
#End Region
End Class
