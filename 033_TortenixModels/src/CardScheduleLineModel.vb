Imports System.Runtime.Serialization

''' <summary>
''' One CardScheduleLine record as the server sends it; the fields match syncCardScheduleLineModel and
''' LKCardScheduleLineModel.
''' </summary>
Public Class CardScheduleLineModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property CardScheduleLine As Guid

    <DataMember()>
    Public Property CardSchedule As Guid

    <DataMember()>
    Public Property DueDate As DateTime

    <DataMember()>
    Public Property ScheduleDate As DateTime

    <DataMember()>
    Public Property ProcessDate As DateTime?

    <DataMember()>
    Public Property Amount As Decimal

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property Attempts As Byte

    <DataMember()>
    Public Property CardTransaction1 As Guid?

    <DataMember()>
    Public Property CardTransaction2 As Guid?

    <DataMember()>
    Public Property CardTransaction3 As Guid?

    <DataMember()>
    Public Property CardTransaction4 As Guid?

    <DataMember()>
    Public Property CardTransactionManual As Guid?

    <DataMember()>
    Public Property CardTransactionNoticeEmail As Guid?

    <DataMember()>
    Public Property CardTransaction1FailedEmail As Guid?

    <DataMember()>
    Public Property CardTransaction2FailedEmail As Guid?

    <DataMember()>
    Public Property CardTransaction3FailedEmail As Guid?

    <DataMember()>
    Public Property CardTransaction4FailedEmail As Guid?

    <DataMember()>
    Public Property CardTransactionSuccessEmail As Guid?

    <DataMember()>
    Public Property Archive As Boolean

End Class
