' Holds an SMS price tier, made up of a description, a number of texts, its price and an archive
' flag, and is serialisable through its DataMember properties. GetCreateSQLite returns the SQLite
' script for its table with no indexes, followed by the tblSyncTables delete and insert for that
' table name.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class SMSPriceModel
  Inherits ListBaseModel

  <DataMember()>
  Public Property SMSPrice As Guid = Guid.NewGuid

  <DataMember()>
  Public Property SMSPriceDsc As String = ""

  <DataMember()>
  Public Property NoOfTexts As Integer = 0

  <DataMember()>
  Public Property Price As Decimal = 0

  <DataMember()>
  Public Property Archive As Boolean = False

  ''' <summary>
  ''' Generates a list of SQL statements, which will be executed
  ''' in to create the initial database.
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim tableName As String = "tblSMSPrice"

    If UseMasterDatabase = True Then
      tableName &= "Master"
    End If

    Dim returnValue As New List(Of String)
    Dim sSQL As New System.Text.StringBuilder

    sSQL.AppendLine("CREATE TABLE " & tableName & "(")
    sSQL.AppendLine("  [SMSPrice] [text]  Not NULL Primary Key, ")
    sSQL.AppendLine("  [SMSPriceDsc] [nvarchar]  Not NULL, ")
    sSQL.AppendLine("  [NoOfTexts] [int]  Not NULL, ")
    ' SQLite has no fixed money or bit types; it accepts these declared names and stores values by
    ' type affinity, so Decimal and Boolean values are not held as native decimal or bit values.
    sSQL.AppendLine("  [Price] [money]  Not NULL, ")
    sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    returnValue.Add(sSQL.ToString)

    returnValue.Add("delete from tblSyncTables where TableName='" & tableName & "'")
    returnValue.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

    Return returnValue

  End Function

End Class
