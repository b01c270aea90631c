' Holds an extra item linked to an event by EventID, with a fee, a ledger Guid, an optional VAT
' Guid, and grouping, capacity and position numbers, as a serializable model, and builds the
' SQLite statements for its table. The constructor sets a new Guid key, empty strings, zero
' numbers and Guid.Empty references, which leaves VATCode as the only field holding Nothing. That
' matches VATCode being the only property-backed column that allows NULL. GetCreateSQLite returns,
' in run order, the table definition, three indexes on the Guid reference columns, and then the
' delete and insert that register the table in tblSyncTables.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class EventExtraModel
	Inherits ListBaseModel

#Region "Constructor"
	Sub New()
		MyBase.New()

		_EventExtra = Guid.NewGuid()

		_EventExtraDsc = ""
		_EventExtraInfo = ""
		' EventID and LedgerCode start as Guid.Empty rather than Nothing, because their types are
		' not nullable and their columns are Not NULL.
		_EventID = Guid.Empty
		_EventExtraTags = ""
		_EventExtraFee = 0
		_LedgerCode = Guid.Empty
		' VATCode is Guid? and starts as Nothing, which matches its NULL-allowed column.
		_VATCode = Nothing
		_SelectionGroup = 0
		_Capacity = 0
		_Position = 0
	End Sub

#End Region

#Region "Properties"

	<DataMember>
	Public Property EventExtra As Guid
		Get
			Return _EventExtra
		End Get
		Set(value As Guid)
			_EventExtra = value
		End Set
	End Property
	Private _EventExtra As Guid

	<DataMember>
	Public Property EventExtraDsc As String
		Get
			Return _EventExtraDsc
		End Get
		Set(value As String)
			_EventExtraDsc = value
		End Set
	End Property
	Private _EventExtraDsc As String

	<DataMember>
	Public Property EventExtraInfo As String
		Get
			Return _EventExtraInfo
		End Get
		Set(value As String)
			_EventExtraInfo = value
		End Set
	End Property
	Private _EventExtraInfo As String

	<DataMember>
	Public Property EventID As Guid
		Get
			Return _EventID
		End Get
		Set(value As Guid)
			_EventID = value
		End Set
	End Property
	Private _EventID As Guid

	<DataMember>
	Public Property EventExtraTags As String
		Get
			Return _EventExtraTags
		End Get
		Set(value As String)
			_EventExtraTags = value
		End Set
	End Property
	Private _EventExtraTags As String

	<DataMember>
	Public Property EventExtraFee As Decimal
		Get
			Return _EventExtraFee
		End Get
		Set(value As Decimal)
			_EventExtraFee = value
		End Set
	End Property
	Private _EventExtraFee As Decimal

	<DataMember>
	Public Property LedgerCode As Guid
		Get
			Return _LedgerCode
		End Get
		Set(value As Guid)
			_LedgerCode = value
		End Set
	End Property
	Private _LedgerCode As Guid

	<DataMember>
	Public Property VATCode As Guid?
		Get
			Return _VATCode
		End Get
		Set(value As Guid?)
			_VATCode = value
		End Set
	End Property
	Private _VATCode As Guid?

	<DataMember>
	Public Property SelectionGroup As Integer
		Get
			Return _SelectionGroup
		End Get
		Set(value As Integer)
			_SelectionGroup = value
		End Set
	End Property
	Private _SelectionGroup As Integer

	<DataMember>
	Public Property Capacity As Integer
		Get
			Return _Capacity
		End Get
		Set(value As Integer)
			_Capacity = value
		End Set
	End Property
	Private _Capacity As Integer

	<DataMember>
	Public Property Position As Integer
		Get
			Return _Position
		End Get
		Set(value As Integer)
			_Position = value
		End Set
	End Property
	Private _Position As Integer

#End Region

#Region "Create DB"
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim tableName As String = "tblEventExtra"
		' True gives tblEventExtraMaster, with the indexes tblEventExtraMaster_EventID,
		' tblEventExtraMaster_LedgerCode and tblEventExtraMaster_VATCode.
		If UseMasterDatabase Then
			tableName &= "Master"
		End If

		Dim result As New List(Of String)

		Dim sb As New Text.StringBuilder
		'Create Table
		sb.AppendLine("CREATE TABLE " & tableName & "(")
		sb.AppendLine("  [EventExtra] [text]  Not NULL Primary Key, ")
		sb.AppendLine("  [EventExtraDsc] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [EventExtraInfo] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [EventID] [text]  Not NULL, ")
		sb.AppendLine("  [EventExtraTags] [nvarchar]  Not NULL, ")
		' SQLite gives the declared type money NUMERIC affinity and nvarchar TEXT affinity through
		' its CHAR substring, so these type names only steer affinity and do not enforce a fixed
		' format.
		sb.AppendLine("  [EventExtraFee] [money]  Not NULL, ")
		sb.AppendLine("  [LedgerCode] [text]  Not NULL, ")
		' Apart from the two sync timestamps, this is the only column that accepts NULL, matching
		' the nullable VATCode property.
		sb.AppendLine("  [VATCode] [text]  NULL, ")
		sb.AppendLine("  [SelectionGroup] [int]  Not NULL, ")
		sb.AppendLine("  [Capacity] [int]  Not NULL, ")
		sb.AppendLine("  [Position] [int]  Not NULL, ")
		sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		result.Add(sb.ToString)

		sb = New Text.StringBuilder
		' Each index is a separate list entry, so callers run the statements one at a time in list
		' order, after the table has been created.
		sb.AppendLine("CREATE INDEX " & tableName & "_EventID On " & tableName & " (EventID)")
		result.Add(sb.ToString)

		sb = New Text.StringBuilder
		sb.AppendLine("CREATE INDEX " & tableName & "_LedgerCode On " & tableName & " (LedgerCode)")
		result.Add(sb.ToString)

		sb = New Text.StringBuilder
		sb.AppendLine("CREATE INDEX " & tableName & "_VATCode On " & tableName & " (VATCode)")
		result.Add(sb.ToString)

		'Add to Sync Table
		result.Add("delete from tblSyncTables where TableName='" & tableName & "'")
		result.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

		Return result
	End Function
#End Region


End Class
