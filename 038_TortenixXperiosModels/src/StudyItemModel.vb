' Holds one cost item belonging to a study, with a type code and a link to a ledger code, and is
' serialisable through its DataMember properties. GetCreateSQLite returns the SQLite script for
' its table: the CREATE TABLE, indexes on LedgerCode and Study, then the tblSyncTables delete and
' insert, to be run in that order.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class StudyItemModel
  Inherits ListBaseModel

  <DataMember()>
  Public Property StudyItem As Guid = Guid.NewGuid

  <DataMember()>
  Public Property StudyItemDsc As String = ""

  <DataMember()>
  Public Property Study As Guid = Guid.Empty

  <DataMember()>
  Public Property Cost As Decimal = 0

  ''' <summary>
  ''' Stores the one-letter code from StudyItemTypeEnum, which is C for Core by default or E for
  ''' Elective, as plain text in the StudyItemType column.
  ''' </summary>
  <DataMember()>
  Public Property StudyItemType As String = StudyItemTypeEnum.Core

  <DataMember()>
  Public Property LedgerCode As Guid = Guid.Empty

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    ' When UseMasterDatabase is True, Master is appended, giving tblStudyItemMaster and index
    ' names such as tblStudyItemMaster_Study.
    Dim tableName As String = "tblStudyItem"

    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim returnValue As New List(Of String)
    Dim sSQL As New System.Text.StringBuilder

    sSQL.AppendLine("CREATE TABLE " & tableName & "(")
    sSQL.AppendLine("  [StudyItem] [text]  Not NULL Primary Key, ")
    sSQL.AppendLine("  [StudyItemDsc] [nvarchar]  Not NULL, ")
    sSQL.AppendLine("  [Study] [text]  Not NULL, ")
    sSQL.AppendLine("  [Cost] [money]  Not NULL, ")
    sSQL.AppendLine("  [StudyItemType] [nvarchar]  Not NULL, ")
    sSQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
    sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_LedgerCode On " & tableName & " (LedgerCode)")
    returnValue.Add(sSQL.ToString)
    sSQL = New System.Text.StringBuilder
    sSQL.AppendLine("CREATE INDEX " & tableName & "_Study On " & tableName & " (Study)")
    returnValue.Add(sSQL.ToString)

    returnValue.Add("delete from tblSyncTables where TableName='" & tableName & "'")
    returnValue.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

    Return returnValue
  End Function

  Public Class StudyItemTypeEnum

    Public Const Core As String = "C"
    Public Const Elective As String = "E"

  End Class

End Class
