' Describes one repair of a resource as a serializable list record and builds the SQLite
' statements that create its local table. The constructor gives every property a value that fits
' its column's NULL rule, so a new record can be written before any field is set. GetCreateSQLite
' returns statements to run in list order: the table, then its two indexes, then a refresh of this
' table's row in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class ResourceRepairModel
    Inherits ListBaseModel


    ''' <summary>
    ''' The ID of the record
    ''' </summary>
    <DataMember()>
    Public Property ResourceRepairID As Guid
    ''' <summary>
    ''' The resource being repaired
    ''' </summary>
    <DataMember()>
    Public Property ResourceID As Guid
    ''' <summary>
    ''' Repairer Who fixed the resource
    ''' </summary>
    <DataMember()>
    Public Property RepairerID As Guid?
    ''' <summary>
    ''' Date resource was sent to repair
    ''' </summary>
    <DataMember()>
    Public Property SentToRepair As Date
    ''' <summary>
    ''' Date resource was returned from repair
    ''' </summary>
    <DataMember()>
    Public Property ReturnedFromRepair As Date?
    ''' <summary>
    ''' Cost of repair
    ''' </summary>
    <DataMember()>
    Public Property CostOfRepair As Decimal
    ''' <summary>
    ''' Notes for repair
    ''' </summary>
    <DataMember()>
    Public Property Notes As String


    ''' <summary>
    ''' A new record gets a fresh key. ResourceID starts as Guid.Empty, so the caller must set it to
    ''' tie the repair to its resource. SentToRepair takes the local time at construction.
    ''' </summary>
    Public Sub New()
        ResourceRepairID = Guid.NewGuid
        ResourceID = Guid.Empty
        RepairerID = Nothing
        SentToRepair = Date.Now
        ReturnedFromRepair = Nothing
        CostOfRepair = 0
        Notes = ""

    End Sub
    ''' <summary>
    ''' When asked, the table name gets a Master suffix. For example, True yields
    ''' tblResourceRepairMaster and the index tblResourceRepairMaster_ResourceID, so both copies can
    ''' exist side by side.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim lTable = "tblResourceRepair"
        If UseMasterDatabase Then
            lTable += "Master"
        End If
        Dim lReturn As New List(Of String)
        Dim lSB As New StringBuilder()
        lSB.AppendLine("CREATE TABLE " & lTable & "(")
        lSB.AppendLine("  [ResourceRepairID] [text]  Not NULL Primary Key, ")
        lSB.AppendLine("  [ResourceID] [text]  Not NULL, ")
        lSB.AppendLine("  [RepairerID] [text]  NULL, ")
        lSB.AppendLine("  [SentToRepair] [datetime]  Not NULL, ")
        lSB.AppendLine("  [ReturnedFromRepair] [datetime]  NULL, ")
        lSB.AppendLine("  [CostOfRepair] [money]  Not NULL, ")
        lSB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        lSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        lSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lReturn.Add(lSB.ToString())

        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_RepairerID On " & lTable & " (RepairerID)")
        lReturn.Add(lSB.ToString())
        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceID On " & lTable & " (ResourceID)")
        lReturn.Add(lSB.ToString())


        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name,
        ' however often the script runs.
        lReturn.Add("delete from tblSyncTables where TableName='" & lTable & "'")
        lReturn.Add("Insert into tblSyncTables values ('" & lTable & "',1)")


        Return lReturn

    End Function

End Class
