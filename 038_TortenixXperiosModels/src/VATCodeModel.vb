' Describes a VAT code with its description, rate and reference, supplies the table name,
' description and key the base class asks for, and builds the SQLite statements for tblVATCode.
' Unlike the list models here, it creates no index beyond the primary key and registers with value
' 2 in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VATCodeModel
  Inherits RecordCardBaseModel

  <DataMember> Public Property VATCode As Guid = Guid.NewGuid
  <DataMember> Public Property VATCodeDsc As String = ""
  ''' <summary>
  ''' Decimal in .NET, but SQLite gives the declared [decimal] type NUMERIC affinity, so a stored
  ''' rate may come back as an integer or a real.
  ''' </summary>
  <DataMember> Public Property VATRate As Decimal = 0
  <DataMember> Public Property VATCodeRef As String = ""

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return VATCodeDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblVATCode"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return VATCode
    End Get
  End Property

  Public Sub New()
    ' Runs the base constructor first, then clears Archive, which the CREATE TABLE below stores as
    ' a NOT NULL column.
    MyBase.New
    Archive = False
  End Sub

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim l_Table As String = "tblVATCode"

    ' True yields tblVATCodeMaster for both the table and its sync registration.
    If UseMasterDatabase = True Then
      l_Table = l_Table & "Master"
    End If

    Dim l_List As New List(Of String)
    Dim sb As StringBuilder

    sb = New StringBuilder
    sb.AppendLine("CREATE TABLE " & l_Table & "(")
    sb.AppendLine("  [VATCode] [text]  Not NULL Primary Key, ")

    sb.AppendLine("  [VATCodeDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [VATRate] [decimal]  Not NULL, ")
    sb.AppendLine("  [VATCodeRef] [nvarchar]  Not NULL, ")

    sb.AppendLine("  [Archive] [bit]  Not NULL, ")

    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    l_List.Add(sb.ToString)

    l_List.Add("delete from tblSyncTables where TableName='" & l_Table & "'")
    l_List.Add("Insert into tblSyncTables values ('" & l_Table & "',2)")

    Return l_List

  End Function

End Class
