' Holds one task row as a data model: each DataMember property carries a column value, and the
' ILKRowBaseModel members expose the row's archive flag and its key so it can be handled like the
' other row models.
Imports Tortenix.Xperios.Core
Imports System
Imports System.Runtime.Serialization


Public Class LKTaskItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember()>
    Public Property [TaskItem] As System.Guid

    <DataMember()>
    Public Property [RaisedByContactID] As System.Guid

    <DataMember()>
    Public Property [RaisedDate] As Date

    <DataMember()>
    Public Property [RelatesToContactID] As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property [CompletedByContactID] As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property [CompletedDate] As System.Nullable(Of Date)

    <DataMember()>
    Public Property [AssignedToContactID] As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property [TaskType] As Integer

    <DataMember()>
    Public Property [TaskDsc] As String

    <DataMember()>
    Public Property [Notes] As String


    ''' <summary>
    ''' Archive has no DataMember attribute, unlike the columns above, and exists to satisfy
    ''' ILKRowBaseModel.
    ''' </summary>
    Public Property [Archive] As Boolean Implements [ILKRowBaseModel].[Archive]


    Public ReadOnly Property [ID] As Guid Implements [ILKRowBaseModel].[ID]
        Get
            Return [TaskItem]
        End Get
    End Property
End Class
