' Holds the settings of one consultation event: its date range, an optional contact window, slot
' and gap lengths, and several flags and codes. ID returns ConsultationEvent for ILKRowBaseModel,
' and Archive and ID are the only properties without a DataMember attribute.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

Public Class LKConsultationEventModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()> Public Property ConsultationEvent() As Guid

    <DataMember()> Public Property ConsultationEventDsc() As String

    ''' <summary>
    ''' The brackets escape the identifier, and callers still use the name Virtual.
    ''' </summary>
    <DataMember()> Public Property [Virtual]() As Boolean

    <DataMember()> Public Property FromDate() As Date

    <DataMember()> Public Property ToDate() As Date

    <DataMember()> Public Property AcademicYear() As Guid?

    <DataMember()> Public Property ContactFrom() As Date?

    <DataMember()> Public Property ContactTo() As Date?

    ''' <summary>
    ''' TimeSlotDuration and GapDuration are plain Integers, and this class enforces no unit or
    ''' range on them.
    ''' </summary>
    <DataMember()> Public Property TimeSlotDuration() As Integer

    <DataMember()> Public Property GapDuration() As Integer

    <DataMember()> Public Property ConsultationOpen() As Boolean

    <DataMember()> Public Property FilterType() As Byte

    <DataMember()> Public Property AutomaticTermination() As Boolean

    <DataMember()> Public Property NotificationFrequency() As Byte

    <DataMember()> Public Property ServiceType() As String

    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the ConsultationEvent
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ConsultationEvent
        End Get
    End Property

End Class
