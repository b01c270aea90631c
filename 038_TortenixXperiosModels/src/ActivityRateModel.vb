Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

''' <summary>
''' An activity rate record. It holds its charge and translation rows in lists, which are stored in
''' their own tables and not as columns here.
''' </summary>
Public Class ActivityRateModel
    Inherits RecordCardBaseModel


#Region "Properties"

    <DataMember()> Public property ActivityRate as Guid			'Unique Record ID
    <DataMember()> Public property ActivityRateDsc as String			'Activity Rate Description
    ''' <summary>
    ''' The code fields hold one-letter values from the nested constant classes below. Letters
    ''' repeat across those classes ("H" is both HireCharge and HourlyRate), so a code means
    ''' something only together with its field.
    ''' </summary>
    <DataMember()> Public property ActivityRateType as String			'DataList.Value (ActivityRateTypeEnum)
    <DataMember()> Public property ActivityRateChargeBasis as String			'DataList.Value (ActivityRateChargeBasisEnum)
    <DataMember()> Public property ActivityPlanType as String			'DataList.Value (ActivityPlanTypeEnum)
    <DataMember()> Public property Duration as Integer			'Lesson Duration minutes (25845)
    <DataMember()> Public property BandTimeEquivType as Boolean			'Based on Time Equivalents
    <DataMember()> Public property ContactTimeEquiv as Single			'Lesson Duration minutes (25845). 
    <DataMember()> Public property ContactTimeBand1Pupils as Integer			'Number of Pupils 
    <DataMember()> Public property ContactTimeBand1Duration as Single			'Contact time (mins). 
    <DataMember()> Public property ContactTimeBand2Duration as Single			'Duration (25845).
    <DataMember()> Public property OfferInstallments as Boolean			'Offer Installments. 
    <DataMember()> Public property FreePeriods as String			'Free Periods Enum (Term, Year, None, Academic Year)
    <DataMember()> Public property OfferTermBreakStart as Boolean			'Offer Term Break or Start of Term.
    <DataMember()> Public property OfferDelivery as Boolean			'Offer Delivery. 
    <DataMember()> Public property RequestDeposit as Boolean			'Request Deposit. 
    <DataMember()> Public property DiscountIfPupilInCentreTuition as Single			'Discount If Pupil Its There Tuition. 
    <DataMember()> Public property DiscountIfPupilInDirectSchoolTuition as Single			'Discount If Pupil Its There Tuition. 
    <DataMember()> Public property DiscountIfPupilInIndirectSchoolTuition as Single			'Discount If Pupil Its There Tuition. 
    <DataMember()> Public property DiscountIfPupilInGroup as Single			'Discount If Pupil Is Group Tuition. 
    <DataMember()> Public property BillingMethod as String			'Billing Method (BillingMethodEnum)
    <DataMember()> Public property ActivityRateChargeModels as List(Of ActivityRateChargeModel)
    <DataMember()> Public property ActivityRateLanguageModels as List(Of ActivityRateLanguageModel)

#End Region

    ''' <summary>
    ''' These are constant classes rather than Enums so the stored value is the letter itself, kept
    ''' in an nvarchar column.
    ''' </summary>
    Public Class ActivityRateTypeEnum
        Public Const DirectTuitionCharge As String = "D"			'Direct Tuition Charge (school)
        Public Const GroupMembershipCharge As String = "G"			'Group Membership Charge
        Public Const HireCharge As String = "H"			'Hire Charge
        Public Const IndirectTuitionCharge As String = "S"			'Indirect Tuition Charge (school)
        Public Const Workshop As String = "W"			'Workshop (courses)
    End Class

    Public Class ActivityRateChargeBasisEnum
        Public Const HourlyRate As String = "H"
        Public Const Monthly As String = "M"
        Public Const Provision As String = "P"
        Public Const SessionRate As String = "S"
        Public Const TermRate As String = "T"
        Public Const YearRate As String = "Y"
    End Class

    Public Class ActivityPlanTypeEnum
        Public Const ClassroomLesson As String = "C"		'Classroom Lesson
        Public Const FirstPeriod As String = "F"		'First Period
        Public Const GroupLesson As String = "G"		'Group Lesson
        Public Const IndividualLesson As String = "I"		'Individual Lessons
        Public Const Misc As String = "M"		'Misc Charges
        Public Const SharedLesson As String = "S"		'Shared Lesson
        Public Const Undefined As String = "U"		'Undefined. Tuition Charges or Hire Charges
    End Class

    Public Class FreePeriodsEnum
        Public Const AcademicYear As String = "A"
        Public Const None As String = "N"
        Public Const Term As String = "T"
        Public Const Year As String = "Y"
    End Class

    Public Class BillingMethodEnum
        Public Const Diary As String = "D"
        Public Const Schedule As String = "S"
    End Class

    ''' <summary>
    ''' These overrides hand the base class the description, table name and key of this record.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ActivityRateDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivityRate"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ActivityRate
        End Get
    End Property

    Public Sub New()

        'Initialise Database Fields
        ActivityRate = Guid.NewGuid()		'Unique Record ID
        ActivityRateDsc = ""		'Activity Rate Description
        ' These are literals, not the constants. "D" is DirectTuitionCharge, "H" is HourlyRate and
        ' "C" is ClassroomLesson, so a change to the constants will not carry over here.
        ActivityRateType = "D"		'DataList.Value (ActivityRateTypeEnum)
        ActivityRateChargeBasis = "H"		'DataList.Value (ActivityRateChargeBasisEnum)
        ActivityPlanType = "C"		'DataList.Value (ActivityPlanTypeEnum)
        Duration = 0		'Lesson Duration minutes (25845)
        BandTimeEquivType = False		'Based on Time Equivalents
        ContactTimeEquiv = 0		'Lesson Duration minutes (25845). 
        ContactTimeBand1Pupils = 0		'Number of Pupils 
        ContactTimeBand1Duration = 0		'Contact time (mins). 
        ContactTimeBand2Duration = 0		'Duration (25845).
        OfferInstallments = False		'Offer Installments. 
        ' "A" is FreePeriodsEnum.AcademicYear.
        FreePeriods = "A"		'Free Periods Enum (Term, Year, None, Academic Year)
        OfferTermBreakStart = False		'Offer Term Break or Start of Term.
        OfferDelivery = False		'Offer Delivery. 
        RequestDeposit = False		'Request Deposit. 
        DiscountIfPupilInCentreTuition = 0		'Discount If Pupil Its There Tuition. 
        DiscountIfPupilInDirectSchoolTuition = 0		'Discount If Pupil Its There Tuition. 
        DiscountIfPupilInIndirectSchoolTuition = 0		'Discount If Pupil Its There Tuition. 
        DiscountIfPupilInGroup = 0		'Discount If Pupil Is Group Tuition. 
        ' "D" is BillingMethodEnum.Diary.
        BillingMethod = "D"		'Billing Method (BillingMethodEnum)
        ' Every NOT NULL column gets a value here, so a new record can be inserted without filling
        ' each field.
        Archive = False		'The record is no longer required and is not available in lookups. 
        ' AddActivityRateCharge and AddActivityRateLanguage call Add on these lists, so they must
        ' not be Nothing.
        ActivityRateChargeModels = new List(Of ActivityRateChargeModel)
        ActivityRateLanguageModels = new List(Of ActivityRateLanguageModel)

    End Sub


    Public Shared Function GetCreateSQLite(UseMasterDatabase as Boolean) as List(Of String)

        Dim tblName as String = "tblActivityRate"
        If UseMasterDatabase then tblName = tblName & "Master"
        Dim rtn as New List(Of String)
        Dim sql as New StringBuilder

        sql.AppendLine("CREATE TABLE " & tblName & "(")
        sql.AppendLine("  [ActivityRate] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [ActivityRateDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ActivityRateType] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ActivityRateChargeBasis] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [ActivityPlanType] [nvarchar]  Not NULL, ")
        ' SQLite uses type affinity, so smallint, bit and real do not limit the range or size of
        ' the stored values.
        sql.AppendLine("  [Duration] [smallint]  Not NULL, ")
        sql.AppendLine("  [BandTimeEquivType] [bit]  Not NULL, ")
        sql.AppendLine("  [ContactTimeEquiv] [real]  Not NULL, ")
        sql.AppendLine("  [ContactTimeBand1Pupils] [smallint]  Not NULL, ")
        sql.AppendLine("  [ContactTimeBand1Duration] [real]  Not NULL, ")
        sql.AppendLine("  [ContactTimeBand2Duration] [real]  Not NULL, ")
        sql.AppendLine("  [OfferInstallments] [bit]  Not NULL, ")
        sql.AppendLine("  [FreePeriods] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [OfferTermBreakStart] [bit]  Not NULL, ")
        sql.AppendLine("  [OfferDelivery] [bit]  Not NULL, ")
        sql.AppendLine("  [RequestDeposit] [bit]  Not NULL, ")
        sql.AppendLine("  [DiscountIfPupilInCentreTuition] [real]  Not NULL, ")
        sql.AppendLine("  [DiscountIfPupilInDirectSchoolTuition] [real]  Not NULL, ")
        sql.AppendLine("  [DiscountIfPupilInIndirectSchoolTuition] [real]  Not NULL, ")
        sql.AppendLine("  [DiscountIfPupilInGroup] [real]  Not NULL, ")
        sql.AppendLine("  [BillingMethod] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        rtn.Add(sql.ToString)

        rtn.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        rtn.Add("Insert into tblSyncTables values ('" & tblName & "',3)")


        Return rtn

    End Function


    ''' <summary>
    ''' The new charge takes a copy of this record's key when it is created. If ActivityRate is
    ''' reassigned later, earlier children keep the old key.
    ''' </summary>
    Public Function AddActivityRateCharge() As ActivityRateChargeModel

        Dim rtn As New ActivityRateChargeModel
        rtn.ActivityRate = Me.ActivityRate
        Me.ActivityRateChargeModels.Add(rtn)
        Return rtn

    End Function

    ''' <summary>
    ''' As with charges, the key is copied once and the row is added to this record's list.
    ''' </summary>
    Public Function AddActivityRateLanguage() As ActivityRateLanguageModel

        Dim rtn As New ActivityRateLanguageModel
        rtn.ActivityRate = Me.ActivityRate
        Me.ActivityRateLanguageModels.Add(rtn)
        Return rtn

    End Function


End Class
