' Describes one piece of evidence tied to an event delegate as a serializable model, and supplies
' the SQLite statements that create its table. The constructor gives the record a fresh Guid key
' and fills every string with "", so a new instance carries no Nothing into any of the Not NULL
' columns the table declares. GetCreateSQLite is shared and returns its statements in the order
' they must run: the table, then the index, then the sync table rows.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class EventEvidenceModel
	Inherits ListBaseModel

#Region "Constructor"
	Sub New()
		MyBase.New()

		' Each new instance gets a distinct key, which the EventEvidence setter can replace.
		_EventEvidence = Guid.NewGuid()

		_EventDelegate = Guid.Empty
		_EventEvidenceDsc = ""

		_MediaType = ""

		_FileExtension = ""

		_LinkURL = ""

		' Uses local clock time at construction, not UTC.
		_DateEvidenceProvided = DateTime.Now
	End Sub

#End Region

#Region "Properties"


	<DataMember>
	Public Property EventEvidence As Guid
		Get
			Return _EventEvidence
		End Get
		Set(value As Guid)
			_EventEvidence = value
		End Set
	End Property
	Private _EventEvidence As Guid

	<DataMember>
	Public Property EventDelegate As Guid
		Get
			Return _EventDelegate
		End Get
		Set(value As Guid)
			_EventDelegate = value
		End Set
	End Property
	Private _EventDelegate As Guid

	<DataMember>
	Public Property EventEvidenceDsc As String
		Get
			Return _EventEvidenceDsc
		End Get
		Set(value As String)
			_EventEvidenceDsc = value
		End Set
	End Property
	Private _EventEvidenceDsc As String

	<DataMember>
	Public Property MediaType As String
		Get
			Return _MediaType
		End Get
		Set(value As String)
			_MediaType = value
		End Set
	End Property
	Private _MediaType As String

	<DataMember>
	Public Property FileExtension As String
		Get
			Return _FileExtension
		End Get
		Set(value As String)
			_FileExtension = value
		End Set
	End Property
	Private _FileExtension As String

	<DataMember>
	Public Property LinkURL As String
		Get
			Return _LinkURL
		End Get
		Set(value As String)
			_LinkURL = value
		End Set
	End Property
	Private _LinkURL As String

	<DataMember>
	Public Property DateEvidenceProvided As Date
		Get
			Return _DateEvidenceProvided
		End Get
		Set(value As Date)
			_DateEvidenceProvided = value
		End Set
	End Property
	Private _DateEvidenceProvided As Date

#End Region

#Region "Create DB"
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim tableName As String = "tblEventEvidence"
		' True gives tblEventEvidenceMaster with the index tblEventEvidenceMaster_EventDelegate,
		' and False gives tblEventEvidence.
		If UseMasterDatabase Then
			tableName &= "Master"
		End If

		Dim result As New List(Of String)

		Dim sb As New Text.StringBuilder
		'Create Table
		sb.AppendLine("CREATE TABLE " & tableName & "(")
		' Guids are stored as text. RecordDeleted, ModifiedDateTime and LastSyncDateTime below
		' have no property in this class.
		sb.AppendLine("  [EventEvidence] [text]  Not NULL Primary Key, ")
		sb.AppendLine("  [EventDelegate] [text]  Not NULL, ")
		sb.AppendLine("  [EventEvidenceDsc] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
		sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		result.Add(sb.ToString)

		sb = New Text.StringBuilder
		sb.AppendLine("CREATE INDEX " & tableName & "_EventDelegate On " & tableName & " (EventDelegate)")
		result.Add(sb.ToString)

		'Add to Sync Table
		result.Add("delete from tblSyncTables where TableName='" & tableName & "'")
		result.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

		Return result
	End Function
#End Region


End Class
