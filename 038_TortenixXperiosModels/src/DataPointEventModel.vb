' Records a single occurrence against a data point: when it happened, which contact it concerns,
' an integer value and a free XML payload. GetCreateSQLite produces the table definition, indexes
' on ContactID and DataPoint, and the delete-then-insert pair that registers the table in
' tblSyncTables. UseMasterDatabase only switches the table name to its Master variant.
Imports System.Reflection.Emit
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core


Public Class DataPointEventModel
       Inherits ListBaseModel

       <DataMember>
       Public Property DataPointEvent As Guid = Guid.NewGuid

       ''' <summary>
       ''' Stays empty until set; DataPointModel.AddDataPointEvent fills it with the owning data
       ''' point's key.
       ''' </summary>
       <DataMember>
       Public Property DataPoint As Guid = Guid.Empty

       ''' <summary>
       ''' Defaults to the local clock time when the object is constructed, not the time the event
       ''' is saved.
       ''' </summary>
       <DataMember>
       Public Property DateTime As DateTime = DateTime.Now

       <DataMember>
       Public Property ContactID As Guid = Guid.Empty

       <DataMember>
       Public Property DataValue As Integer = 0

       ''' <summary>
       ''' Stored in a NOT NULL column, so the default is an empty string rather than Nothing.
       ''' </summary>
       <DataMember>
       Public Property DataXML As String = ""

       Public Sub New()
	End Sub

#Region "Static Functions (Database Table Create)"
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

		Dim TableName As String = "tblDataPointEvent"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim ReturnList As New List(Of String)()
		Dim SB As New StringBuilder()

           SB.AppendLine("CREATE TABLE " & TableName & "(")
           SB.AppendLine("  [DataPointEvent] [text]  Not NULL Primary Key, ")
           SB.AppendLine("  [DataPoint] [text]  Not NULL, ")
           SB.AppendLine("  [DateTime] [datetime]  Not NULL, ")
           SB.AppendLine("  [ContactID] [text]  Not NULL, ")
           SB.AppendLine("  [DataValue] [int]  Not NULL, ")
           SB.AppendLine("  [DataXML] [nvarchar]  Not NULL, ")
           SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
           SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
           SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
           ReturnList.Add(SB.ToString)


           SB = New StringBuilder()
           SB.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
           ReturnList.Add(SB.ToString)

           SB = New StringBuilder()
		SB.AppendLine("CREATE INDEX " & TableName & "_DataPoint On " & TableName & " (DataPoint)")
		ReturnList.Add(SB.ToString)

		ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
		ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

		Return ReturnList

	End Function
#End Region

End Class
