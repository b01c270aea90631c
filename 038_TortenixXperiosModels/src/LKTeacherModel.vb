' Holds one teacher record as a flat set of fields behind pass-through properties, so it carries
' data and performs no logic of its own. Every public property except Archive and ID is marked
' DataMember. Each getter returns its backing field and each setter stores the value unchanged,
' with no validation, trimming or change notification. Nullable Date and Guid properties can hold
' Nothing for an unknown value, while the Boolean and Integer ones always hold a value. Through
' ILKRowBaseModel, code that handles rows generically reads the record's key via ID, which mirrors
' TeacherID, and its Archive flag.
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization

''' <summary>
''' Implements ILKRowBaseModel only through the Archive and ID properties at the end of the class;
''' every other member is plain data.
''' </summary>
Public Class LKTeacherModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Fields"
    ''' <summary>
    ''' Key of the teacher record; ID returns this value, so changing TeacherID also changes the
    ''' identity that ILKRowBaseModel callers see.
    ''' </summary>
    Private _TeacherID As Guid
    ''' <summary>
    ''' DateStarted and DateFinished are independent nullables; nothing here checks that the finish
    ''' follows the start, so a range with DateFinished earlier than DateStarted is stored as given.
    ''' </summary>
    Private _DateStarted As DateTime?
    Private _DateFinished As DateTime?
    Private _PayReference As String
    Private _DOB As DateTime?
    ''' <summary>
    ''' Boolean fields default to False on a new instance, so an unset QualifiedTeacher reads the
    ''' same as an explicit False.
    ''' </summary>
    Private _QualifiedTeacher As Boolean
    Private _DfEENo As String
    Private _TravelBase As String
    ''' <summary>
    ''' Area, Faculty, LineManager and JobRole hold references as Guid?; Nothing means no link,
    ''' which is distinct from every Guid value.
    ''' </summary>
    Private _Area As Guid?
    Private _Faculty As Guid?
    Private _LineManager As Guid?
    Private _TeacherQualification As String
    Private _BioText As String
    ''' <summary>
    ''' VisionModerator and VisionAdministrator are independent flags; both may be True at once,
    ''' since nothing ties them together.
    ''' </summary>
    Private _VisionModerator As Boolean
    Private _VisionAdministrator As Boolean
    ''' <summary>
    ''' The DBS fields are separate values with no order enforced between the submit, sent, returned
    ''' and check dates; each may be Nothing on its own.
    ''' </summary>
    Private _DBSCheck As DateTime?
    Private _DBSCheckSubmit As DateTime?
    Private _DBSCheckRef As String
    Private _DBSFormSentToContactDate As DateTime?
    Private _DBSFormReturnedFromContactDate As DateTime?
    Private _DBSCheckNotes As String
    Private _EWCRegistrationExpires As DateTime?
    ''' <summary>
    ''' Unlike the surrounding date fields this Integer is not nullable, so a new instance reports 0
    ''' and an unset category cannot be told apart from a stored 0.
    ''' </summary>
    Private _EWCRegistrationCategory As Integer
    Private _SafeguardingTraining As DateTime?
    Private _LastObservation As DateTime?
    Private _NINumber As String
    Private _JobRole As Guid?
    ''' <summary>
    ''' LastObservation1 is a separate field from LastObservation; writing one never updates the
    ''' other, so code reading observation dates must choose which it means.
    ''' </summary>
    Private _LastObservation1 As DateTime?
    Private _SafeguardingNotes As String
    Private _ObservationNotes As String
    ''' <summary>
    ''' Declared as Date? while its neighbours use DateTime?; in Visual Basic Date is the same type
    ''' as DateTime, so the two forms are interchangeable.
    ''' </summary>
    Private _PLIExpires As Date?
    Private _PLINotes As String
    Private _EmergencyContactName As String
    Private _EmergencyContactTelNo As String
    Private _EmergencyContactEmail As String
    Private _Title As String
    ''' <summary>
    ''' String fields start as Nothing rather than an empty string, and the setters accept Nothing,
    ''' so code that formats names or addresses must handle Nothing.
    ''' </summary>
    Private _FirstName As String
    Private _LastName As String
    Private _Email As String
    Private _WorkEmail As String
    Private _Mobile1 As String
    Private _AddressLine1 As String
    Private _AddressLine2 As String
    Private _Town As String
    Private _County As String
    Private _PostCode As String
    Private _ZendevioContactID As Guid?
    ''' <summary>
    ''' Stored flag only; nothing in this class consults it, so any blocking depends on whichever
    ''' code reads the property.
    ''' </summary>
    Private _BlockAllCommunication As Boolean
    ''' <summary>
    ''' Backing store for the interface-level Archive flag; defaults to False.
    ''' </summary>
    Private _Archive As Boolean

#End Region

#Region "Properties"
    ''' <summary>
    ''' DataMember, from System.Runtime.Serialization, marks this and each following data property
    ''' as a member of the data contract.
    ''' </summary>
    <DataMember()>
    Public Property TeacherID As Guid
        Get
            Return _TeacherID
        End Get
        Set(ByVal value As Guid)
            ' Setters across the class assign directly with no validation, conversion or change
            ' notification; whatever the caller passes is exactly what later reads return.
            _TeacherID = value
        End Set
    End Property

    <DataMember()>
    Public Property DateStarted As DateTime?
        Get
            Return _DateStarted
        End Get
        Set(ByVal value As DateTime?)
            _DateStarted = value
        End Set
    End Property

    <DataMember()>
    Public Property DateFinished As DateTime?
        Get
            Return _DateFinished
        End Get
        Set(ByVal value As DateTime?)
            _DateFinished = value
        End Set
    End Property

    <DataMember()>
    Public Property PayReference As String
        Get
            Return _PayReference
        End Get
        Set(ByVal value As String)
            _PayReference = value
        End Set
    End Property

    <DataMember()>
    Public Property DOB As DateTime?
        Get
            Return _DOB
        End Get
        Set(ByVal value As DateTime?)
            _DOB = value
        End Set
    End Property

    <DataMember()>
    Public Property QualifiedTeacher As Boolean
        Get
            Return _QualifiedTeacher
        End Get
        Set(ByVal value As Boolean)
            _QualifiedTeacher = value
        End Set
    End Property

    <DataMember()>
    Public Property DfEENo As String
        Get
            Return _DfEENo
        End Get
        Set(ByVal value As String)
            _DfEENo = value
        End Set
    End Property

    <DataMember()>
    Public Property TravelBase As String
        Get
            Return _TravelBase
        End Get
        Set(ByVal value As String)
            _TravelBase = value
        End Set
    End Property

    <DataMember()>
    Public Property Area As Guid?
        Get
            Return _Area
        End Get
        Set(ByVal value As Guid?)
            _Area = value
        End Set
    End Property

    <DataMember()>
    Public Property Faculty As Guid?
        Get
            Return _Faculty
        End Get
        Set(ByVal value As Guid?)
            _Faculty = value
        End Set
    End Property

    <DataMember()>
    Public Property LineManager As Guid?
        Get
            Return _LineManager
        End Get
        Set(ByVal value As Guid?)
            _LineManager = value
        End Set
    End Property

    <DataMember()>
    Public Property TeacherQualification As String
        Get
            Return _TeacherQualification
        End Get
        Set(ByVal value As String)
            _TeacherQualification = value
        End Set
    End Property

    <DataMember()>
    Public Property BioText As String
        Get
            Return _BioText
        End Get
        Set(ByVal value As String)
            _BioText = value
        End Set
    End Property

    <DataMember()>
    Public Property VisionModerator As Boolean
        Get
            Return _VisionModerator
        End Get
        Set(ByVal value As Boolean)
            _VisionModerator = value
        End Set
    End Property

    <DataMember()>
    Public Property VisionAdministrator As Boolean
        Get
            Return _VisionAdministrator
        End Get
        Set(ByVal value As Boolean)
            _VisionAdministrator = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSCheck As DateTime?
        Get
            Return _DBSCheck
        End Get
        Set(ByVal value As DateTime?)
            _DBSCheck = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSCheckSubmit As DateTime?
        Get
            Return _DBSCheckSubmit
        End Get
        Set(ByVal value As DateTime?)
            _DBSCheckSubmit = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSCheckRef As String
        Get
            Return _DBSCheckRef
        End Get
        Set(ByVal value As String)
            _DBSCheckRef = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSFormSentToContactDate As DateTime?
        Get
            Return _DBSFormSentToContactDate
        End Get
        Set(ByVal value As DateTime?)
            _DBSFormSentToContactDate = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSFormReturnedFromContactDate As DateTime?
        Get
            Return _DBSFormReturnedFromContactDate
        End Get
        Set(ByVal value As DateTime?)
            _DBSFormReturnedFromContactDate = value
        End Set
    End Property

    <DataMember()>
    Public Property DBSCheckNotes As String
        Get
            Return _DBSCheckNotes
        End Get
        Set(ByVal value As String)
            _DBSCheckNotes = value
        End Set
    End Property

    <DataMember()>
    Public Property EWCRegistrationExpires As DateTime?
        Get
            Return _EWCRegistrationExpires
        End Get
        Set(ByVal value As DateTime?)
            _EWCRegistrationExpires = value
        End Set
    End Property

    <DataMember()>
    Public Property EWCRegistrationCategory As Integer
        Get
            Return _EWCRegistrationCategory
        End Get
        Set(ByVal value As Integer)
            _EWCRegistrationCategory = value
        End Set
    End Property

    <DataMember()>
    Public Property SafeguardingTraining As DateTime?
        Get
            Return _SafeguardingTraining
        End Get
        Set(ByVal value As DateTime?)
            _SafeguardingTraining = value
        End Set
    End Property

    <DataMember()>
    Public Property LastObservation As DateTime?
        Get
            Return _LastObservation
        End Get
        Set(ByVal value As DateTime?)
            _LastObservation = value
        End Set
    End Property

    <DataMember()>
    Public Property NINumber As String
        Get
            Return _NINumber
        End Get
        Set(ByVal value As String)
            _NINumber = value
        End Set
    End Property

    <DataMember()>
    Public Property JobRole As Guid?
        Get
            Return _JobRole
        End Get
        Set(ByVal value As Guid?)
            _JobRole = value
        End Set
    End Property

    <DataMember()>
    Public Property LastObservation1 As DateTime?
        Get
            Return _LastObservation1
        End Get
        Set(ByVal value As DateTime?)
            _LastObservation1 = value
        End Set
    End Property

    <DataMember()>
    Public Property SafeguardingNotes As String
        Get
            Return _SafeguardingNotes
        End Get
        Set(ByVal value As String)
            _SafeguardingNotes = value
        End Set
    End Property

    <DataMember()>
    Public Property ObservationNotes As String
        Get
            Return _ObservationNotes
        End Get
        Set(ByVal value As String)
            _ObservationNotes = value
        End Set
    End Property

    <DataMember()>
    Public Property PLIExpires As Date?
        Get
            Return _PLIExpires
        End Get
        Set(ByVal value As Date?)
            _PLIExpires = value
        End Set
    End Property

    <DataMember()>
    Public Property PLINotes As String
        Get
            Return _PLINotes
        End Get
        Set(ByVal value As String)
            _PLINotes = value
        End Set
    End Property

    <DataMember()>
    Public Property EmergencyContactName As String
        Get
            Return _EmergencyContactName
        End Get
        Set(ByVal value As String)
            _EmergencyContactName = value
        End Set
    End Property

    <DataMember()>
    Public Property EmergencyContactTelNo As String
        Get
            Return _EmergencyContactTelNo
        End Get
        Set(ByVal value As String)
            _EmergencyContactTelNo = value
        End Set
    End Property

    <DataMember()>
    Public Property EmergencyContactEmail As String
        Get
            Return _EmergencyContactEmail
        End Get
        Set(ByVal value As String)
            _EmergencyContactEmail = value
        End Set
    End Property

    <DataMember()>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    <DataMember()>
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property

    <DataMember()>
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    <DataMember()>
    Public Property WorkEmail As String
        Get
            Return _WorkEmail
        End Get
        Set(ByVal value As String)
            _WorkEmail = value
        End Set
    End Property

    <DataMember()>
    Public Property Mobile1 As String
        Get
            Return _Mobile1
        End Get
        Set(ByVal value As String)
            _Mobile1 = value
        End Set
    End Property

    <DataMember()>
    Public Property AddressLine1 As String
        Get
            Return _AddressLine1
        End Get
        Set(ByVal value As String)
            _AddressLine1 = value
        End Set
    End Property

    <DataMember()>
    Public Property AddressLine2 As String
        Get
            Return _AddressLine2
        End Get
        Set(ByVal value As String)
            _AddressLine2 = value
        End Set
    End Property

    <DataMember()>
    Public Property Town As String
        Get
            Return _Town
        End Get
        Set(ByVal value As String)
            _Town = value
        End Set
    End Property

    <DataMember()>
    Public Property County As String
        Get
            Return _County
        End Get
        Set(ByVal value As String)
            _County = value
        End Set
    End Property

    <DataMember()>
    Public Property PostCode As String
        Get
            Return _PostCode
        End Get
        Set(ByVal value As String)
            _PostCode = value
        End Set
    End Property

    <DataMember()>
    Public Property ZendevioContactID As Guid?
        Get
            Return _ZendevioContactID
        End Get
        Set(ByVal value As Guid?)
            _ZendevioContactID = value
        End Set
    End Property

    <DataMember()>
    Public Property BlockAllCommunication As Boolean
        Get
            Return _BlockAllCommunication
        End Get
        Set(ByVal value As Boolean)
            _BlockAllCommunication = value
        End Set
    End Property

    ''' <summary>
    ''' Has no DataMember attribute, unlike the other data properties; it exists to satisfy
    ''' ILKRowBaseModel.Archive with a plain read-write flag.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
        Get
            Return _Archive
        End Get
        Set(ByVal value As Boolean)
            _Archive = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only alias that satisfies ILKRowBaseModel.ID; it has no setter or field of its own, so
    ''' it always equals TeacherID, and once TeacherID is set, ID returns that same Guid.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherID
        End Get
    End Property

#End Region

End Class
