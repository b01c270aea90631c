' Carries the same card schedule line fields as LKCardScheduleLineModel, each tagged DataMember
' for serialization, but with no Archive flag and no ID alias. Links to its parent through
' CardSchedule, which matches syncCardScheduleModel.CardSchedule.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCardScheduleLineModel
    Inherits BaseModel

    <DataMember>
    Public Property CardScheduleLine As Guid
    ''' <summary>
    ''' Parent schedule key; lines that share this value belong to the same syncCardScheduleModel.
    ''' </summary>
    <DataMember>
    Public Property CardSchedule As Guid
    <DataMember>
    Public Property DueDate As DateTime
    <DataMember>
    Public Property ScheduleDate As DateTime
    <DataMember>
    Public Property ProcessDate As DateTime?
    <DataMember>
    Public Property Amount As Decimal
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property Notes As String
    ''' <summary>
    ''' Declared as Byte, so counts run from 0 to 255.
    ''' </summary>
    <DataMember>
    Public Property Attempts As Byte
    ''' <summary>
    ''' Each transaction and email link is nullable; an unset slot stays Nothing rather than
    ''' Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property CardTransaction1 As Guid?
    <DataMember>
    Public Property CardTransaction2 As Guid?
    <DataMember>
    Public Property CardTransaction3 As Guid?
    <DataMember>
    Public Property CardTransaction4 As Guid?
    <DataMember>
    Public Property CardTransactionManual As Guid?
    <DataMember>
    Public Property CardTransactionNoticeEmail As Guid?
    <DataMember>
    Public Property CardTransaction1FailedEmail As Guid?
    <DataMember>
    Public Property CardTransaction2FailedEmail As Guid?
    <DataMember>
    Public Property CardTransaction3FailedEmail As Guid?
    <DataMember>
    Public Property CardTransaction4FailedEmail As Guid?
    <DataMember>
    Public Property CardTransactionSuccessEmail As Guid?

End Class
