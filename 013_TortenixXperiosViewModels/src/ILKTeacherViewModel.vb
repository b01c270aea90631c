' Declares what a teacher view model exposes beyond ILKBaseViewModel: one writable LKTeacherModel
' property, followed by read-only teacher fields and then contact fields. Of the members declared
' here, only LKTeacherModel has a setter, so callers can change only that member through this
' interface.
Imports Tortenix.Xperios.Models
''' <summary>
''' Read-only contract over one teacher. Most dates are Date? and are Nothing when unrecorded,
''' so check HasValue before using them.
''' </summary>
Public Interface ILKTeacherViewModel
    Inherits ILKBaseViewModel


    ''' <summary>
    ''' The only member declared here with a setter, so callers holding this interface can replace
    ''' the model object through it.
    ''' </summary>
    Property LKTeacherModel As LKTeacherModel

    ReadOnly Property DateStarted As Date?
    ''' <summary>
    ''' Both dates are nullable, so a teacher can have a DateStarted value while DateFinished is
    ''' Nothing.
    ''' </summary>
    ReadOnly Property DateFinished As Date?
    ReadOnly Property PayReference As String
    ReadOnly Property DOB As Date?
    ''' <summary>
    ''' A plain Boolean rather than Boolean?, so it is always True or False and cannot be Nothing.
    ''' </summary>
    ReadOnly Property QualifiedTeacher As Boolean
    ReadOnly Property DfEENo As String
    ReadOnly Property TravelBase As String
    ''' <summary>
    ''' Area, Faculty and LineManager are Guid? identifiers rather than names, and each can be
    ''' Nothing.
    ''' </summary>
    ReadOnly Property Area As Guid?
    ReadOnly Property Faculty As Guid?
    ReadOnly Property LineManager As Guid?
    ReadOnly Property TeacherQualification As String
    ReadOnly Property BioText As String
    ReadOnly Property VisionModerator As Boolean
    ReadOnly Property VisionAdministrator As Boolean
    ReadOnly Property DBSCheck As Date?
    ReadOnly Property DBSCheckSubmit As Date?
    ReadOnly Property DBSCheckRef As String
    ReadOnly Property DBSFormSentToContactDate As Date?
    ReadOnly Property DBSFormReturnedFromContactDate As Date?
    ReadOnly Property DBSCheckNotes As String
    ReadOnly Property EWCRegistrationExpires As Date?
    ''' <summary>
    ''' A plain Integer rather than Integer?, so unlike the dates around it, it can never be
    ''' Nothing.
    ''' </summary>
    ReadOnly Property EWCRegistrationCategory As Integer
    ReadOnly Property SafeguardingTraining As Date?
    ReadOnly Property LastObservation As Date?
    ReadOnly Property NINumber As String
    ReadOnly Property JobRole As Guid?
    ''' <summary>
    ''' A separate member from LastObservation with the same type, and nothing here relates the two.
    ''' </summary>
    ReadOnly Property LastObservation1 As Date?
    ReadOnly Property SafeguardingNotes As String
    ReadOnly Property ObservationNotes As String
    ReadOnly Property PLIExpires As Date?
    ReadOnly Property PLINotes As String
    ReadOnly Property EmergencyContactName As String
    ReadOnly Property EmergencyContactTelNo As String
    ReadOnly Property EmergencyContactEmail As String

    ''' <summary>
    ''' From here on come the contact fields exposed alongside the teacher fields above. Mobile1
    ''' and ZendevioContactID repeat on ILKUserViewModel.
    ''' </summary>
    ReadOnly Property Title As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property Email As String
    ReadOnly Property WorkEmail As String
    ReadOnly Property Mobile1 As String
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property ZendevioContactID As Guid?
    ''' <summary>
    ''' A non-nullable Boolean, so it always has a value.
    ''' </summary>
    ReadOnly Property BlockAllCommunication As Boolean

End Interface
