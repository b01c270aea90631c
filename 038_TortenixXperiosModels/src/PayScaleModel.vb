' Holds a pay scale record with its list of pay scale points, and builds the SQLite statements
' that create its table. The constructor gives each scale a new Guid key. The overridden
' properties expose that key, the description and the table name, and AddPayScalePoint ties each
' new point to the key.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class PayScaleModel
	Inherits RecordCardBaseModel

	<DataMember>
Public Property PayScale() As Guid

	<DataMember>
Public Property PayScaleDsc() As String

	<DataMember>
Public Property PayScalePointModels As List(Of PayScalePointModel)

	Public Sub New()
		PayScale = Guid.NewGuid
		PayScaleDsc = ""
		Archive = False
		PayScalePointModels = New List(Of PayScalePointModel)
	End Sub


	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return PayScaleDsc
		End Get
	End Property
	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblPayScale"
		End Get
	End Property
	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return PayScale
		End Get
	End Property

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim TableName As String = "tblPayScale"

		' With True the name becomes "tblPayScaleMaster", which both the CREATE TABLE and the
		' tblSyncTables statements use.
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim SQL As New List(Of String)

		Dim SB As New StringBuilder
		SB.AppendLine("CREATE TABLE " & TableName & "(")
		SB.AppendLine("  [PayScale] [text]  Not NULL Primary Key, ")
		SB.AppendLine("  [PayScaleDsc] [nvarchar]  Not NULL, ")
		SB.AppendLine("  [Archive] [bit]  Not NULL, ")
		SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		SQL.Add(SB.ToString)

		' Deleting before inserting keeps a single tblSyncTables row for this table if the
		' statements run again.
		SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
		SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


        Return SQL

    End Function
    ''' <summary>
    ''' Copies this scale's key into the new point, which would otherwise keep Guid.Empty, before
    ''' adding it to the list and returning it for the caller to fill in.
    ''' </summary>
    Public Function AddPayScalePoint() As PayScalePointModel
        Dim R = New PayScalePointModel
        R.PayScale = PayScale
        PayScalePointModels.Add(R)
        Return R
    End Function
End Class
