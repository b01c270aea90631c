' Defines two contact activity models with matching fields. syncContactActivityModel marks each
' property as a DataMember for data-contract serialization and has no interface.
' LKContactActivityModel implements the row interface through Archive and a read-only ID. Copying
' between them means matching the properties by name.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncContactActivityModel
    Inherits BaseModel
    <DataMember> Public Property ContactActivity As Guid
    <DataMember> Public Property Subject As String
    <DataMember> Public Property UserID As Guid
    <DataMember> Public Property DateStamp As Date
    ''' <summary>
    ''' ScheduledTime, Completed and CampaignStage are nullable, so they may be Nothing where the
    ''' other dates and keys always hold a value.
    ''' </summary>
    <DataMember> Public Property ScheduledTime As Date?
    <DataMember> Public Property Completed As Date?
    ''' <summary>
    ''' ContactActivityType and RetryNo are Byte, so they range from 0 to 255, and adding past 255
    ''' throws an OverflowException under VB's default checked arithmetic.
    ''' </summary>
    <DataMember> Public Property ContactActivityType As Byte
    <DataMember> Public Property CCMail As String
    <DataMember> Public Property BCCMail As String
    <DataMember> Public Property PlainContent As String
    <DataMember> Public Property HTMLContent As String
    <DataMember> Public Property SubstitutionTags As String
    <DataMember> Public Property FromAddress As String
    <DataMember> Public Property ProviderMessageID As String
    <DataMember> Public Property RetryNo As Byte
    <DataMember> Public Property CampaignStage As Guid?
    <DataMember> Public Property Archive As Boolean
End Class

Public Class LKContactActivityModel
    Inherits BaseModel
    Implements ILKRowBaseModel
    Public Property ContactActivity As System.Guid
    Public Property Subject As String
    Public Property UserID As System.Guid
    Public Property DateStamp As System.DateTime
    Public Property ScheduledTime As System.Nullable(Of System.DateTime)
    Public Property Completed As System.Nullable(Of System.DateTime)
    Public Property ContactActivityType As Byte
    Public Property CCMail As String
    Public Property BCCMail As String
    Public Property PlainContent As String
    Public Property HTMLContent As String
    Public Property SubstitutionTags As String
    Public Property FromAddress As String
    Public Property ProviderMessageID As String
    Public Property RetryNo As Byte
    Public Property CampaignStage As System.Nullable(Of System.Guid)
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID returns ContactActivity, so the row key and ID can never differ.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactActivity
        End Get
    End Property
End Class
