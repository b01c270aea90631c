' Stores an extra charged to an event delegate, with a cost, VAT code and notes, as a list entry.
' GetCreateSQLite creates the table, then indexes each of the three foreign-Guid columns. Its
' tblSyncTables registration uses the value 2, whereas the refund and error-log tables use 1.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class EventDelegateExtraModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Every new instance gets a new key; EventExtra, EventDelegate and VATCode start as Guid.Empty
    ''' until they are set.
    ''' </summary>
    <DataMember> Public Property EventDelegateExtra As Guid = Guid.NewGuid
    <DataMember> Public Property EventExtra As Guid = Guid.Empty
    <DataMember> Public Property EventDelegate As Guid = Guid.Empty
    <DataMember> Public Property Cost As Decimal = 0
    <DataMember> Public Property VATCode As Guid = Guid.Empty
    <DataMember> Public Property Notes As String = ""


    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Returns six statements in run order: the table, three single-column indexes, then a delete
    ''' followed by an insert on tblSyncTables. With UseMasterDatabase True every name gains the
    ''' suffix Master, for example tblEventDelegateExtraMaster_VATCode.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim SQLs As New List(Of String)

        Dim TableName = "tblEventDelegateExtra"
        If (UseMasterDatabase = True) Then TableName = TableName & "Master"

        Dim SB As StringBuilder

        SB = New StringBuilder

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [EventDelegateExtra] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [EventExtra] [text]  Not NULL, ")
        SB.AppendLine("  [EventDelegate] [text]  Not NULL, ")
        ' Cost is a Decimal in the model and a money column here; the column is Not NULL, matching
        ' the default of 0.
        SB.AppendLine("  [Cost] [money]  Not NULL, ")
        SB.AppendLine("  [VATCode] [text]  Not NULL, ")
        SB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_EventDelegate On " & TableName & " (EventDelegate)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_EventExtra On " & TableName & " (EventExtra)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        SQLs.Add(SB.ToString)
        SQLs.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLs.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        Return SQLs
    End Function
End Class
