' A serializable ledger row for a single transaction line, carrying its identifiers, billing
' period, amounts, dates, status text and an allocation flag. The constructor seeds the backing
' fields directly, so those starting values bypass SetDataValue. After construction every setter
' forwards the property name, field and new value to SetDataValue from DataObjectRowBase, while
' getters return the fields unchanged.
Imports Tortenix.Manager.DataObject


<Runtime.Serialization.DataContract()>
Public Class dtoLedger
    Inherits DataObjectRowBase

    Private m_Bank As Guid
    Private m_TransDate As DateTime
    Private m_TransType As Integer
    Private m_TransId As Guid
    Private m_BillingType As Guid
    Private m_BillingPeriodYear As Integer
    Private m_BillingPeriod As Guid
    Private m_TransLineNo As Integer
    Private m_DocumentNo As Integer
    Private m_TransValue As Decimal
    Private m_DueDate As DateTime
    Private m_Age As Integer
    Private m_Status As String
    Private m_Narrative As String
    Private m_PaidValue As Decimal
    ''' <summary>
    ''' Held as text rather than a DateTime, so whatever string a caller sets is kept as given.
    ''' </summary>
    Private m_LastLetterDate As String
    Private m_ReceiptType As Integer
    Private m_IncludeInAllocation As Boolean

    ''' <summary>
    ''' Fields are written directly here, not through the properties, so no SetDataValue call
    ''' happens while the defaults are laid down.
    ''' </summary>
    Public Sub New()
        m_TransType = 0
        ' Guid fields start as Guid.Empty and numeric fields at 0; DocumentNo is not assigned and
        ' keeps Integer's default of 0.
        m_TransId = Guid.Empty
        m_TransLineNo = 0
        m_PaidValue = 0
        m_TransValue = 0
        m_Bank = Guid.Empty
        ' Now() returns the local date and time including the time of day, and each call reads the
        ' clock again, so TransDate, LastLetterDate and DueDate can differ by a few ticks.
        m_TransDate = Now()
        m_BillingType = Guid.Empty
        m_BillingPeriodYear = 0
        m_BillingPeriod = Guid.Empty
        m_Age = 0
        m_Status = ""
        m_Narrative = ""
        ' ToString with no format uses the current culture's general date and time pattern, so
        ' this starting text differs between cultures, for example day-first versus month-first
        ' ordering.
        m_LastLetterDate = Now().ToString
        m_DueDate = Now()
        m_IncludeInAllocation = False
        m_ReceiptType = 0

        'Initialisaiotn
        m_TransDate = Now()
    End Sub

    ''' <summary>
    ''' Each property below follows the same pattern: the getter returns the field, and the setter
    ''' passes a literal property name, the field and the value to SetDataValue, so the getter only
    ''' shows a new value if SetDataValue stores it into the field.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Bank() As Guid
        Get
            Return Me.m_Bank
        End Get
        Set(ByVal value As Guid)
            SetDataValue("Bank", m_Bank, value)

        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property TransDate() As DateTime
        Get
            Return Me.m_TransDate
        End Get
        Set(ByVal value As DateTime)
            SetDataValue("TransDate", m_TransDate, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransType() As Integer
        Get
            Return Me.m_TransType
        End Get
        Set(ByVal value As Integer)
            SetDataValue("TransType", m_TransType, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransId() As Guid
        Get
            Return Me.m_TransId
        End Get
        Set(ByVal value As Guid)
            SetDataValue("TransId", m_TransId, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingType() As Guid
        Get
            Return Me.m_BillingType
        End Get
        Set(ByVal value As Guid)
            SetDataValue("BillingType", m_BillingType, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingPeriodYear() As Integer
        Get
            Return Me.m_BillingPeriodYear
        End Get
        Set(ByVal value As Integer)
            SetDataValue("BillingPeriodYear", m_BillingPeriodYear, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingPeriod() As Guid
        Get
            Return Me.m_BillingPeriod
        End Get
        Set(ByVal value As Guid)
            SetDataValue("BillingPeriod", m_BillingPeriod, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransLineNo() As Integer
        Get
            Return Me.m_TransLineNo
        End Get
        Set(ByVal value As Integer)
            SetDataValue("TransLineNo", m_TransLineNo, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property DocumentNo() As Integer
        Get
            Return Me.m_DocumentNo
        End Get
        Set(ByVal value As Integer)
            SetDataValue("DocumentNo", m_DocumentNo, value)

        End Set
    End Property

    ''' <summary>
    ''' Decimal holds values such as 0.1 exactly, unlike Double; both TransValue and PaidValue start
    ''' at 0.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransValue() As Decimal
        Get
            Return Me.m_TransValue
        End Get
        Set(ByVal value As Decimal)
            SetDataValue("TransValue", m_TransValue, value)

        End Set
    End Property

    ''' <summary>
    ''' DueDate starts as the moment of construction, time of day included, unless a caller sets it.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property DueDate() As DateTime
        Get
            Return Me.m_DueDate
        End Get
        Set(ByVal value As DateTime)
            SetDataValue("DueDate", m_DueDate, value)

        End Set
    End Property

    ''' <summary>
    ''' Age is a plain Integer that starts at 0; nothing in this class derives it from TransDate or
    ''' DueDate.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Age() As Integer
        Get
            Return Me.m_Age
        End Get
        Set(ByVal value As Integer)
            SetDataValue("Age", m_Age, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Status() As String
        Get
            Return Me.m_Status
        End Get
        Set(ByVal value As String)
            SetDataValue("Status", m_Status, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Narrative() As String
        Get
            Return Me.m_Narrative
        End Get
        Set(ByVal value As String)
            SetDataValue("Narrative", m_Narrative, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PaidValue() As Decimal
        Get
            Return Me.m_PaidValue
        End Get
        Set(ByVal value As Decimal)
            SetDataValue("PaidValue", m_PaidValue, value)

        End Set
    End Property

    ''' <summary>
    ''' A caller reading this back as a date must parse it with the culture that produced it; the
    ''' constructor's default uses the culture current at construction.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property LastLetterDate() As String
        Get
            Return Me.m_LastLetterDate
        End Get
        Set(ByVal value As String)
            SetDataValue("LastLetterDate", m_LastLetterDate, value)

        End Set
    End Property


    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ReceiptType() As Integer
        Get
            Return Me.m_ReceiptType
        End Get
        Set(ByVal value As Integer)
            SetDataValue("ReceiptType", m_ReceiptType, value)

        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property IncludeInAllocation() As Boolean
        Get
            Return Me.m_IncludeInAllocation
        End Get
        Set(ByVal value As Boolean)
            SetDataValue("IncludeInAllocation", m_IncludeInAllocation, value)

        End Set
    End Property


End Class
