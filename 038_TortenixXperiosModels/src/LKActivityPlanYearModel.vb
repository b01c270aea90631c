' Holds one year of an activity plan: the year row's own key, the parent plan's key, the academic
' year and an optional rate, plus pricing, status and confirmation data. Per-term figures are
' stored as six parallel groups of fields (start date, sessions, cost, invoiced), one set per term
' from 1 to 6, rather than as a collection, so code that walks the terms must name each numbered
' property in turn. All properties are plain get/set pairs with no validation or totals computed
' here. ID reads ActivityPlanYear, so ILKRowBaseModel consumers identify the year row rather than
' its parent plan.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKActivityPlanYearModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region "Fields"

    ''' <summary>
    ''' Key of this year row and the value ID returns.
    ''' </summary>
    Dim _ActivityPlanYear As Guid
    ''' <summary>
    ''' The parent plan's key, a Guid like LKActivityPlanModel.ID; several year rows can carry the
    ''' same value here while each keeps its own ActivityPlanYear.
    ''' </summary>
    Dim _ActivityPlan As Guid
    Dim _AcademicYear As Guid
    ''' <summary>
    ''' Nullable, so a year can have no rate linked; Nothing means absent.
    ''' </summary>
    Dim _ActivityRate As Guid?
    ''' <summary>
    ''' Frequency, DiscountType and Status are free strings; this class accepts any text, including
    ''' Nothing.
    ''' </summary>
    Dim _Frequency As String
    ''' <summary>
    ''' Single, not Decimal like the costs; in Visual Basic a Decimal combined with a Single yields
    ''' a Single, so Term1Cost * Discount gives a binary floating result unless Discount is
    ''' converted to Decimal first.
    ''' </summary>
    Dim _Discount As Single
    Dim _DiscountType As String
    Dim _Status As String
    ''' <summary>
    ''' Nothing until a confirmation date is set; no link to Status is kept by the class.
    ''' </summary>
    Dim _ConfirmedDate As Date?
    ''' <summary>
    ''' Quantity, SchoolYear and NoOfPupils are plain Integers with no range check, so zero or
    ''' negative values are stored as given.
    ''' </summary>
    Dim _Quantity As Integer

    ''' <summary>
    ''' Term start dates are Nullable, so an unused term can be Nothing; the matching Sessions, Cost
    ''' and Invoiced fields below are not, and read as 0 instead.
    ''' </summary>
    Dim _Term1StartDate As Date?
    Dim _Term2StartDate As Date?
    Dim _Term3StartDate As Date?
    Dim _Term4StartDate As Date?
    Dim _Term5StartDate As Date?
    Dim _Term6StartDate As Date?

    ''' <summary>
    ''' Session counts per term; nothing here ties them to cost, so changing one does not recompute
    ''' the other.
    ''' </summary>
    Dim _Term1Sessions As Integer
    Dim _Term2Sessions As Integer
    Dim _Term3Sessions As Integer
    Dim _Term4Sessions As Integer
    Dim _Term5Sessions As Integer
    Dim _Term6Sessions As Integer

    ''' <summary>
    ''' Decimal amounts per term with no total field; a year total has to be summed by the caller,
    ''' e.g. costs of 120.00, 120.00 and 90.00 in terms 1–3 with terms 4–6 at 0 give 330.00.
    ''' </summary>
    Dim _Term1Cost As Decimal
    Dim _Term2Cost As Decimal
    Dim _Term3Cost As Decimal
    Dim _Term4Cost As Decimal
    Dim _Term5Cost As Decimal
    Dim _Term6Cost As Decimal


    ''' <summary>
    ''' Amount invoiced per term, kept separately from the cost; the class does not keep it at or
    ''' below the matching TermNCost.
    ''' </summary>
    Dim _Term1Invoiced As Decimal
    Dim _Term2Invoiced As Decimal
    Dim _Term3Invoiced As Decimal
    Dim _Term4Invoiced As Decimal
    Dim _Term5Invoiced As Decimal
    Dim _Term6Invoiced As Decimal

    ''' <summary>
    ''' Stored flag only; no property in this class reads it.
    ''' </summary>
    Dim _Virtual As Boolean
    Dim _SchoolYear As Integer
    Dim _NoOfPupils As Integer

#End Region

    ''' <summary>
    ''' Each property is a DataMember-marked get/set over its own field, with no side effects in the
    ''' setter.
    ''' </summary>
    <DataMember>
    Public Property ActivityPlanYear() As Guid
        Get
            Return _ActivityPlanYear
        End Get
        Set(value As Guid)
            _ActivityPlanYear = value
        End Set
    End Property


    <DataMember>
    Public Property ActivityPlan() As Guid
        Get
            Return _ActivityPlan
        End Get
        Set(value As Guid)
            _ActivityPlan = value
        End Set
    End Property

    <DataMember>
    Public Property AcademicYear() As Guid
        Get
            Return _AcademicYear
        End Get
        Set(value As Guid)
            _AcademicYear = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityRate() As Guid?
        Get
            Return _ActivityRate
        End Get
        Set(value As Guid?)
            _ActivityRate = value
        End Set
    End Property

    <DataMember>
    Public Property Frequency() As String
        Get
            Return _Frequency
        End Get
        Set(value As String)
            _Frequency = value
        End Set
    End Property

    <DataMember>
    Public Property Discount() As Single
        Get
            Return _Discount
        End Get
        Set(value As Single)
            _Discount = value
        End Set
    End Property

    <DataMember>
    Public Property DiscountType() As String
        Get
            Return _DiscountType
        End Get
        Set(value As String)
            _DiscountType = value
        End Set
    End Property

    <DataMember>
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <DataMember>
    Public Property ConfirmedDate() As Date?
        Get
            Return _ConfirmedDate
        End Get
        Set(value As Date?)
            _ConfirmedDate = value
        End Set
    End Property

    <DataMember>
    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(value As Integer)
            _Quantity = value
        End Set
    End Property

    ''' <summary>
    ''' Term numbering is fixed at six slots; a seventh term would need new fields and properties in
    ''' every group.
    ''' </summary>
    <DataMember>
    Public Property Term1StartDate() As Date?
        Get
            Return _Term1StartDate
        End Get
        Set(value As Date?)
            _Term1StartDate = value
        End Set
    End Property
    <DataMember>
    Public Property Term2StartDate() As Date?
        Get
            Return _Term2StartDate
        End Get
        Set(value As Date?)
            _Term2StartDate = value
        End Set
    End Property
    <DataMember>
    Public Property Term3StartDate() As Date?
        Get
            Return _Term3StartDate
        End Get
        Set(value As Date?)
            _Term3StartDate = value
        End Set
    End Property
    <DataMember>
    Public Property Term4StartDate() As Date?
        Get
            Return _Term4StartDate
        End Get
        Set(value As Date?)
            _Term4StartDate = value
        End Set
    End Property
    <DataMember>
    Public Property Term5StartDate() As Date?
        Get
            Return _Term5StartDate
        End Get
        Set(value As Date?)
            _Term5StartDate = value
        End Set
    End Property
    <DataMember>
    Public Property Term6StartDate() As Date?
        Get
            Return _Term6StartDate
        End Get
        Set(value As Date?)
            _Term6StartDate = value
        End Set
    End Property

    <DataMember>
    Public Property Term1Sessions() As Integer
        Get
            Return _Term1Sessions
        End Get
        Set(value As Integer)
            _Term1Sessions = value
        End Set
    End Property
    <DataMember>
    Public Property Term2Sessions() As Integer
        Get
            Return _Term2Sessions
        End Get
        Set(value As Integer)
            _Term2Sessions = value
        End Set
    End Property
    <DataMember>
    Public Property Term3Sessions() As Integer
        Get
            Return _Term3Sessions
        End Get
        Set(value As Integer)
            _Term3Sessions = value
        End Set
    End Property
    <DataMember>
    Public Property Term4Sessions() As Integer
        Get
            Return _Term4Sessions
        End Get
        Set(value As Integer)
            _Term4Sessions = value
        End Set
    End Property
    <DataMember>
    Public Property Term5Sessions() As Integer
        Get
            Return _Term5Sessions
        End Get
        Set(value As Integer)
            _Term5Sessions = value
        End Set
    End Property
    <DataMember>
    Public Property Term6Sessions() As Integer
        Get
            Return _Term6Sessions
        End Get
        Set(value As Integer)
            _Term6Sessions = value
        End Set
    End Property

    <DataMember>
    Public Property Term1Cost() As Decimal
        Get
            Return _Term1Cost
        End Get
        Set(value As Decimal)
            _Term1Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Term2Cost() As Decimal
        Get
            Return _Term2Cost
        End Get
        Set(value As Decimal)
            _Term2Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Term3Cost() As Decimal
        Get
            Return _Term3Cost
        End Get
        Set(value As Decimal)
            _Term3Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Term4Cost() As Decimal
        Get
            Return _Term4Cost
        End Get
        Set(value As Decimal)
            _Term4Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Term5Cost() As Decimal
        Get
            Return _Term5Cost
        End Get
        Set(value As Decimal)
            _Term5Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Term6Cost() As Decimal
        Get
            Return _Term6Cost
        End Get
        Set(value As Decimal)
            _Term6Cost = value
        End Set
    End Property


    ''' <summary>
    ''' Invoiced properties follow the same 1–6 pattern as the cost properties, so TermNInvoiced
    ''' pairs with TermNCost by number.
    ''' </summary>
    <DataMember>
    Public Property Term1Invoiced() As Decimal
        Get
            Return _Term1Invoiced
        End Get
        Set(value As Decimal)
            _Term1Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Term2Invoiced() As Decimal
        Get
            Return _Term2Invoiced
        End Get
        Set(value As Decimal)
            _Term2Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Term3Invoiced() As Decimal
        Get
            Return _Term3Invoiced
        End Get
        Set(value As Decimal)
            _Term3Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Term4Invoiced() As Decimal
        Get
            Return _Term4Invoiced
        End Get
        Set(value As Decimal)
            _Term4Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Term5Invoiced() As Decimal
        Get
            Return _Term5Invoiced
        End Get
        Set(value As Decimal)
            _Term5Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Term6Invoiced() As Decimal
        Get
            Return _Term6Invoiced
        End Get
        Set(value As Decimal)
            _Term6Invoiced = value
        End Set
    End Property

    <DataMember>
    Public Property Virtual() As Boolean
        Get
            Return _Virtual
        End Get
        Set(value As Boolean)
            _Virtual = value
        End Set
    End Property

    <DataMember>
    Public Property SchoolYear() As Integer
        Get
            Return _SchoolYear
        End Get
        Set(value As Integer)
            _SchoolYear = value
        End Set
    End Property

    <DataMember>
    Public Property NoOfPupils() As Integer
        Get
            Return _NoOfPupils
        End Get
        Set(value As Integer)
            _NoOfPupils = value
        End Set
    End Property


    ''' <summary>
    ''' Auto-implemented interface member, False until a caller sets it.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' Not serialized separately; it is read from ActivityPlanYear on each call, so it changes at
    ''' once whenever that property is set.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return Me.ActivityPlanYear
        End Get
    End Property
End Class
