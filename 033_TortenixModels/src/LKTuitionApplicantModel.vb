Imports Tortenix.Core

''' <summary>
''' Lookup row of TuitionApplicant as the data proxy's local table holds it; the field names match
''' syncTuitionApplicantModel.
''' </summary>
Public Class LKTuitionApplicantModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TuitionApplicant As Guid

    Public Property VenueContactID As Guid

    Public Property ActivityPlan As Guid?

    Public Property Notes As String

    Public Property HireRequired As Boolean

    Public Property HireID As Guid?

    Public Property CurrentLevel As String

    Public Property Activity As Guid

    Public Property TeacherID As Guid?

    Public Property Subsidy As Guid?

    Public Property DiscountDsc As String

    Public Property Discount As Decimal

    Public Property Narrative As String

    Public Property LeaveRequestNotificationDate As Date?

    Public Property Tags As String

    Public Property ActivityPlanType As String

    Public Property TransferedTo As Guid?

    Public Property TransferedFrom As Guid?

    Public Property AcademicYear As Guid?

    Public Property AcceptedDate As Date?

    Public Property ProgressedTo As Guid?

    Public Property ProgressedFrom As Guid?

    Public Property ProgressedNotification As Date?

    Public Property Term1InvoiceLineID As Guid?

    Public Property Term2InvoiceLineID As Guid?

    Public Property Term3InvoiceLineID As Guid?

    Public Property Term4InvoiceLineID As Guid?

    Public Property Term5InvoiceLineID As Guid?

    Public Property Term6InvoiceLineID As Guid?

    Public Property PupilSchoolClass As String

    Public Property Gender As Guid?

    Public Property PupilSchoolYear As String

    Public Property PupilDOB As Date?

    Public Property RemissionDsc As String

    Public Property RemissionType As String

    Public Property RemissionValue As Single?

    Public Property SubsidyDsc As String

    Public Property SubsidyType As String

    Public Property SubsidyValue As Single?

    Public Property ActivityPlanDsc As String

    Public Property VenueContactName As String

    Public Property ServiceTypeCategory As Byte

    Public Property DOB As Date?

    Public Property SchoolYearOffset As Integer?

    Public Property TeacherFirstName As String

    Public Property TeacherLastName As String

    Public Property ActivityRateDsc As String

    Public Property PupilDuration As Integer?

    Public Property ContactTimeEquiv As Single?

    Public Property BandTimeEquivType As Boolean?

    Public Property ContactTimeBand1Pupils As Integer?

    Public Property ContactTimeBand1Duration As Single?

    Public Property ContactTimeBand2Duration As Single?

    Public Property ActivityDsc As String

    Public Property Area As Guid?

    Public Property RequestedArea As Guid?

    Public Property ProspectusItem As Nullable(Of Guid)

    Public Property Title As String

    Public Property PriceDetail As String

    Public Property AdditionalInformationXML As String

    Public Property HireInformationForm As Nullable(Of Guid)

    Public Property HireInformationXML As String

    Public Property PupilID As Guid

    Public Property Booker As Nullable(Of Guid)

    Public Property ServiceType As Guid

    Public Property ApplicationDateTime As Date

    Public Property ApplicationRef As String

    Public Property Status As String

    Public Property InterestSource As Nullable(Of Guid)

    Public Property StartDate As Date

    Public Property FinishDate As Nullable(Of Date)

    Public Property LeaveReason As Nullable(Of Guid)

    Public Property Debtor As Nullable(Of Guid)

    Public Property InvoiceTransID As Nullable(Of Guid)

    Public Property AdditionalInformationForm As Nullable(Of Guid)

    Public Property FirstName As String

    Public Property LastName As String

    Public Property BlockAllCommunication As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TuitionApplicant
        End Get
    End Property

End Class
