' Carries one tuition applicant row as a serializable data object. It adds to LKPupilActivityModel
' the applicant's activity, venue contact, teacher, discount, subsidy, remission, transfer and
' progression links, term invoice lines and pupil details. Every property is a plain auto-property
' with no validation or cross-checks, so callers can fill and read them in any order. The
' ILKRowBaseModel contract is met through Archive and a read-only ID that returns
' TuitionApplicant, so the row's identity follows that key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTuitionApplicantModel
    Inherits LKPupilActivityModel
    Implements ILKRowBaseModel

#Region "Properties"
    ''' <summary>
    ''' TuitionApplicant is the row's key, and ID reads it, so a row whose key was never set reports
    ''' Guid.Empty as its ID.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant As Guid

    ''' <summary>
    ''' VenueContactID and Activity are non-nullable Guids, unlike most links here, so an unset
    ''' value reads as Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember()>
    Public Property VenueContactID As Guid

    <DataMember()>
    Public Property ActivityPlan As Guid?

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property HireRequired As Boolean

    <DataMember()>
    Public Property HireID As Guid?

    <DataMember()>
    Public Property CurrentLevel As String

    <DataMember()>
    Public Property Activity As Guid

    <DataMember()>
    Public Property TeacherID As Guid?

    <DataMember()>
    Public Property Subsidy As Guid?

    <DataMember()>
    Public Property DiscountDsc As String

    ''' <summary>
    ''' Discount is a non-nullable Decimal that reads 0 when unset, while RemissionValue and
    ''' SubsidyValue are nullable Single values that can be Nothing.
    ''' </summary>
    <DataMember()>
    Public Property Discount As Decimal

    <DataMember()>
    Public Property Narrative As String

    <DataMember()>
    Public Property LeaveRequestNotificationDate As Date?

    <DataMember()>
    Public Property Tags As String

    <DataMember()>
    Public Property ActivityPlanType As String

    <DataMember()>
    Public Property TransferedTo As Guid?

    <DataMember()>
    Public Property TransferedFrom As Guid?

    <DataMember()>
    Public Property AcademicYear As Guid?

    <DataMember()>
    Public Property AcceptedDate As Date?

    <DataMember()>
    Public Property ProgressedTo As Guid?

    <DataMember()>
    Public Property ProgressedFrom As Guid?

    <DataMember()>
    Public Property ProgressedNotification As Date?

    ''' <summary>
    ''' The six term invoice line IDs are independent nullable values, so any of them can be Nothing
    ''' whatever the others hold.
    ''' </summary>
    <DataMember()>
    Public Property Term1InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term2InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term3InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term4InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term5InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term6InvoiceLineID As Guid?

    <DataMember()>
    Public Property PupilSchoolClass As String

    <DataMember()>
    Public Property Gender As Guid?

    <DataMember()>
    Public Property PupilSchoolYear As String

    <DataMember()>
    Public Property PupilDOB As Date?

    <DataMember()>
    Public Property RemissionDsc As String

    <DataMember()>
    Public Property RemissionType As String

    <DataMember()>
    Public Property RemissionValue As Single?

    <DataMember()>
    Public Property SubsidyDsc As String

    <DataMember()>
    Public Property SubsidyType As String

    <DataMember()>
    Public Property SubsidyValue As Single?

    <DataMember()>
    Public Property ActivityPlanDsc As String

    <DataMember()>
    Public Property VenueContactName As String

    ''' <summary>
    ''' Held as a Byte, so the category is limited to 0 through 255 and reads 0 when unset.
    ''' </summary>
    <DataMember()>
    Public Property ServiceTypeCategory As Byte

    ''' <summary>
    ''' DOB is kept apart from PupilDOB, and nothing here keeps the two in step.
    ''' </summary>
    <DataMember()>
    Public Property DOB As Date?

    <DataMember()>
    Public Property SchoolYearOffset As Integer?

    <DataMember()>
    Public Property TeacherFirstName As String

    <DataMember()>
    Public Property TeacherLastName As String

    <DataMember()>
    Public Property ActivityRateDsc As String

    <DataMember()>
    Public Property PupilDuration As Integer?

    <DataMember()>
    Public Property ContactTimeEquiv As Single?

    <DataMember()>
    Public Property BandTimeEquivType As Boolean?

    <DataMember()>
    Public Property ContactTimeBand1Pupils As Integer?

    <DataMember()>
    Public Property ContactTimeBand1Duration As Single?

    <DataMember()>
    Public Property ContactTimeBand2Duration As Single?

    <DataMember()>
    Public Property ActivityDsc As String

    <DataMember()>
    Public Property Area As Guid?

    <DataMember()>
    Public Property RequestedArea As Guid?

    ''' <summary>
    ''' Archive has no DataMember attribute, unlike the properties above, and it satisfies
    ''' ILKRowBaseModel.Archive.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no setter or field of its own, so changing the row's identity means assigning
    ''' TuitionApplicant.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TuitionApplicant
        End Get
    End Property
#End Region

End Class
