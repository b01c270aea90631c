' Holds one billing-period row (charges, discounts, funding links, period dates and pupil and
' school details) as an object that can be serialized and whose property changes are tracked.
' Every property setter follows the same pattern: it compares the new value with the stored one
' and, only when they differ, hands the old value to the shared ObjectChangeTracker, stores the
' new value and goes through OnPropertyChanged. OnPropertyChanged moves the tracker to Modified
' and raises PropertyChanged. The tracker is created lazily on first access and is re-enabled
' after deserialization, which Clone relies on because it copies the object by a
' DataContractSerializer round-trip. The collection and parent-lookup members required by
' IObjectWithChangeTracker return fixed results here.
#Disable Warning
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Runtime.CompilerServices

Namespace Models

''' <summary>
''' IsReference:=True makes the DataContractSerializer write this instance once and refer back to it
''' by id if the same object is reached again in one graph, so shared references survive a
''' round-trip instead of being duplicated.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
Public Class vwAllBillingPeriod
    Implements IObjectWithChangeTracker, INotifyPropertyChanged



#Region "Primitive Properties"
	
	''' <summary>
	''' Only members marked DataMember are written by the DataContractSerializer, and every public
	''' property here carries it, so each value takes part in Clone and in any contract-based
	''' transfer.
	''' </summary>
	<DataMember()> _
    Public Property BillingPeriodTypeDsc() As String
        Get
            Return _billingPeriodTypeDsc
        End Get
        Set(value As String)
            ' Object.Equals on two strings compares them ordinally and case-sensitively, so "abc"
            ' replacing "ABC" counts as a change, and Nothing replacing Nothing does not.
            If (Not Object.Equals(_billingPeriodTypeDsc, value)) Then
                ' The old value is handed over before the field is overwritten; swapping these two
                ' lines would record the new value as the original.
                ChangeTracker.RecordOriginalValue("BillingPeriodTypeDsc", _billingPeriodTypeDsc)
                _billingPeriodTypeDsc = value
                OnPropertyChanged("BillingPeriodTypeDsc")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingPeriodTypeID() As System.Guid
        Get
            Return _billingPeriodTypeID
        End Get
        Set(value As System.Guid)
            ' Guid values are boxed and compared by value, so assigning an equal Guid built
            ' separately raises nothing. This property is also what EntityKey returns, so changing
            ' it changes the key the object reports.
            If (Not Object.Equals(_billingPeriodTypeID, value)) Then
                ChangeTracker.RecordOriginalValue("BillingPeriodTypeID", _billingPeriodTypeID)
                _billingPeriodTypeID = value
                OnPropertyChanged("BillingPeriodTypeID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property TypeSourceID() As System.Guid
        Get
            Return _typeSourceID
        End Get
        Set(value As System.Guid)
            If (Not Object.Equals(_typeSourceID, value)) Then
                ChangeTracker.RecordOriginalValue("TypeSourceID", _typeSourceID)
                _typeSourceID = value
                OnPropertyChanged("TypeSourceID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingPeriod() As System.Guid
        Get
            Return _billingPeriod
        End Get
        Set(value As System.Guid)
            If (Not Object.Equals(_billingPeriod, value)) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillingFromDate is a separate property from FromDate below, and the setters never relate one
    ''' to the other.
    ''' </summary>
    <DataMember()> _
    Public Property BillingFromDate() As Date
        Get
            Return _billingFromDate
        End Get
        Set(value As Date)
            ' Date equality compares ticks only, so a value with the same ticks but a different
            ' DateTimeKind counts as equal and leaves the stored Kind in place.
            If (Not Object.Equals(_billingFromDate, value)) Then
                ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)
                _billingFromDate = value
                OnPropertyChanged("BillingFromDate")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Charge() As Decimal
        Get
            Return _charge
        End Get
        Set(value As Decimal)
            ' Decimal equality ignores scale: with 1.0 stored, assigning 1.00 compares equal, so
            ' the field keeps 1.0, nothing is recorded and no event fires.
            If (Not Object.Equals(_charge, value)) Then
                ChangeTracker.RecordOriginalValue("Charge", _charge)
                _charge = value
                OnPropertyChanged("Charge")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PayerRemissionAmt() As Decimal
        Get
            Return _payerRemissionAmt
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_payerRemissionAmt, value)) Then
                ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                _payerRemissionAmt = value
                OnPropertyChanged("PayerRemissionAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property RemissionAmt() As Decimal
        Get
            Return _remissionAmt
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_remissionAmt, value)) Then
                ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SubsidyAmt() As Decimal
        Get
            Return _subsidyAmt
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_subsidyAmt, value)) Then
                ChangeTracker.RecordOriginalValue("SubsidyAmt", _subsidyAmt)
                _subsidyAmt = value
                OnPropertyChanged("SubsidyAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SponsorAmt() As Decimal
        Get
            Return _sponsorAmt
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_sponsorAmt, value)) Then
                ChangeTracker.RecordOriginalValue("SponsorAmt", _sponsorAmt)
                _sponsorAmt = value
                OnPropertyChanged("SponsorAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SiblingDiscountAmt() As Decimal
        Get
            Return _siblingDiscountAmt
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_siblingDiscountAmt, value)) Then
                ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                _siblingDiscountAmt = value
                OnPropertyChanged("SiblingDiscountAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property EnrolmentFee() As Decimal
        Get
            Return _enrolmentFee
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_enrolmentFee, value)) Then
                ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)
                _enrolmentFee = value
                OnPropertyChanged("EnrolmentFee")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property MultiActivityDiscount() As Decimal
        Get
            Return _multiActivityDiscount
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_multiActivityDiscount, value)) Then
                ChangeTracker.RecordOriginalValue("MultiActivityDiscount", _multiActivityDiscount)
                _multiActivityDiscount = value
                OnPropertyChanged("MultiActivityDiscount")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property CoachFee() As Decimal
        Get
            Return _coachFee
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_coachFee, value)) Then
                ChangeTracker.RecordOriginalValue("CoachFee", _coachFee)
                _coachFee = value
                OnPropertyChanged("CoachFee")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property GoodsValue() As Decimal
        Get
            Return _goodsValue
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_goodsValue, value)) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property VATValue() As Decimal
        Get
            Return _vATValue
        End Get
        Set(value As Decimal)
            If (Not Object.Equals(_vATValue, value)) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(value As String)
            ' Status is free text; the setter enforces no set of allowed values.
            If (Not Object.Equals(_status, value)) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property CalculationDsc() As String
        Get
            Return _calculationDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_calculationDsc, value)) Then
                ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)
                _calculationDsc = value
                OnPropertyChanged("CalculationDsc")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingNarrative() As String
        Get
            Return _billingNarrative
        End Get
        Set(value As String)
            If (Not Object.Equals(_billingNarrative, value)) Then
                ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)
                _billingNarrative = value
                OnPropertyChanged("BillingNarrative")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The nullable Guid properties start as Nothing. Debtor and the other nullable Guids appear in
    ''' GetDataboundProperties, while the Decimal amounts do not.
    ''' </summary>
    <DataMember()> _
    Public Property Debtor() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _debtor
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            ' Both sides box to Nothing when they have no value, so Object.Equals treats two empty
            ' nullables as equal. An empty value against any Guid, including Guid.Empty, counts as
            ' a change.
            If (Not Object.Equals(_debtor, value)) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property ActivityRate() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _activityRate
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_activityRate, value)) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PayerRemission() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _payerRemission
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_payerRemission, value)) Then
                ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                _payerRemission = value
                OnPropertyChanged("PayerRemission")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Remission() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _remission
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_remission, value)) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Subsidy() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _subsidy
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_subsidy, value)) Then
                ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                _subsidy = value
                OnPropertyChanged("Subsidy")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SubsidyInvoiceTransID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _subsidyInvoiceTransID
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_subsidyInvoiceTransID, value)) Then
                ChangeTracker.RecordOriginalValue("SubsidyInvoiceTransID", _subsidyInvoiceTransID)
                _subsidyInvoiceTransID = value
                OnPropertyChanged("SubsidyInvoiceTransID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Sponsor() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _sponsor
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_sponsor, value)) Then
                ChangeTracker.RecordOriginalValue("Sponsor", _sponsor)
                _sponsor = value
                OnPropertyChanged("Sponsor")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SponsorInvoiceTransID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _sponsorInvoiceTransID
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_sponsorInvoiceTransID, value)) Then
                ChangeTracker.RecordOriginalValue("SponsorInvoiceTransID", _sponsorInvoiceTransID)
                _sponsorInvoiceTransID = value
                OnPropertyChanged("SponsorInvoiceTransID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property InvoiceTransID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _invoiceTransID
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_invoiceTransID, value)) Then
                ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Funding() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _funding
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_funding, value)) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property AdjustmentNarrative() As String
        Get
            Return _adjustmentNarrative
        End Get
        Set(value As String)
            If (Not Object.Equals(_adjustmentNarrative, value)) Then
                ChangeTracker.RecordOriginalValue("AdjustmentNarrative", _adjustmentNarrative)
                _adjustmentNarrative = value
                OnPropertyChanged("AdjustmentNarrative")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property AdjustmentAmt() As Decimal
        Get
            Return _adjustmentAmt
        End Get
        Set(value As Decimal)
            ' AdjustmentAmt follows the same Decimal rule as Charge: a value differing only in
            ' trailing zeros is not a change.
            If (Not Object.Equals(_adjustmentAmt, value)) Then
                ChangeTracker.RecordOriginalValue("AdjustmentAmt", _adjustmentAmt)
                _adjustmentAmt = value
                OnPropertyChanged("AdjustmentAmt")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BilledNoOfSessions() As Integer
        Get
            Return _billedNoOfSessions
        End Get
        Set(value As Integer)
            ' Two boxed Integers are equal when their values match, so assigning 5 over 5 records
            ' nothing and leaves the tracker state alone.
            If (Not Object.Equals(_billedNoOfSessions, value)) Then
                ChangeTracker.RecordOriginalValue("BilledNoOfSessions", _billedNoOfSessions)
                _billedNoOfSessions = value
                OnPropertyChanged("BilledNoOfSessions")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingPeriodDsc() As String
        Get
            Return _billingPeriodDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_billingPeriodDsc, value)) Then
                ChangeTracker.RecordOriginalValue("BillingPeriodDsc", _billingPeriodDsc)
                _billingPeriodDsc = value
                OnPropertyChanged("BillingPeriodDsc")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingType() As System.Guid
        Get
            Return _billingType
        End Get
        Set(value As System.Guid)
            If (Not Object.Equals(_billingType, value)) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property FromDate() As Date
        Get
            Return _fromDate
        End Get
        Set(value As Date)
            If (Not Object.Equals(_fromDate, value)) Then
                ChangeTracker.RecordOriginalValue("FromDate", _fromDate)
                _fromDate = value
                OnPropertyChanged("FromDate")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property ToDate() As Date
        Get
            Return _toDate
        End Get
        Set(value As Date)
            ' ToDate is not checked against FromDate, so a period whose end is before its start is
            ' accepted.
            If (Not Object.Equals(_toDate, value)) Then
                ChangeTracker.RecordOriginalValue("ToDate", _toDate)
                _toDate = value
                OnPropertyChanged("ToDate")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(value As Integer)
            If (Not Object.Equals(_periodNo, value)) Then
                ChangeTracker.RecordOriginalValue("PeriodNo", _periodNo)
                _periodNo = value
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PeriodYear() As Integer
        Get
            Return _periodYear
        End Get
        Set(value As Integer)
            ' PeriodYear and PeriodNo take any Integer; no calendar range is applied.
            If (Not Object.Equals(_periodYear, value)) Then
                ChangeTracker.RecordOriginalValue("PeriodYear", _periodYear)
                _periodYear = value
                OnPropertyChanged("PeriodYear")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property BillingTypeDsc() As String
        Get
            Return _billingTypeDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_billingTypeDsc, value)) Then
                ChangeTracker.RecordOriginalValue("BillingTypeDsc", _billingTypeDsc)
                _billingTypeDsc = value
                OnPropertyChanged("BillingTypeDsc")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PeriodType() As String
        Get
            Return _periodType
        End Get
        Set(value As String)
            If (Not Object.Equals(_periodType, value)) Then
                ChangeTracker.RecordOriginalValue("PeriodType", _periodType)
                _periodType = value
                OnPropertyChanged("PeriodType")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property NoOfSessions() As Integer
        Get
            Return _noOfSessions
        End Get
        Set(value As Integer)
            If (Not Object.Equals(_noOfSessions, value)) Then
                ChangeTracker.RecordOriginalValue("NoOfSessions", _noOfSessions)
                _noOfSessions = value
                OnPropertyChanged("NoOfSessions")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property NoOfMonths() As Integer
        Get
            Return _noOfMonths
        End Get
        Set(value As Integer)
            If (Not Object.Equals(_noOfMonths, value)) Then
                ChangeTracker.RecordOriginalValue("NoOfMonths", _noOfMonths)
                _noOfMonths = value
                OnPropertyChanged("NoOfMonths")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property NotifySessionNo() As Integer
        Get
            Return _notifySessionNo
        End Get
        Set(value As Integer)
            If (Not Object.Equals(_notifySessionNo, value)) Then
                ChangeTracker.RecordOriginalValue("NotifySessionNo", _notifySessionNo)
                _notifySessionNo = value
                OnPropertyChanged("NotifySessionNo")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property InvoiceSessionNo() As Integer
        Get
            Return _invoiceSessionNo
        End Get
        Set(value As Integer)
            If (Not Object.Equals(_invoiceSessionNo, value)) Then
                ChangeTracker.RecordOriginalValue("InvoiceSessionNo", _invoiceSessionNo)
                _invoiceSessionNo = value
                OnPropertyChanged("InvoiceSessionNo")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property ProvisionType() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _provisionType
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If (Not Object.Equals(_provisionType, value)) Then
                ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                _provisionType = value
                OnPropertyChanged("ProvisionType")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' A new instance already holds False here, so assigning False to it does nothing and
            ' does not mark the object Modified.
            If (Not Object.Equals(_archive, value)) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PupilFirstName() As String
        Get
            Return _pupilFirstName
        End Get
        Set(value As String)
            If (Not Object.Equals(_pupilFirstName, value)) Then
                ChangeTracker.RecordOriginalValue("PupilFirstName", _pupilFirstName)
                _pupilFirstName = value
                OnPropertyChanged("PupilFirstName")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PupilLastName() As String
        Get
            Return _pupilLastName
        End Get
        Set(value As String)
            If (Not Object.Equals(_pupilLastName, value)) Then
                ChangeTracker.RecordOriginalValue("PupilLastName", _pupilLastName)
                _pupilLastName = value
                OnPropertyChanged("PupilLastName")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property PupilID() As System.Guid
        Get
            Return _pupilID
        End Get
        Set(value As System.Guid)
            ' PupilID is a plain Guid, so it starts as Guid.Empty rather than Nothing until it is
            ' assigned.
            If (Not Object.Equals(_pupilID, value)) Then
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property LookedAfterChild() As Boolean
        Get
            Return _lookedAfterChild
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_lookedAfterChild, value)) Then
                ChangeTracker.RecordOriginalValue("LookedAfterChild", _lookedAfterChild)
                _lookedAfterChild = value
                OnPropertyChanged("LookedAfterChild")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property ActivityRateDsc() As String
        Get
            Return _activityRateDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_activityRateDsc, value)) Then
                ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                _activityRateDsc = value
                OnPropertyChanged("ActivityRateDsc")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SchoolName() As String
        Get
            Return _schoolName
        End Get
        Set(value As String)
            If (Not Object.Equals(_schoolName, value)) Then
                ChangeTracker.RecordOriginalValue("SchoolName", _schoolName)
                _schoolName = value
                OnPropertyChanged("SchoolName")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property SchoolFinancialCode() As String
        Get
            Return _schoolFinancialCode
        End Get
        Set(value As String)
            If (Not Object.Equals(_schoolFinancialCode, value)) Then
                ChangeTracker.RecordOriginalValue("SchoolFinancialCode", _schoolFinancialCode)
                _schoolFinancialCode = value
                OnPropertyChanged("SchoolFinancialCode")
            End If
        End Set
    End Property
    <DataMember()> _
    Public Property UPID() As String
        Get
            Return _uPID
        End Get
        Set(value As String)
            ' UPID is the last tracked property; its setter uses the same ordinal string
            ' comparison as the other string properties.
            If (Not Object.Equals(_uPID, value)) Then
                ChangeTracker.RecordOriginalValue("UPID", _uPID)
                _uPID = value
                OnPropertyChanged("UPID")
            End If
        End Set
    End Property
#End Region




#Region "ChangeTracking"

    ''' <summary>
    ''' The event is Private, so only this class can raise it; outside listeners subscribe through
    ''' the INotifyPropertyChanged interface, which the Implements clause maps onto it.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called by every primitive setter after the field is updated, so listeners see the new value
    ''' when they read the property.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' The state moves to Modified only from a state other than Added or Deleted. An Unchanged
        ' object becomes Modified, while an Added object stays Added and a Deleted one stays
        ' Deleted. Reading ChangeTracker here creates the tracker if none exists yet.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        ' RaiseEvent with no subscribers does nothing, so an object with no bound UI pays only for
        ' the state update.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the same event as OnPropertyChanged but leaves the tracker state untouched.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The key is BillingPeriodTypeID, not BillingPeriod, so two rows with the same type ID report
    ''' the same key.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return BillingPeriodTypeID
    End Function

	''' <summary>
	''' Returns a constant that does not depend on any property value.
	''' </summary>
	Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
		Return ""
	End Function

	''' <summary>
	''' A new list is built on every call, so a caller may change the returned list without
	''' affecting later callers. It names 16 properties in a fixed order.
	''' </summary>
	Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
		Dim lst As New List(Of String)

		' The names must match the property names exactly, since they are plain strings and are
		' not checked against the class.
		lst.Add("BillingPeriodTypeDsc")
				lst.Add("Debtor")
				lst.Add("ActivityRate")
				lst.Add("PayerRemission")
				lst.Add("Remission")
				lst.Add("Subsidy")
				lst.Add("SubsidyInvoiceTransID")
				lst.Add("Sponsor")
				lst.Add("SponsorInvoiceTransID")
				lst.Add("InvoiceTransID")
				lst.Add("Funding")
				lst.Add("ProvisionType")
				lst.Add("PupilFirstName")
				lst.Add("PupilLastName")
				lst.Add("ActivityRateDsc")
				lst.Add("SchoolName")

		Return lst
	End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' ToLower is called on the argument, so passing Nothing raises a NullReferenceException
        ' before the return. The lowered name is not used afterwards.
        Dim keyProp As String = ForeignKeyPropertyName.ToLower

		' Every property name, including the nullable Guid properties, yields Nothing, so no
		' parent type is resolved from this object.
		Return Nothing
    End Function

    ''' <summary>
    ''' No plural name is supplied; the result is a constant whatever the object holds.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Entity.GetType is called on the argument, so a Nothing argument raises a
        ' NullReferenceException.
        Dim entType As Type = Entity.GetType

        ' Returns False for every entity, so no collection on this object is changed.
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Like AddEntityToCollection, this needs a non-Nothing argument and always reports False
        ' without removing anything.
        Dim entType As Type = Entity.GetType

        Return False
    End Function

    'This function allows a user to obtain a copy of this object.
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The serializer is built for the exact type vwAllBillingPeriod, so the copy is always of
        ' that type even when called on a derived instance, and any members a subclass adds
        ' without being part of this contract are lost.
        Dim ser As New Runtime.Serialization.DataContractSerializer(GetType(vwAllBillingPeriod))

        Using ms As New IO.MemoryStream
            ' Every DataMember property is written, including ChangeTracker, so the copy carries
            ' the tracker state along with the values.
            ser.WriteObject(ms, Me)

            ' The stream is rewound after writing. Without this step ReadObject would start at the
            ' end of the stream and fail to read an object.
            ms.Position = 0
            ' The result is a separate instance. Its OnDeserializedMethod runs during ReadObject,
            ' so change tracking is already enabled on the copy when it is returned.
            Return CType(ser.ReadObject(ms), vwAllBillingPeriod)
        End Using
    End Function

	''' <summary>
	''' The tracker is exposed as a DataMember so contract serialization carries it. The backing
	''' field's NonSerialized mark applies only to the Serializable runtime-serialization path.
	''' </summary>
	<DataMember()> _
	Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
		Get
			' The tracker is created on first read, so callers and setters never see Nothing here.
			' The handler is attached at the same moment, so state changes are observed from the
			' start.
			If _changeTracker Is Nothing Then
				_changeTracker = New ObjectChangeTracker()
				' Attaching the handler here and in the setter is what lets a move to Deleted
				' reach ClearNavigationProperties.
				AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If

			Return _changeTracker
		End Get
		Set(ByVal value As ObjectChangeTracker)
			' The handler is detached from the old tracker first, so a replaced tracker can no
			' longer trigger this object's cleanup.
			If _changeTracker IsNot Nothing Then
				RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If

			' Assigning Nothing leaves no tracker and no handler; the next read of ChangeTracker
			' then creates a fresh one.
			_changeTracker = value

			' The handler is attached only to a non-Nothing tracker, which keeps exactly one
			' subscription on the current tracker.
			If _changeTracker IsNot Nothing Then
				AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
			End If
		End Set
	End Property
	''' <summary>
	''' Excluded from Serializable-style runtime serialization; the contract serializer reaches the
	''' tracker through the ChangeTracker property instead.
	''' </summary>
	<NonSerialized()> _
	Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Runs before the tracker's state changes. Only a move to Deleted has an effect; every other
    ''' new state is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Only the two serialization hooks below can set this, because the setter is Private. The
    ''' property setters in this class do not read it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before the serializer assigns any members, so IsDeserializing is True while the values
    ''' are being restored.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are restored. It clears the flag and then turns tracking on.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False

        ' If no tracker came through deserialization, reading ChangeTracker creates one here, so
        ' the enable call always has a target.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Empty here, so a move to Deleted has no effect on this class; subclasses can override it to
    ''' detach related objects.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region


#Region "Private Members"
		
	''' <summary>
	''' The backing fields start at their type defaults until assigned: Nothing for strings and
	''' nullable Guids, Guid.Empty, zero, Date.MinValue and False for the rest.
	''' </summary>
	Private _billingPeriodTypeDsc As String
	Private _billingPeriodTypeID As System.Guid
	Private _typeSourceID As System.Guid
	Private _billingPeriod As System.Guid
	Private _billingFromDate As Date
	Private _charge As Decimal
	Private _payerRemissionAmt As Decimal
	Private _remissionAmt As Decimal
	Private _subsidyAmt As Decimal
	Private _sponsorAmt As Decimal
	Private _siblingDiscountAmt As Decimal
	Private _enrolmentFee As Decimal
	Private _multiActivityDiscount As Decimal
	Private _coachFee As Decimal
	Private _goodsValue As Decimal
	Private _vATValue As Decimal
	Private _status As String
	Private _calculationDsc As String
	Private _billingNarrative As String
	''' <summary>
	''' The nullable Guid fields are the only Guid-typed ones that can hold Nothing; the plain Guid
	''' fields above default to Guid.Empty.
	''' </summary>
	Private _debtor As Global.System.Nullable(Of Global.System.Guid)
	Private _activityRate As Global.System.Nullable(Of Global.System.Guid)
	Private _payerRemission As Global.System.Nullable(Of Global.System.Guid)
	Private _remission As Global.System.Nullable(Of Global.System.Guid)
	Private _subsidy As Global.System.Nullable(Of Global.System.Guid)
	Private _subsidyInvoiceTransID As Global.System.Nullable(Of Global.System.Guid)
	Private _sponsor As Global.System.Nullable(Of Global.System.Guid)
	Private _sponsorInvoiceTransID As Global.System.Nullable(Of Global.System.Guid)
	Private _invoiceTransID As Global.System.Nullable(Of Global.System.Guid)
	Private _funding As Global.System.Nullable(Of Global.System.Guid)
	Private _adjustmentNarrative As String
	Private _adjustmentAmt As Decimal
	Private _billedNoOfSessions As Integer
	Private _billingPeriodDsc As String
	Private _billingType As System.Guid
	Private _fromDate As Date
	Private _toDate As Date
	Private _periodNo As Integer
	Private _periodYear As Integer
	Private _billingTypeDsc As String
	Private _periodType As String
	Private _noOfSessions As Integer
	Private _noOfMonths As Integer
	Private _notifySessionNo As Integer
	Private _invoiceSessionNo As Integer
	Private _provisionType As Global.System.Nullable(Of Global.System.Guid)
	''' <summary>
	''' The Boolean fields default to False, which matters for the no-change check in their setters.
	''' </summary>
	Private _archive As Boolean
	Private _pupilFirstName As String
	Private _pupilLastName As String
	Private _pupilID As System.Guid
	Private _lookedAfterChild As Boolean
	Private _activityRateDsc As String
	Private _schoolName As String
	Private _schoolFinancialCode As String
	Private _uPID As String

#End Region
End Class
End Namespace
