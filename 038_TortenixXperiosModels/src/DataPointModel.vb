' Defines a data point within a campaign, with an award value, a repeat flag and the events logged
' against it, plus the SQLite statements for its table. Events are kept in DataPointEventModels
' and created through AddDataPointEvent, which links each one back by key. The table created here
' has no column for that list; DataPointEventModel defines its own table, whose DataPoint column
' holds this key.
Imports System.Reflection.Emit
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core


Public Class DataPointModel
       Inherits RecordCardBaseModel

       <DataMember>
       Public Property DataPoint As Guid = Guid.NewGuid

       <DataMember>
       Public Property DataPointDsc As String = ""

       <DataMember>
       Public Property Campaign As Guid = Guid.Empty

       <DataMember>
       Public Property Award As Integer = 0

       <DataMember>
       Public Property RecordRepeats As Boolean = False

       ''' <summary>
       ''' Starts as an empty list rather than Nothing, so AddDataPointEvent can append to it
       ''' without a check.
       ''' </summary>
       <DataMember>
       Public Property DataPointEventModels As List(Of DataPointEventModel) = New List(Of DataPointEventModel)

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return DataPointDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblDataPoint"
		End Get
	End Property

       Public Overrides ReadOnly Property RecordUniqueID As Guid
           Get
               Return DataPoint
           End Get
       End Property


       Public Sub New()
           Me.Archive = False
       End Sub

       Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

           Dim TableName As String = "tblDataPoint"
           If UseMasterDatabase Then
               TableName &= "Master"
           End If

           Dim ReturnList As New List(Of String)()
           Dim SB As New StringBuilder()

           SB.AppendLine("CREATE TABLE " & TableName & "(")
           SB.AppendLine("  [DataPoint] [text]  Not NULL Primary Key, ")
           SB.AppendLine("  [DataPointDsc] [nvarchar]  Not NULL, ")
           SB.AppendLine("  [Campaign] [text]  Not NULL, ")
           SB.AppendLine("  [Award] [int]  Not NULL, ")
           SB.AppendLine("  [RecordRepeats] [bit]  Not NULL, ")
           SB.AppendLine("  [Archive] [bit]  Not NULL, ")
           SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
           SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
           SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
           ReturnList.Add(SB.ToString)


           SB = New StringBuilder()
           SB.AppendLine("CREATE INDEX " & TableName & "_Campaign On " & TableName & " (Campaign)")
           ReturnList.Add(SB.ToString)

           ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
           ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

           Return ReturnList

       End Function

       ''' <summary>
       ''' Copies the current DataPoint key into the new event. Because Guid is a value type,
       ''' changing DataPoint later does not update events already added. The event is appended
       ''' before it is returned, so the caller fills in its fields on the same instance the list
       ''' holds.
       ''' </summary>
       Public Function AddDataPointEvent() As DataPointEventModel

           Dim NewItem As New DataPointEventModel()
           NewItem.DataPoint = Me.DataPoint
           Me.DataPointEventModels.Add(NewItem)
           Return NewItem

       End Function

End Class
