' Holds one payment schedule line, keyed by PaymentScheduleLine and pointing to its parent
' PaymentSchedule Guid. It carries due and schedule dates, an optional process date, a Decimal
' amount, and status and notes text. ILKRowBaseModel exposes the key as ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPaymentScheduleLineModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property PaymentScheduleLine As Guid
    <DataMember> Public Property PaymentSchedule As Guid
    <DataMember> Public Property DueDate As Date
    <DataMember> Public Property ScheduleDate As Date
    <DataMember> Public Property ProcessDate As Date?
    <DataMember> Public Property Amount As Decimal
    <DataMember> Public Property Status As String
    <DataMember> Public Property Notes As String
    ''' <summary>
    ''' Declared as Byte, so the attempt count can only hold values from 0 to 255.
    ''' </summary>
    <DataMember> Public Property Attempts As Byte
    <DataMember> Public Property NotificationEmailSent As Date?

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return PaymentScheduleLine
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
