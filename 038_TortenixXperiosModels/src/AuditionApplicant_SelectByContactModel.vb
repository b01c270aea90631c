''' <summary>
''' Holds one audition application row for a contact: the application's identifiers, status,
''' reference and timestamp, the audition it belongs to with its status, description and date span,
''' and display names joined in for the debtor, booker and pupil. Each value sits in a private field
''' behind a data-member property, so serialization goes through the accessors. Optional links are
''' nullable Guids, while the joined name fields are plain strings that default to empty.
''' </summary>
Public Class AuditionApplicant_SelectByContactModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' A fresh random identifier is assigned per instance, so loading code must overwrite it with
    ''' the stored value or each load yields a new, unmatched ID.
    ''' </summary>
    Private _AuditionApplicant As Guid = Guid.NewGuid()
    <Runtime.Serialization.DataMember()> _
    Public Property AuditionApplicant As Guid
        Get
            Return _AuditionApplicant
        End Get
        Set(ByVal value As Guid)
            _AuditionApplicant = value
        End Set
    End Property

    ''' <summary>
    ''' Pupil, debtor and booker links are nullable: Nothing means the application has no such
    ''' party, which is not the same as Guid.Empty, so callers should test HasValue rather than
    ''' compare to an empty Guid.
    ''' </summary>
    Private _PupilID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property PupilID As Guid?
        Get
            Return _PupilID
        End Get
        Set(ByVal value As Guid?)
            _PupilID = value
        End Set
    End Property

    Private _Debtor As Guid? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property Debtor As Guid?
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid?)
            _Debtor = value
        End Set
    End Property

    Private _Booker As Guid? = Nothing
    <Runtime.Serialization.DataMember()> _
    Public Property Booker As Guid?
        Get
            Return _Booker
        End Get
        Set(ByVal value As Guid?)
            _Booker = value
        End Set
    End Property

    ''' <summary>
    ''' Status is free text with no allowed values enforced here, and it defaults to an empty
    ''' string.
    ''' </summary>
    Private _Status As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property Status As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    ''' <summary>
    ''' Like StartDate and EndDate below, this defaults to DateTime.Now taken at construction in
    ''' local time, so an unset value cannot be told apart from a real timestamp.
    ''' </summary>
    Private _ApplicationDateTime As DateTime = DateTime.Now
    <Runtime.Serialization.DataMember()> _
    Public Property ApplicationDateTime As DateTime
        Get
            Return _ApplicationDateTime
        End Get
        Set(ByVal value As DateTime)
            _ApplicationDateTime = value
        End Set
    End Property

    Private _ApplicationRef As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property ApplicationRef As String
        Get
            Return _ApplicationRef
        End Get
        Set(ByVal value As String)
            _ApplicationRef = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the applicant's own ID, the audition reference starts as Guid.Empty, which marks it
    ''' as not yet linked rather than inventing a random audition.
    ''' </summary>
    Private _Audition As Guid = Guid.Empty
    <Runtime.Serialization.DataMember()> _
    Public Property Audition As Guid
        Get
            Return _Audition
        End Get
        Set(ByVal value As Guid)
            _Audition = value
        End Set
    End Property

    Private _AuditionStatus As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property AuditionStatus As String
        Get
            Return _AuditionStatus
        End Get
        Set(ByVal value As String)
            _AuditionStatus = value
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
    ''' Nothing here checks that StartDate falls on or before EndDate; both accept any value.
    ''' </summary>
    Private _StartDate As DateTime = DateTime.Now
    <Runtime.Serialization.DataMember()> _
    Public Property StartDate As DateTime
        Get
            Return _StartDate
        End Get
        Set(ByVal value As DateTime)
            _StartDate = value
        End Set
    End Property

    Private _EndDate As DateTime = DateTime.Now
    <Runtime.Serialization.DataMember()> _
    Public Property EndDate As DateTime
        Get
            Return _EndDate
        End Get
        Set(ByVal value As DateTime)
            _EndDate = value
        End Set
    End Property

    '- joins -----------------------------------------------------------------

    Private _DebtorTitle As String = ""
    ''' <summary>
    ''' The joined debtor fields default to empty strings even when Debtor is Nothing, so an empty
    ''' name does not show whether a debtor exists; check the Debtor property for that.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property DebtorTitle As String
        Get
            Return _DebtorTitle
        End Get
        Set(ByVal value As String)
            _DebtorTitle = value
        End Set
    End Property

    Private _DebtorFirstName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property DebtorFirstName As String
        Get
            Return _DebtorFirstName
        End Get
        Set(ByVal value As String)
            _DebtorFirstName = value
        End Set
    End Property

    Private _DebtorLastName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property DebtorLastName As String
        Get
            Return _DebtorLastName
        End Get
        Set(ByVal value As String)
            _DebtorLastName = value
        End Set
    End Property

    Private _DebtorContactName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property DebtorContactName As String
        Get
            Return _DebtorContactName
        End Get
        Set(ByVal value As String)
            _DebtorContactName = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a model whose debtor details were never loaded reads as a debtor that
    ''' is not an individual.
    ''' </summary>
    Private _DebtorIndividual As Boolean = False
    <Runtime.Serialization.DataMember()> _
    Public Property DebtorIndividual As Boolean
        Get
            Return _DebtorIndividual
        End Get
        Set(ByVal value As Boolean)
            _DebtorIndividual = value
        End Set
    End Property

    ''' <summary>
    ''' The booker name fields, like the pupil ones below, start empty and stay empty unless the
    ''' loading code sets them, whether or not Booker or PupilID has a value.
    ''' </summary>
    Private _BookerTitle As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property BookerTitle As String
        Get
            Return _BookerTitle
        End Get
        Set(ByVal value As String)
            _BookerTitle = value
        End Set
    End Property

    Private _BookerFirstName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property BookerFirstName As String
        Get
            Return _BookerFirstName
        End Get
        Set(ByVal value As String)
            _BookerFirstName = value
        End Set
    End Property

    Private _BookerLastName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property BookerLastName As String
        Get
            Return _BookerLastName
        End Get
        Set(ByVal value As String)
            _BookerLastName = value
        End Set
    End Property

    Private _PupilFirstName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(ByVal value As String)
            _PupilFirstName = value
        End Set
    End Property

    Private _PupilLastName As String = ""
    <Runtime.Serialization.DataMember()> _
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(ByVal value As String)
            _PupilLastName = value
        End Set
    End Property

End Class
