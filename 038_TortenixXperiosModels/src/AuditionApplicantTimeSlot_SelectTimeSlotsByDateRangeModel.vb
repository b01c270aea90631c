''' <summary>
''' Holds one audition time slot row for listing: the slot's identifier, the audition description,
''' the start time, the duration and the applicant's first and last names. Each value sits in a
''' private field behind a property marked as a data member, so serialization goes through the
''' accessors, and nothing beyond storing and returning values happens here.
''' </summary>
Public Class AuditionApplicantTimeSlot_SelectTimeSlotsByDateRangeModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' A new instance gets a fresh random identifier until it is overwritten.
    ''' </summary>
    Private _AuditionApplicantTimeSlot As Guid = Guid.NewGuid()
    <Runtime.Serialization.DataMember()> _
    Public Property AuditionApplicantTimeSlot As Guid
        Get
            Return _AuditionApplicantTimeSlot
        End Get
        Set(ByVal value As Guid)
            _AuditionApplicantTimeSlot = value
        End Set
    End Property

    Private _AuditionDsc As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property AuditionDsc As String
        Get
            Return _AuditionDsc
        End Get
        Set(ByVal value As String)
            _AuditionDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the local time at construction, so an unset slot looks like a real current time
    ''' rather than a missing one.
    ''' </summary>
    Private _SlotTime As DateTime = DateTime.Now
    <Runtime.Serialization.DataMember()> _
    Public Property SlotTime As DateTime
        Get
            Return _SlotTime
        End Get
        Set(ByVal value As DateTime)
            _SlotTime = value
        End Set
    End Property

    Private _Duration As Integer = 0
    <Runtime.Serialization.DataMember()> _
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Set(ByVal value As Integer)
            _Duration = value
        End Set
    End Property

    Private _FirstName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    Private _LastName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property

End Class
