' Describes one change for syncing, giving its kind, its table and its modification time.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoSyncItemMobile

    <DataMember> Public Property SyncType As String
    <DataMember> Public Property ModificationDate As Date
    <DataMember> Public Property TableName As String

    ''' <summary>
    ''' The Guid keys are nullable, while the Short number keys always carry a value and default to
    ''' zero.
    ''' </summary>
    <DataMember> Public Property RecordID As Guid?
    <DataMember> Public Property RecordSubID As Guid?
    <DataMember> Public Property RecordNo As Short
    <DataMember> Public Property RecordSubNo As Short

End Class
End Namespace
