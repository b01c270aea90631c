' Holds a resource location, which is just a key and a description, and passes them to
' RecordCardBaseModel through overridden members. It also produces the SQLite statements that
' create its table and register it in tblSyncTables.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ResourceLocationModel
  Inherits RecordCardBaseModel

#Region "Properties"

  <DataMember()>
  Public Property ResourceLocation As Guid

  <DataMember()>
  Public Property ResourceLocationDsc As String

#End Region

#Region "Methods"

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return ResourceLocationDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblResourceLocation"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ResourceLocation
    End Get
  End Property

  Public Sub New()

    MyBase.New()

    ' Each new model gets a fresh key; the description starts empty because its column is Not
    ' NULL.
    ResourceLocation = System.Guid.NewGuid
    ResourceLocationDsc = ""
    Archive = False

  End Sub

  ''' <summary>
  ''' No indexes are built, so the list holds the table followed by the two registration statements.
  ''' UseMasterDatabase True targets tblResourceLocationMaster.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblResourceLocation"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim cbSQL As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [ResourceLocation] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ResourceLocationDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    cbSQL.Add(sb.ToString)

    ' Delete-then-insert keeps one row per table name if the script is run again.
    cbSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    cbSQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return cbSQL

  End Function

#End Region

End Class
