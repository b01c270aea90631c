''' <summary>
''' Describes message recipients for one pupil: the pupil's own details plus two numbered contacts,
''' each with a contact ID, a further GUID, an email and a mobile. All values are private fields
''' behind DataMember get/set properties, and setters store values exactly as given. The class holds
''' no logic for picking between the pupil and the contacts. Unlike the debtor models, strings here
''' start as Nothing rather than empty, and most IDs are nullable, so consumers need null checks
''' before using them.
''' </summary>
Public Class Diary_FindMessageRecipientsForPupilsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Owner is pre-filled with a fresh random GUID for each instance, so an unassigned Owner is
    ''' neither Guid.Empty nor shared between instances.
    ''' </summary>
    Private _Owner As Guid = Guid.NewGuid
    ''' <summary>
    ''' Nullable, so a row can carry no pupil ID at all; Nothing is the default.
    ''' </summary>
    Private _PupilID As Guid? = Nothing
    ''' <summary>
    ''' Adult and Contact2IncludeInCorrespondence are plain Booleans defaulting to False, so an
    ''' unset value reads the same as an explicit False.
    ''' </summary>
    Private _Adult As Boolean = False
    ''' <summary>
    ''' String fields start as Nothing, so calling a member such as Length or Trim on one that was
    ''' never assigned throws NullReferenceException.
    ''' </summary>
    Private _PupilFirstName As String = Nothing
    Private _PupilLastName As String = Nothing
    ''' <summary>
    ''' Only contact 1 has a relationship-type field and only contact 2 has the correspondence flag,
    ''' so the two contact groups are not symmetric.
    ''' </summary>
    Private _Contact1RelationshipType As String = Nothing
    Private _Contact2IncludeInCorrespondence As Boolean = False
    ''' <summary>
    ''' PupilZendevioID, Contact1ZendevioID and Contact2ZendevioID are nullable GUIDs kept separate
    ''' from the pupil and contact IDs; each may be Nothing independently.
    ''' </summary>
    Private _PupilZendevioID As Guid? = Nothing
    Private _PupilEmail As String = Nothing
    Private _PupilMobile As String = Nothing
    ''' <summary>
    ''' Contact1ContactID and Contact2ContactID are nullable, so a missing contact is Nothing rather
    ''' than Guid.Empty.
    ''' </summary>
    Private _Contact1ContactID As Guid? = Nothing
    ''' <summary>
    ''' FirstName and LastName carry no Pupil or Contact prefix, and the class does not tie them to
    ''' either, so their meaning depends on how the row is filled.
    ''' </summary>
    Private _FirstName As String = Nothing
    Private _LastName As String = Nothing
    Private _Contact1ZendevioID As Guid? = Nothing
    Private _Contact1Email As String = Nothing
    Private _Contact2ContactID As Guid? = Nothing
    Private _Contact2ZendevioID As Guid? = Nothing
    Private _Contact2Email As String = Nothing
    ''' <summary>
    ''' Mobile numbers are stored as strings, so formatting, leading zeros and plus signs are kept
    ''' as given.
    ''' </summary>
    Private _Contact1Mobile As String = Nothing
    Private _Contact2Mobile As String = Nothing

    <Runtime.Serialization.DataMember()> _
    Public Property Owner As Guid
        Get
            Return _Owner
        End Get
        Set(value As Guid)
            _Owner = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilID As Guid?
        Get
            Return _PupilID
        End Get
        Set(value As Guid?)
            _PupilID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Adult As Boolean
        Get
            Return _Adult
        End Get
        Set(value As Boolean)
            _Adult = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact1RelationshipType As String
        Get
            Return _Contact1RelationshipType
        End Get
        Set(value As String)
            _Contact1RelationshipType = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact2IncludeInCorrespondence As Boolean
        Get
            Return _Contact2IncludeInCorrespondence
        End Get
        Set(value As Boolean)
            _Contact2IncludeInCorrespondence = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilZendevioID As Guid?
        Get
            Return _PupilZendevioID
        End Get
        Set(value As Guid?)
            _PupilZendevioID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilEmail As String
        Get
            Return _PupilEmail
        End Get
        Set(value As String)
            _PupilEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilMobile As String
        Get
            Return _PupilMobile
        End Get
        Set(value As String)
            _PupilMobile = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact1ContactID As Guid?
        Get
            Return _Contact1ContactID
        End Get
        Set(value As Guid?)
            _Contact1ContactID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact1ZendevioID As Guid?
        Get
            Return _Contact1ZendevioID
        End Get
        Set(value As Guid?)
            _Contact1ZendevioID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact1Email As String
        Get
            Return _Contact1Email
        End Get
        Set(value As String)
            _Contact1Email = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact2ContactID As Guid?
        Get
            Return _Contact2ContactID
        End Get
        Set(value As Guid?)
            _Contact2ContactID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact2ZendevioID As Guid?
        Get
            Return _Contact2ZendevioID
        End Get
        Set(value As Guid?)
            _Contact2ZendevioID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact2Email As String
        Get
            Return _Contact2Email
        End Get
        Set(value As String)
            _Contact2Email = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact1Mobile As String
        Get
            Return _Contact1Mobile
        End Get
        Set(value As String)
            _Contact1Mobile = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Contact2Mobile As String
        Get
            Return _Contact2Mobile
        End Get
        Set(value As String)
            _Contact2Mobile = value
        End Set
    End Property

End Class
