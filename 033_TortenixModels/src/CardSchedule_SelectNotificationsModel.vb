' Holds two flat record shapes for card-schedule payment rows. Each is a ListBaseModel whose
' public properties are marked DataMember so they can travel through data-contract serialization.
' CardSchedule_SelectDuePaymentsModel keeps every value nullable, so a field that was never filled
' stays Nothing, while CardSchedule_SelectNotificationsModel gives most fields concrete defaults.
' Both share card, debtor and contact fields, but the notifications shape replaces DueDate and
' DateStamp with ScheduleDate, Status and Expires.
Imports System.Runtime.Serialization
Public Class CardSchedule_SelectDuePaymentsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"
    <DataMember()>
    Public Property CardSchedule As Guid?
    <DataMember()>
    Public Property CardScheduleLine As Guid?
    <DataMember()>
    Public Property Amount As Decimal?
    <DataMember()>
    Public Property CardTransRef As String
    <DataMember()>
    Public Property CustomerRef As String
    <DataMember()>
    Public Property Debtor As Guid?
    <DataMember()>
    Public Property Narrative As String
    <DataMember()>
    Public Property ServiceType As Guid?
    <DataMember()>
    Public Property SourceType As Integer?
    <DataMember()>
    Public Property DueDate As DateTime?
    <DataMember()>
    Public Property Attempts As Integer?
    <DataMember()>
    Public Property Last4Digits As String
    <DataMember()>
    Public Property InvoiceTransID As Guid?
    <DataMember()>
    Public Property DateStamp As DateTime?
    <DataMember()>
    Public Property DebtorTitle As String
    <DataMember()>
    Public Property DebtorFirstName As String
    <DataMember()>
    Public Property DebtorLastName As String
    <DataMember()>
    Public Property DebtorEmail As String
    <DataMember()>
    Public Property ReplyEmail As String
    <DataMember()>
    Public Property EnquiryTelNo As String
#End Region
End Class

Public Class CardSchedule_SelectNotificationsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' Guid.NewGuid runs on each construction, so every new instance starts with its own distinct
    ''' identifier rather than Guid.Empty like the other Guid fields here.
    ''' </summary>
    <DataMember()>
    Public Property CardSchedule As Guid = Guid.NewGuid
    <DataMember()>
    Public Property CardScheduleLine As Guid = Guid.Empty
    <DataMember()>
    Public Property Amount As Decimal = 0
    <DataMember()>
    Public Property CardTransRef As String = ""
    <DataMember()>
    Public Property CustomerRef As String = ""
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    <DataMember()>
    Public Property Narrative As String = ""
    <DataMember()>
    Public Property ServiceType As Guid = Guid.Empty
    <DataMember()>
    Public Property SourceType As Integer = 0
    ''' <summary>
    ''' Defaults to the local clock time at the moment the instance is constructed, not to a fixed
    ''' date.
    ''' </summary>
    <DataMember()>
    Public Property ScheduleDate As DateTime = DateTime.Now
    ''' <summary>
    ''' As a Byte this count is limited to 0 to 255, whereas the due-payments model carries Attempts
    ''' as Integer?.
    ''' </summary>
    <DataMember()>
    Public Property Attempts As Byte = 0
    <DataMember()>
    Public Property Last4Digits As String = ""
    <DataMember()>
    Public Property InvoiceTransID As Guid = Guid.Empty
    <DataMember()>
    Public Property Status As String = ""
    <DataMember()>
    Public Property Expires As String = ""
    <DataMember()>
    Public Property DebtorTitle As String = ""
    <DataMember()>
    Public Property DebtorFirstName As String = ""
    <DataMember()>
    Public Property DebtorLastName As String = ""
    <DataMember()>
    Public Property DebtorEmail As String = ""
    ''' <summary>
    ''' Unlike the other strings in this class, ReplyEmail and EnquiryTelNo have no initializer, so
    ''' they start as Nothing rather than an empty string.
    ''' </summary>
    <DataMember()>
    Public Property ReplyEmail As String
    <DataMember()>
    Public Property EnquiryTelNo As String
#End Region
End Class
