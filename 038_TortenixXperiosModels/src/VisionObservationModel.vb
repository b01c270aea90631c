' Represents a vision observation as a record card that holds only a key and a description, and
' supplies the SQLite script for its table. The overrides give the base model the description, a
' fixed table name and the key.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionObservationModel
  Inherits RecordCardBaseModel

#Region "Constructors"

  Public Sub New()
    ' Each new observation gets its own Guid, and RecordUniqueID returns this same value.
    _VisionObservation = Guid.NewGuid
    _VisionObservationDsc = ""
    ' Archive is set through its property, and False matches the NOT NULL bit column.
    Archive = False
  End Sub

#End Region

#Region "Properties"

  <DataMember()>
  Public Property VisionObservation As Guid

  <DataMember()>
  Public Property VisionObservationDsc As String

#End Region

#Region "Overrides"

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return VisionObservationDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' Always returns the base name, even when the table was created with the Master suffix.
      Return "tblVisionObservation"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return VisionObservation
    End Get
  End Property

#End Region

#Region "Public Methods"

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String

    TableName = "tblVisionObservation"
    ' With True, the table becomes tblVisionObservationMaster.
    If UseMasterDatabase = True Then TableName &= "Master"

    Dim List As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [VisionObservation] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [VisionObservationDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    List.Add(sb.ToString)

    ' This table has no index besides its primary key, so registration follows the CREATE TABLE
    ' statement directly. The delete runs before the insert, so there is one row per name.
    List.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    List.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return List

  End Function

#End Region

End Class
