' Declares a tuition applicant view-model contract that inherits ILKPupilActivityViewModel rather
' than ILKBaseViewModel directly. It pairs a settable LKTuitionApplicantModel with read-only
' applicant fields, followed by a second group of read-only descriptive values for the pupil,
' remission, subsidy, teacher and contact time. Many links are nullable Guids, so code reading
' them must check HasValue before using Value.
Imports Tortenix.Xperios.Models
Public Interface ILKTuitionApplicantViewModel
    Inherits ILKPupilActivityViewModel


    Property LKTuitionApplicantModel As LKTuitionApplicantModel

    ReadOnly Property VenueContactID As Guid
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property Notes As String
    ReadOnly Property HireRequired As Boolean
    ReadOnly Property HireID As Guid?
    ReadOnly Property CurrentLevel As String
    ReadOnly Property Activity As Guid
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property Subject As Guid?
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property Remission As Guid?
    ReadOnly Property Subsidy As Guid?
    ReadOnly Property DiscountDsc As String
    ReadOnly Property Discount As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property LeaveRequestNotificationDate As Date?
    ReadOnly Property Tags As String
    ReadOnly Property ActivityPlanType As String
    ReadOnly Property TransferedTo As Guid?
    ReadOnly Property TransferedFrom As Guid?
    ReadOnly Property AcademicYear As Guid?
    ReadOnly Property AcceptedDate As Date?
    ReadOnly Property ProgressedTo As Guid?
    ReadOnly Property ProgressedFrom As Guid?
    ReadOnly Property ProgressedNotification As Date?
    ''' <summary>
    ''' Six parallel nullable slots, one per term number. Each may be Nothing independently, so a
    ''' caller scanning them must check all six rather than stop at the first empty one.
    ''' </summary>
    ReadOnly Property Term1InvoiceLineID As Guid?
    ReadOnly Property Term2InvoiceLineID As Guid?
    ReadOnly Property Term3InvoiceLineID As Guid?
    ReadOnly Property Term4InvoiceLineID As Guid?
    ReadOnly Property Term5InvoiceLineID As Guid?
    ReadOnly Property Term6InvoiceLineID As Guid?

    ReadOnly Property PupilSchoolClass As String
    ReadOnly Property Gender As Guid?
    ReadOnly Property PupilSchoolYear As String
    ReadOnly Property PupilDOB As Date?
    ReadOnly Property RemissionDsc As String
    ReadOnly Property RemissionType As String
    ''' <summary>
    ''' RemissionValue and SubsidyValue are Single, so a value such as 0.1 is held only
    ''' approximately.
    ''' </summary>
    ReadOnly Property RemissionValue As Single
    ReadOnly Property SubsidyDsc As String
    ReadOnly Property SubsidyType As String
    ReadOnly Property SubsidyValue As Single
    ReadOnly Property ActivityPlanDsc As String
    ReadOnly Property VenueContactName As String
    ReadOnly Property ServiceTypeCategory As Byte
    ''' <summary>
    ''' Square brackets make an escaped identifier. The property's name is still DOB, a member
    ''' separate from PupilDOB above.
    ''' </summary>
    ReadOnly Property [DOB] As Date?
    ReadOnly Property SchoolYearOffset As Integer
    ReadOnly Property TeacherFirstName As String
    ReadOnly Property TeacherLastName As String
    ReadOnly Property ActivityRateDsc As String
    ReadOnly Property PupilDuration As Integer
    ReadOnly Property ContactTimeEquiv As Single
    ReadOnly Property BandTimeEquivType As Boolean
    ReadOnly Property ContactTimeBand1Pupils As Integer
    ReadOnly Property ContactTimeBand1Duration As Single
    ReadOnly Property ContactTimeBand2Duration As Single
    ReadOnly Property ActivityDsc As String
    ReadOnly Property Area As Guid?
    ReadOnly Property RequestedArea As Guid?

End Interface
