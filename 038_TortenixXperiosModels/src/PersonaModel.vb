' Holds a persona record with a short and a full description, and builds the SQLite statements
' that create its table. The constructor gives it a new Guid key and empty descriptions. The
' overridden properties report that key, the short description and the base table name.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class PersonaModel
	Inherits RecordCardBaseModel

	<DataMember>
Public Property Persona() As Guid

	<DataMember>
Public Property PersonaDsc() As String

	<DataMember>
Public Property PersonaFullDsc() As String

	Public Sub New()
		Persona = Guid.NewGuid
		PersonaDsc = ""
		PersonaFullDsc = ""
		Archive = False
	End Sub


	''' <summary>
	''' Only the short PersonaDsc is reported here, and PersonaFullDsc is not used.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return PersonaDsc
		End Get
	End Property
	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblPersona"
		End Get
	End Property
	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return Persona
		End Get
	End Property

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim TableName As String = "tblPersona"

		' True yields "tblPersonaMaster".
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim SQL As New List(Of String)

		Dim SB As New StringBuilder
		SB.AppendLine("CREATE TABLE " & TableName & "(")
		SB.AppendLine("  [Persona] [text]  Not NULL Primary Key, ")
		SB.AppendLine("  [PersonaDsc] [nvarchar]  Not NULL, ")
		SB.AppendLine("  [PersonaFullDsc] [nvarchar]  Not NULL, ")
		SB.AppendLine("  [Archive] [bit]  Not NULL, ")
		SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		SQL.Add(SB.ToString)

		' Deleting first means that repeating these statements leaves one tblSyncTables row for
		' the table.
		SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
		SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


        Return SQL

    End Function
End Class
