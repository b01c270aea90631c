Imports Tortenix.Core

''' <summary>
''' Lookup row of Teacher as the data proxy's local table holds it; the field names match
''' syncTeacherModel.
''' </summary>
Public Class LKTeacherModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TeacherID As Guid

    Public Property DateStarted As DateTime?

    Public Property DateFinished As DateTime?

    Public Property PayReference As String

    Public Property DOB As DateTime?

    Public Property QualifiedTeacher As Boolean

    Public Property DfEENo As String

    Public Property TravelBase As String

    Public Property Area As Guid?

    Public Property Faculty As Guid?

    Public Property LineManager As Guid?

    Public Property TeacherQualification As String

    Public Property BioText As String

    Public Property VisionModerator As Boolean

    Public Property VisionAdministrator As Boolean

    Public Property DBSCheck As DateTime?

    Public Property DBSCheckSubmit As DateTime?

    Public Property DBSCheckRef As String

    Public Property DBSFormSentToContactDate As DateTime?

    Public Property DBSFormReturnedFromContactDate As DateTime?

    Public Property DBSCheckNotes As String

    Public Property EWCRegistrationExpires As DateTime?

    Public Property EWCRegistrationCategory As Integer

    Public Property SafeguardingTraining As DateTime?

    Public Property LastObservation As DateTime?

    Public Property NINumber As String

    Public Property JobRole As Guid?

    Public Property LastObservation1 As DateTime?

    Public Property SafeguardingNotes As String

    Public Property ObservationNotes As String

    Public Property PLIExpires As Date?

    Public Property PLINotes As String

    Public Property EmergencyContactName As String

    Public Property EmergencyContactTelNo As String

    Public Property EmergencyContactEmail As String

    Public Property Title As String

    Public Property FirstName As String

    Public Property LastName As String

    Public Property Email As String

    Public Property WorkEmail As String

    Public Property Mobile1 As String

    Public Property AddressLine1 As String

    Public Property AddressLine2 As String

    Public Property Town As String

    Public Property County As String

    Public Property PostCode As String

    Public Property ZendevioContactID As Guid?

    Public Property BlockAllCommunication As Boolean

    Public Property ContractBasis As Integer

    Public Property StdPayCode As String

    Public Property BackPayCode As String

    Public Property SickPayCode As String

    Public Property ExpensesCode As String

    Public Property TeacherContract As Guid?

    Public Property BOPAExpires As Date?

    Public Property BOPALocalAuthority As Guid?

    Public Property VisionLicenceAllocated As Boolean

    Public Property AppraiseLicenceAllocated As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherID
        End Get
    End Property

End Class
