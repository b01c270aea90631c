' Holds a flat set of values with no behaviour beyond storing them: Guid keys (some required, some
' optional), text such as debtor and business contact details, school-year numbers, academic-year
' dates, a byte category and Boolean progression flags. Each backing field has a property that
' passes its value through unchanged, and each property is marked DataMember for data contract
' serialization. The constructor sits after the properties and sets every default;
' TuitionApplicant alone gets a freshly generated Guid.
Imports System.Runtime.Serialization

Public Class ActivityPlan_ProgressPupilsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Property Declarations"

    ''' <summary>
    ''' This is the only field seeded with Guid.NewGuid, so two instances created by New carry
    ''' different values here until the setter overwrites one.
    ''' </summary>
    Private _TuitionApplicant As Guid
    <DataMember()>
    Public Property TuitionApplicant As Guid
        Get
            Return Me._TuitionApplicant
        End Get
        Set(ByVal value As Guid)
            Me._TuitionApplicant = value
        End Set
    End Property

    ''' <summary>
    ''' Declared as Guid rather than Guid?, so unlike PupilID it has no HasValue test and always
    ''' holds some Guid, starting at Guid.Empty.
    ''' </summary>
    Private _ActivityPlanYear As Guid
    <DataMember()>
    Public Property ActivityPlanYear As Guid
        Get
            Return Me._ActivityPlanYear
        End Get
        Set(ByVal value As Guid)
            Me._ActivityPlanYear = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable. When it holds Nothing, HasValue is False, and reading Value in that state throws
    ''' InvalidOperationException.
    ''' </summary>
    Private _PupilID As Guid?
    <DataMember()>
    Public Property PupilID As Guid?
        Get
            Return Me._PupilID
        End Get
        Set(ByVal value As Guid?)
            Me._PupilID = value
        End Set
    End Property

    Private _Debtor As Guid?
    <DataMember()>
    Public Property Debtor As Guid?
        Get
            Return Me._Debtor
        End Get
        Set(ByVal value As Guid?)
            Me._Debtor = value
        End Set
    End Property

    Private _FirstName As String
    <DataMember()>
    Public Property FirstName As String
        Get
            Return Me._FirstName
        End Get
        Set(ByVal value As String)
            Me._FirstName = value
        End Set
    End Property

    Private _ActivityDsc As String
    <DataMember()>
    Public Property ActivityDsc As String
        Get
            Return Me._ActivityDsc
        End Get
        Set(ByVal value As String)
            Me._ActivityDsc = value
        End Set
    End Property

    Private _VenueID As Guid?
    <DataMember()>
    Public Property VenueID As Guid?
        Get
            Return Me._VenueID
        End Get
        Set(ByVal value As Guid?)
            Me._VenueID = value
        End Set
    End Property

    Private _ContactName As String
    <DataMember()>
    Public Property ContactName As String
        Get
            Return Me._ContactName
        End Get
        Set(ByVal value As String)
            Me._ContactName = value
        End Set
    End Property

    ''' <summary>
    ''' The debtor's name is stored in three parts, and no combined form is built here, so any
    ''' display string joins DebtorTitle, DebtorFirstName and DebtorLastName itself.
    ''' </summary>
    Private _DebtorTitle As String
    <DataMember()>
    Public Property DebtorTitle As String
        Get
            Return Me._DebtorTitle
        End Get
        Set(ByVal value As String)
            Me._DebtorTitle = value
        End Set
    End Property

    Private _DebtorFirstName As String
    <DataMember()>
    Public Property DebtorFirstName As String
        Get
            Return Me._DebtorFirstName
        End Get
        Set(ByVal value As String)
            Me._DebtorFirstName = value
        End Set
    End Property

    Private _DebtorLastName As String
    <DataMember()>
    Public Property DebtorLastName As String
        Get
            Return Me._DebtorLastName
        End Get
        Set(ByVal value As String)
            Me._DebtorLastName = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given with no format check, so the empty default reaches callers unchanged if it
    ''' is never set.
    ''' </summary>
    Private _DebtorEmail As String
    <DataMember()>
    Public Property DebtorEmail As String
        Get
            Return Me._DebtorEmail
        End Get
        Set(ByVal value As String)
            Me._DebtorEmail = value
        End Set
    End Property

    Private _ProgressActivitiesAutomatically As Boolean
    <DataMember()>
    Public Property ProgressActivitiesAutomatically As Boolean
        Get
            Return Me._ProgressActivitiesAutomatically
        End Get
        Set(ByVal Value As Boolean)
            Me._ProgressActivitiesAutomatically = Value
        End Set
    End Property

    ''' <summary>
    ''' SchoolYearTo and PupilSchoolYear are plain Integers starting at 0. The class neither bounds
    ''' them nor compares them, so any ordering between the two is left to callers.
    ''' </summary>
    Private _SchoolYearTo As Integer
    <DataMember()>
    Public Property SchoolYearTo As Integer
        Get
            Return Me._SchoolYearTo
        End Get
        Set(ByVal value As Integer)
            Me._SchoolYearTo = value
        End Set
    End Property

    Private _PupilSchoolYear As Integer
    <DataMember()>
    Public Property PupilSchoolYear As Integer
        Get
            Return Me._PupilSchoolYear
        End Get
        Set(ByVal value As Integer)
            Me._PupilSchoolYear = value
        End Set
    End Property

    Private _BusinessName As String
    <DataMember()>
    Public Property BusinessName As String
        Get
            Return Me._BusinessName
        End Get
        Set(ByVal value As String)
            Me._BusinessName = value
        End Set
    End Property

    Private _BusinessTelNo As String
    <DataMember()>
    Public Property BusinessTelNo As String
        Get
            Return Me._BusinessTelNo
        End Get
        Set(ByVal value As String)
            Me._BusinessTelNo = value
        End Set
    End Property

    Private _FromEmail As String
    <DataMember()>
    Public Property FromEmail As String
        Get
            Return Me._FromEmail
        End Get
        Set(ByVal value As String)
            Me._FromEmail = value
        End Set
    End Property

    ''' <summary>
    ''' ReplyEmail is independent of FromEmail, so setting one leaves the other as it was.
    ''' </summary>
    Private _ReplyEmail As String
    <DataMember()>
    Public Property ReplyEmail As String
        Get
            Return Me._ReplyEmail
        End Get
        Set(ByVal value As String)
            Me._ReplyEmail = value
        End Set
    End Property

    ''' <summary>
    ''' StartAcademicYear and PreviousAcademicYearEnd are both optional dates, and nothing here
    ''' checks that one falls before the other.
    ''' </summary>
    Private _StartAcademicYear As DateTime?
    <DataMember()>
    Public Property StartAcademicYear As DateTime?
        Get
            Return Me._StartAcademicYear
        End Get
        Set(ByVal Value As DateTime?)
            Me._StartAcademicYear = Value
        End Set
    End Property

    Private _PreviousAcademicYearEnd As DateTime?
    <DataMember()>
    Public Property PreviousAcademicYearEnd As DateTime?
        Get
            Return Me._PreviousAcademicYearEnd
        End Get
        Set(ByVal Value As DateTime?)
            Me._PreviousAcademicYearEnd = Value
        End Set
    End Property

    Private _AcademicYear As Guid
    <DataMember()>
    Public Property AcademicYear As Guid
        Get
            Return Me._AcademicYear
        End Get
        Set(ByVal value As Guid)
            Me._AcademicYear = value
        End Set
    End Property

    Private _ActivityPlanDsc As String
    <DataMember()>
    Public Property ActivityPlanDsc As String
        Get
            Return Me._ActivityPlanDsc
        End Get
        Set(ByVal value As String)
            Me._ActivityPlanDsc = value
        End Set
    End Property

    Private _ProgressActivitiesDiscountsReApply As Boolean
    <DataMember()>
    Public Property ProgressActivitiesDiscountsReApply As Boolean
        Get
            Return Me._ProgressActivitiesDiscountsReApply
        End Get
        Set(ByVal value As Boolean)
            Me._ProgressActivitiesDiscountsReApply = value
        End Set
    End Property

    Private _ServiceType As Guid
    <DataMember()>
    Public Property ServiceType As Guid
        Get
            Return Me._ServiceType
        End Get
        Set(ByVal value As Guid)
            Me._ServiceType = value
        End Set
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255. Converting a larger Integer into it, as with CByte(300), throws
    ''' OverflowException under Visual Basic's default integer checks.
    ''' </summary>
    Private _ServiceTypeCategory As Byte
    <DataMember()>
    Public Property ServiceTypeCategory As Byte
        Get
            Return Me._ServiceTypeCategory
        End Get
        Set(ByVal value As Byte)
            Me._ServiceTypeCategory = value
        End Set
    End Property

    Private _AcademicYearTerm As Guid
    <DataMember()>
    Public Property AcademicYearTerm As Guid
        Get
            Return Me._AcademicYearTerm
        End Get
        Set(ByVal value As Guid)
            Me._AcademicYearTerm = value
        End Set
    End Property

    ''' <summary>
    ''' NewSchoolID, NewActivityPlan and NewActivityPlanYear start without a value, so a caller can
    ''' tell from HasValue whether each one was supplied.
    ''' </summary>
    Private _NewSchoolID As Guid?
    <DataMember()>
    Public Property NewSchoolID As Guid?
        Get
            Return Me._NewSchoolID
        End Get
        Set(ByVal value As Guid?)
            Me._NewSchoolID = value
        End Set
    End Property

    Private _NewActivityPlan As Guid?
    <DataMember()>
    Public Property NewActivityPlan As Guid?
        Get
            Return Me._NewActivityPlan
        End Get
        Set(ByVal value As Guid?)
            Me._NewActivityPlan = value
        End Set
    End Property

    Private _NewActivityPlanYear As Guid?
    <DataMember()>
    Public Property NewActivityPlanYear As Guid?
        Get
            Return Me._NewActivityPlanYear
        End Get
        Set(ByVal value As Guid?)
            Me._NewActivityPlanYear = value
        End Set
    End Property

    ''' <summary>
    ''' Remission and Subsidy are optional keys, and either or both may stay without a value.
    ''' </summary>
    Private _Remission As Guid?
    <DataMember()>
    Public Property Remission As Guid?
        Get
            Return Me._Remission
        End Get
        Set(ByVal value As Guid?)
            Me._Remission = value
        End Set
    End Property

    Private _Subsidy As Guid?
    <DataMember()>
    Public Property Subsidy As Guid?
        Get
            Return Me._Subsidy
        End Get
        Set(ByVal value As Guid?)
            Me._Subsidy = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable like the academic-year dates, so an unset end date is distinguishable from any real
    ''' date.
    ''' </summary>
    Private _ActivityPlanEndDate As DateTime?
    <DataMember()>
    Public Property ActivityPlanEndDate As DateTime?
        Get
            Return Me._ActivityPlanEndDate
        End Get
        Set(ByVal value As DateTime?)
            Me._ActivityPlanEndDate = value
        End Set
    End Property

    Private _ProgressActivitiesToNewActivityPlan As Boolean
    <DataMember()>
    Public Property ProgressActivitiesToNewActivityPlan As Boolean
        Get
            Return Me._ProgressActivitiesToNewActivityPlan
        End Get
        Set(ByVal value As Boolean)
            Me._ProgressActivitiesToNewActivityPlan = value
        End Set
    End Property

    ''' <summary>
    ''' The four Boolean flags all start False, so each one takes effect only when a caller sets it
    ''' True.
    ''' </summary>
    Private _ProgressWhenNoSchool As Boolean
    <DataMember()>
    Public Property ProgressWhenNoSchool As Boolean
        Get
            Return Me._ProgressWhenNoSchool
        End Get
        Set(ByVal value As Boolean)
            Me._ProgressWhenNoSchool = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' A constructor placed after the properties still runs on New as usual. Every string ends up
    ''' empty rather than Nothing, nullable fields have no value, Booleans are False, and numbers
    ''' are zero.
    ''' </summary>
    Public Sub New()
        _TuitionApplicant = Guid.NewGuid
        _ActivityPlanYear = Guid.Empty
        _PupilID = Nothing
        _Debtor = Nothing
        _FirstName = ""
        _ActivityDsc = ""
        _VenueID = Nothing
        _ContactName = ""
        _DebtorTitle = ""
        _DebtorFirstName = ""
        _DebtorLastName = ""
        _DebtorEmail = ""
        _ProgressActivitiesAutomatically = False
        _SchoolYearTo = 0
        _PupilSchoolYear = 0
        _BusinessName = ""
        _BusinessTelNo = ""
        _FromEmail = ""
        _ReplyEmail = ""
        _StartAcademicYear = Nothing
        _PreviousAcademicYearEnd = Nothing
        _AcademicYear = Guid.Empty
        _ActivityPlanDsc = ""
        _ProgressActivitiesDiscountsReApply = False
        _ServiceType = Guid.Empty
        _ServiceTypeCategory = 0
        _AcademicYearTerm = Guid.Empty
        _NewSchoolID = Nothing
        _NewActivityPlan = Nothing
        _NewActivityPlanYear = Nothing
        _Remission = Nothing
        _Subsidy = Nothing
        _ActivityPlanEndDate = Nothing
        _ProgressActivitiesToNewActivityPlan = False
        _ProgressWhenNoSchool = False
    End Sub

End Class
