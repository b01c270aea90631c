' Holds one subscription member's billing-period charge row as a self-tracking entity: amounts,
' status and foreign-key Guids, plus references to ten related parent entities. Scalar setters
' record the old value in the ObjectChangeTracker and mark the row Modified. Reference setters run
' a Fixup method that moves this row between the parents' child collections and copies the
' parent's key into the matching foreign-key property. Foreign-key setters drop a loaded reference
' whose key no longer matches, so key and reference stay in step both ways. During DataContract
' deserialization IsDeserializing suppresses all of this, and tracking switches on when
' deserialization ends.
Option Strict Off

#Region "Usings"

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Newtonsoft.Json

Imports System.Linq

Imports System.Runtime.CompilerServices
Imports Tortenix.Manager.DataObject

#End Region

Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write a shared object once and link later
''' occurrences to it, which the cyclic parent/child graph built by the Fixup methods needs. The
''' KnownType list names the related entity types that the reference properties can carry.
''' </summary>
<DataContractAttribute(IsReference:=True), Serializable()>
<KnownType(GetType(tblBillingPeriod))>
<KnownType(GetType(tblDLInvoice))>
<KnownType(GetType(tblFunding))>
<KnownType(GetType(tblSponsor))>
<KnownType(GetType(tblSubscriptionMember))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
Public Class tblSubscriptionMemberBillingPeriod
    Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged


#Region "Private Member Variables"
    ''' <summary>
    ''' Primary key; EntityKey returns it, and the public setter refuses changes once the row is
    ''' tracked in any state other than Added.
    ''' </summary>
    Private _subscriptionMemberBillingPeriod As Guid
    Private _subscriptionMemberID As Guid
    Private _billingPeriod As Guid
    Private _activityRate As Guid
    ''' <summary>
    ''' Nullable foreign keys, like the invoice, funding, sponsor and sponsor-invoice keys below.
    ''' Their Fixup methods clear them to Nothing when the matching reference is removed, while the
    ''' non-nullable Guid keys keep their last value.
    ''' </summary>
    Private _payerRemission As Nullable(Of Guid)
    Private _remission As Nullable(Of Guid)
    Private _charge As Decimal
    Private _payerRemissionAmt As Decimal
    Private _remissionAmt As Decimal
    Private _siblingDiscountAmt As Decimal
    Private _multiMemberDiscount As Decimal
    Private _enrolmentFee As Decimal
    Private _goodsValue As Decimal
    Private _vATValue As Decimal
    Private _status As String
    Private _calculationDsc As String
    Private _billingNarrative As String
    Private _debtor As Guid
    Private _invoiceTransID As Nullable(Of Guid)
    Private _funding As Nullable(Of Guid)
    Private _billingFromDate As Date
    Private _sponsor As Nullable(Of Guid)
    Private _sponsorAmt As Decimal
    Private _sponsorInvoiceTransID As Nullable(Of Guid)

    ''' <summary>
    ''' Loaded parent references, one per foreign key, each kept in step with its key by the Fixup
    ''' method and key setter of the same relation. There are two tblDLInvoice fields and two
    ''' tblRemission fields because the row refers to each of those types through two different
    ''' keys.
    ''' </summary>
    Private _tblBillingPeriod As tblBillingPeriod
    Private _tblDLInvoiceByInvoiceTransID As tblDLInvoice
    Private _tblDLInvoiceBySponsorInvoiceTransID As tblDLInvoice
    Private _tblFunding As tblFunding
    Private _tblSponsor As tblSponsor
    Private _tblSubscriptionMember As tblSubscriptionMember
    Private _tblActivityRate As tblActivityRate
    Private _tblDebtor As tblDebtor
    Private _tblRemissionByRemission As tblRemission
    Private _tblRemissionByPayerRemission As tblRemission
#End Region
#Region "Constructors"
''' <summary>
''' Default constructor without parameters.
''' </summary>
''' <remarks>
''' This constructor can be used when creating a new instance of the tblSubscriptionMemberBillingPeriod class.
''' </remarks>
Public Sub New()


        ' Assigning a new key runs the key setter's guard, which allows the change while tracking
        ' is disabled or the state is Added.
        Me.SubscriptionMemberBillingPeriod = Guid.NewGuid
        ' Nothing converts to Guid.Empty here, and the field already holds that, so Object.Equals
        ' in the setter sees no change and nothing is recorded. The same holds for the other Guid
        ' and nullable assignments below.
        Me.BillingPeriod = Nothing
        ' Option Strict Off lets the Double literal 0.0 convert implicitly to Decimal. The field
        ' already holds zero, so these zero assignments leave the setters without effect.
        Me.Charge = 0.0
        Me.PayerRemissionAmt = 0.0
        Me.RemissionAmt = 0.0
        Me.SiblingDiscountAmt = 0.0
        Me.EnrolmentFee = 0.0
        Me.MultiMemberDiscount = 0.0
        Me.GoodsValue = 0.0
        Me.VATValue = 0.0
        ' Status differs from the field's initial Nothing, so this assignment does pass through
        ' RecordOriginalValue and OnPropertyChanged, and new rows start with status R.
        Me.Status = "R"
        ' The two text columns start as strings rather than Nothing, so readers get a non-null
        ' value on a new row; like Status, these assignments count as changes in their setters.
        Me.CalculationDsc = ""
        Me.BillingNarrative = ""
        Me.SubscriptionMemberID = Nothing
        Me.Debtor = Nothing
        Me.ActivityRate = Nothing
        ' PayerRemission, Remission and InvoiceTransID are already Nothing, so these lines change
        ' nothing; Funding, Sponsor and SponsorInvoiceTransID are simply left at their default
        ' Nothing.
        Me.PayerRemission = Nothing
        Me.Remission = Nothing
        Me.InvoiceTransID = Nothing

    End Sub


#End Region


#Region "Properties"

    ''' <summary>
    ''' Plain auto-properties from here to BillingPeriodNo: they are serialized but untracked and
    ''' absent from GetDataboundProperties. Setting them neither records an original value nor
    ''' changes the object state.
    ''' </summary>
    <DataMember()>
    Public Property PayerName As String

    <DataMember()>
    Public Property RemissionDsc As String

    <DataMember()>
    Public Property SponsorDsc As String

    <DataMember()>
    Public Property BillingPeriodDsc As String

    <DataMember()>
    Public Property BillingPeriodYear As Short

    <DataMember()>
    Public Property BillingPeriodNo As Byte
#End Region

#Region "Entity Implemenentation"


    ''' <summary>
    ''' The key is read straight from the field, so it is the Guid made in the constructor unless it
    ''' was replaced through the guarded setter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _subscriptionMemberBillingPeriod
    End Function

    ''' <summary>
    ''' Fixed readable label for this entity type, identical for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Subscription Member Billing Period"
    End Function

    ''' <summary>
    ''' Builds a new list on each call holding the 23 stored column properties: every foreign key
    ''' and value column. It leaves out the primary key, the ten reference properties and the
    ''' display-only auto-properties.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lProperties As New List(Of String)

        lProperties.Add("SubscriptionMemberID")
        lProperties.Add("BillingPeriod")
        lProperties.Add("ActivityRate")
        lProperties.Add("PayerRemission")
        lProperties.Add("Remission")
        lProperties.Add("Charge")
        lProperties.Add("PayerRemissionAmt")
        lProperties.Add("RemissionAmt")
        lProperties.Add("SiblingDiscountAmt")
        lProperties.Add("MultiMemberDiscount")
        lProperties.Add("EnrolmentFee")
        lProperties.Add("GoodsValue")
        lProperties.Add("VATValue")
        lProperties.Add("Status")
        lProperties.Add("CalculationDsc")
        lProperties.Add("BillingNarrative")
        lProperties.Add("Debtor")
        lProperties.Add("InvoiceTransID")
        lProperties.Add("Funding")
        lProperties.Add("BillingFromDate")
        lProperties.Add("Sponsor")
        lProperties.Add("SponsorAmt")
        lProperties.Add("SponsorInvoiceTransID")


        Return lProperties
    End Function

    ''' <summary>
    ''' Matches on the lower-cased name, so "InvoiceTransID" and "invoicetransid" both reach the
    ''' tblDLInvoice case. Each of the ten foreign keys in GetDataboundProperties has a case; plain
    ''' columns and unknown names fall through to Nothing. A Nothing argument throws at the ToLower
    ''' call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "billingperiod"
                Return GetType(tblBillingPeriod)

            ' Two keys map to tblDLInvoice and two to tblRemission, so the returned type alone
            ' does not show which relation a name belongs to.
            Case "invoicetransid"
                Return GetType(tblDLInvoice)

            Case "sponsorinvoicetransid"
                Return GetType(tblDLInvoice)

            Case "funding"
                Return GetType(tblFunding)

            Case "sponsor"
                Return GetType(tblSponsor)

            Case "subscriptionmemberid"
                Return GetType(tblSubscriptionMember)

            Case "activityrate"
                Return GetType(tblActivityRate)

            Case "debtor"
                Return GetType(tblDebtor)

            Case "remission"
                Return GetType(tblRemission)

            Case "payerremission"
                Return GetType(tblRemission)

        End Select

        ' Reached for any name without a case, such as "Charge", so callers get Nothing rather
        ' than an exception.
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblSubscriptionMemberBillingPeriods"
    End Function

    ''' <summary>
    ''' The Select Case has no branches, so every call returns False and Entity is not added
    ''' anywhere; this class holds no child collections of its own. A Nothing Entity throws at the
    ''' GetType call.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.GetType
        End Select

        Return False
    End Function

    ''' <summary>
    ''' As with AddEntityToCollection, there is no branch, so every call returns False and nothing
    ''' is removed.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.GetType
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Copies the entity by writing it to a memory stream with DataContractSerializer and reading
    ''' it back. The reference properties and ChangeTracker are DataMembers, so the copy includes
    ''' the related entities reachable from this row, rebuilt as new objects with shared references
    ''' kept by IsReference. ReadObject runs the deserialization callbacks, so the copy comes back
    ''' with IsDeserializing False and ChangeTrackingEnabled True.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        'Serialize Object in order to clone
        Dim ser As New DataContractSerializer(GetType(tblSubscriptionMemberBillingPeriod))
        Using memStream As New MemoryStream
            ser.WriteObject(memStream, Me)
            ' Rewinds to the start after writing; without it ReadObject would begin at the end of
            ' the stream and find no data.
            memStream.Position = 0
            Dim clonedEntity As tblSubscriptionMemberBillingPeriod = DirectCast(ser.ReadObject(memStream), tblSubscriptionMemberBillingPeriod)
            Return clonedEntity
        End Using
    End Function


    <DataMember()>
    Public Property SubscriptionMemberBillingPeriod As Guid
        Get
            Return _subscriptionMemberBillingPeriod
        End Get
        Set
            ' Assigning the same value is ignored before any check. With tracking enabled and the
            ' state Unchanged, a different Guid throws. In the Added state, or with tracking
            ' disabled, the new key is stored and PropertyChanged is raised.
            If Not Object.Equals(_subscriptionMemberBillingPeriod, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'SubscriptionMemberBillingPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _subscriptionMemberBillingPeriod = value
                OnPropertyChanged("SubscriptionMemberBillingPeriod")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SubscriptionMemberID As Guid
        Get
            Return _subscriptionMemberID
        End Get
        Set
            ' Order matters here. The old key is recorded first, then a loaded
            ' tblSubscriptionMember whose key differs from the new value is dropped, and only then
            ' is the field replaced. Dropping the reference runs FixuptblSubscriptionMember, which
            ' removes this row from that member's collection but leaves this non-nullable key
            ' alone.
            If Not Object.Equals(_subscriptionMemberID, value) Then
                ChangeTracker.RecordOriginalValue("SubscriptionMemberID", _subscriptionMemberID)
                ' Skipped during deserialization, so restoring the key from the stream does not
                ' discard a reference restored alongside it.
                If Not IsDeserializing Then
                    If tblSubscriptionMember IsNot Nothing AndAlso Not Object.Equals(tblSubscriptionMember.SubscriptionMemberId, value) Then
                        tblSubscriptionMember = Nothing
                    End If
                End If
                _subscriptionMemberID = value
                OnPropertyChanged("SubscriptionMemberID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property BillingPeriod As Guid
        Get
            Return _billingPeriod
        End Get
        Set
            ' Same pattern as SubscriptionMemberID, compared against
            ' tblBillingPeriod.BillingPeriod. FixuptblBillingPeriod also calls this setter when a
            ' billing period is attached.
            If Not Object.Equals(_billingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                If Not IsDeserializing Then
                    If tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(tblBillingPeriod.BillingPeriod, value) Then
                        tblBillingPeriod = Nothing
                    End If
                End If
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ActivityRate As Guid
        Get
            Return _activityRate
        End Get
        Set
            ' Same non-nullable pattern for the activity rate: a mismatching tblActivityRate is
            ' dropped and ActivityRate is not written back by the fixup.
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                        tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PayerRemission and Remission both point at tblRemission rows through separate references, so
    ''' changing one key never drops the other reference.
    ''' </summary>
    <DataMember()>
    Public Property PayerRemission As Nullable(Of Guid)
        Get
            Return _payerRemission
        End Get
        Set
            ' Trace, when the loaded tblRemissionByPayerRemission carries the stored key and a
            ' different Guid is assigned. Clearing the reference runs
            ' FixuptblRemissionByPayerRemission, which finds no reference and, with skipKeys
            ' False, assigns Nothing back into this setter. That inner call stores Nothing and
            ' raises PropertyChanged, then this call stores value and raises it again, so
            ' listeners see two PayerRemission changes.
            If Not Object.Equals(_payerRemission, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                If Not IsDeserializing Then
                    If tblRemissionByPayerRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByPayerRemission.Remission, value) Then
                        tblRemissionByPayerRemission = Nothing
                    End If
                End If
                _payerRemission = value
                OnPropertyChanged("PayerRemission")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Remission As Nullable(Of Guid)
        Get
            Return _remission
        End Get
        Set
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If tblRemissionByRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByRemission.Remission, value) Then
                        tblRemissionByRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A plain value column: the old amount is recorded, the new one stored, and the row marked
    ''' Modified. Object.Equals compares boxed Decimals by value, so replacing 10.0 with 10.00
    ''' counts as no change.
    ''' </summary>
    <DataMember()>
    Public Property Charge As Decimal
        Get
            Return _charge
        End Get
        Set
            If Not Object.Equals(_charge, value) Then
                ChangeTracker.RecordOriginalValue("Charge", _charge)

                _charge = value
                OnPropertyChanged("Charge")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PayerRemissionAmt As Decimal
        Get
            Return _payerRemissionAmt
        End Get
        Set
            If Not Object.Equals(_payerRemissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)

                _payerRemissionAmt = value
                OnPropertyChanged("PayerRemissionAmt")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RemissionAmt As Decimal
        Get
            Return _remissionAmt
        End Get
        Set
            If Not Object.Equals(_remissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)

                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SiblingDiscountAmt As Decimal
        Get
            Return _siblingDiscountAmt
        End Get
        Set
            If Not Object.Equals(_siblingDiscountAmt, value) Then
                ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)

                _siblingDiscountAmt = value
                OnPropertyChanged("SiblingDiscountAmt")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property MultiMemberDiscount As Decimal
        Get
            Return _multiMemberDiscount
        End Get
        Set
            If Not Object.Equals(_multiMemberDiscount, value) Then
                ChangeTracker.RecordOriginalValue("MultiMemberDiscount", _multiMemberDiscount)

                _multiMemberDiscount = value
                OnPropertyChanged("MultiMemberDiscount")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property EnrolmentFee As Decimal
        Get
            Return _enrolmentFee
        End Get
        Set
            If Not Object.Equals(_enrolmentFee, value) Then
                ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)

                _enrolmentFee = value
                OnPropertyChanged("EnrolmentFee")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GoodsValue As Decimal
        Get
            Return _goodsValue
        End Get
        Set
            If Not Object.Equals(_goodsValue, value) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)

                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property VATValue As Decimal
        Get
            Return _vATValue
        End Get
        Set
            If Not Object.Equals(_vATValue, value) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)

                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Object.Equals compares string content and case, so an equal string from another source is
    ''' ignored while "R" to "r" is recorded as a change.
    ''' </summary>
    <DataMember()>
    Public Property Status As String
        Get
            Return _status
        End Get
        Set
            If Not Object.Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)

                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CalculationDsc As String
        Get
            Return _calculationDsc
        End Get
        Set
            If Not Object.Equals(_calculationDsc, value) Then
                ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)

                _calculationDsc = value
                OnPropertyChanged("CalculationDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property BillingNarrative As String
        Get
            Return _billingNarrative
        End Get
        Set
            If Not Object.Equals(_billingNarrative, value) Then
                ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)

                _billingNarrative = value
                OnPropertyChanged("BillingNarrative")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Debtor is non-nullable like SubscriptionMemberID, so a mismatching tblDebtor is dropped
    ''' without the key being written back.
    ''' </summary>
    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _debtor
        End Get
        Set
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
                        tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared against the invoice's TransID. tblDLInvoiceBySponsorInvoiceTransID may hold the
    ''' same invoice object and is unaffected, because it follows SponsorInvoiceTransID.
    ''' </summary>
    <DataMember()>
    Public Property InvoiceTransID As Nullable(Of Guid)
        Get
            Return _invoiceTransID
        End Get
        Set
            If Not Object.Equals(_invoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                If Not IsDeserializing Then
                    If tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(tblDLInvoiceByInvoiceTransID.TransID, value) Then
                        tblDLInvoiceByInvoiceTransID = Nothing
                    End If
                End If
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Funding is nullable, so when a mismatching tblFunding is dropped, FixuptblFunding first sets
    ''' Funding to Nothing through this same setter, and then this call stores the new value.
    ''' </summary>
    <DataMember()>
    Public Property Funding As Nullable(Of Guid)
        Get
            Return _funding
        End Get
        Set
            If Not Object.Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    If tblFunding IsNot Nothing AndAlso Not Object.Equals(tblFunding.Funding, value) Then
                        tblFunding = Nothing
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date column with no related reference. Object.Equals compares the full Date including its
    ''' time, so the same day at a different time counts as a change.
    ''' </summary>
    <DataMember()>
    Public Property BillingFromDate As Date
        Get
            Return _billingFromDate
        End Get
        Set
            If Not Object.Equals(_billingFromDate, value) Then
                ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)

                _billingFromDate = value
                OnPropertyChanged("BillingFromDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sponsor and SponsorAmt are separate columns: changing the sponsor key does not adjust
    ''' SponsorAmt.
    ''' </summary>
    <DataMember()>
    Public Property Sponsor As Nullable(Of Guid)
        Get
            Return _sponsor
        End Get
        Set
            If Not Object.Equals(_sponsor, value) Then
                ChangeTracker.RecordOriginalValue("Sponsor", _sponsor)
                If Not IsDeserializing Then
                    If tblSponsor IsNot Nothing AndAlso Not Object.Equals(tblSponsor.Sponsor, value) Then
                        tblSponsor = Nothing
                    End If
                End If
                _sponsor = value
                OnPropertyChanged("Sponsor")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SponsorAmt As Decimal
        Get
            Return _sponsorAmt
        End Get
        Set
            If Not Object.Equals(_sponsorAmt, value) Then
                ChangeTracker.RecordOriginalValue("SponsorAmt", _sponsorAmt)

                _sponsorAmt = value
                OnPropertyChanged("SponsorAmt")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SponsorInvoiceTransID As Nullable(Of Guid)
        Get
            Return _sponsorInvoiceTransID
        End Get
        Set
            If Not Object.Equals(_sponsorInvoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("SponsorInvoiceTransID", _sponsorInvoiceTransID)
                If Not IsDeserializing Then
                    If tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(tblDLInvoiceBySponsorInvoiceTransID.TransID, value) Then
                        tblDLInvoiceBySponsorInvoiceTransID = Nothing
                    End If
                End If
                _sponsorInvoiceTransID = value
                OnPropertyChanged("SponsorInvoiceTransID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference setters compare by identity, so assigning a different object for the same billing
    ''' period still runs the fixup. The field is set before FixuptblBillingPeriod runs, because the
    ''' fixup reads the new reference through the property and receives only the old one as
    ''' previousValue.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingPeriod As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                ' This event does not change the object state; any state change comes from the key
                ' assignment inside the fixup.
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Paired with InvoiceTransID and the invoice's
    ''' tblSubscriptionMemberBillingPeriodByInvoiceTransID collection. The next property uses the
    ''' same type with a different key and collection.
    ''' </summary>
    <DataMember()>
    Public Property tblDLInvoiceByInvoiceTransID As tblDLInvoice
        Get
            Return _tblDLInvoiceByInvoiceTransID
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDLInvoiceByInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceByInvoiceTransID
                _tblDLInvoiceByInvoiceTransID = value
                FixuptblDLInvoiceByInvoiceTransID(previousValue)
                OnNavigationPropertyChanged("tblDLInvoiceByInvoiceTransID")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblDLInvoiceBySponsorInvoiceTransID As tblDLInvoice
        Get
            Return _tblDLInvoiceBySponsorInvoiceTransID
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDLInvoiceBySponsorInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceBySponsorInvoiceTransID
                _tblDLInvoiceBySponsorInvoiceTransID = value
                FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue)
                OnNavigationPropertyChanged("tblDLInvoiceBySponsorInvoiceTransID")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Paired with Funding and the funding's tblSubscriptionMemberBillingPeriods collection;
    ''' assigning Nothing also clears Funding through the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblFunding As tblFunding
        Get
            Return _tblFunding
        End Get
        Set
            If Not Object.ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblSponsor As tblSponsor
        Get
            Return _tblSponsor
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSponsor, value) Then
                Dim previousValue As tblSponsor = _tblSponsor
                _tblSponsor = value
                FixuptblSponsor(previousValue)
                OnNavigationPropertyChanged("tblSponsor")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblSubscriptionMember As tblSubscriptionMember
        Get
            Return _tblSubscriptionMember
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSubscriptionMember, value) Then
                Dim previousValue As tblSubscriptionMember = _tblSubscriptionMember
                _tblSubscriptionMember = value
                FixuptblSubscriptionMember(previousValue)
                OnNavigationPropertyChanged("tblSubscriptionMember")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblActivityRate As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set
            If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblDebtor As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Paired with Remission and the tblSubscriptionMemberBillingPeriodByRemission collection.
    ''' tblRemissionByPayerRemission below uses PayerRemission and a different collection on the
    ''' same type.
    ''' </summary>
    <DataMember()>
    Public Property tblRemissionByRemission As tblRemission
        Get
            Return _tblRemissionByRemission
        End Get
        Set
            If Not Object.ReferenceEquals(_tblRemissionByRemission, value) Then
                Dim previousValue As tblRemission = _tblRemissionByRemission
                _tblRemissionByRemission = value
                FixuptblRemissionByRemission(previousValue)
                OnNavigationPropertyChanged("tblRemissionByRemission")
            End If
        End Set
    End Property


    <DataMember()>
    Public Property tblRemissionByPayerRemission As tblRemission
        Get
            Return _tblRemissionByPayerRemission
        End Get
        Set
            If Not Object.ReferenceEquals(_tblRemissionByPayerRemission, value) Then
                Dim previousValue As tblRemission = _tblRemissionByPayerRemission
                _tblRemissionByPayerRemission = value
                FixuptblRemissionByPayerRemission(previousValue)
                OnNavigationPropertyChanged("tblRemissionByPayerRemission")
            End If
        End Set
    End Property


#End Region

#Region "ChangeTracking"


    ''' <summary>
    ''' Rows in the Added or Deleted state keep that state, and any other state becomes Modified, so
    ''' an Unchanged row turns Modified on its first real column change. This method does not check
    ''' ChangeTrackingEnabled itself. The event is raised after the state update, so handlers
    ''' already see the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' Reference changes only raise the event; the state moves only if the fixup also writes a
    ''' different foreign key through OnPropertyChanged.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but reachable through INotifyPropertyChanged, so binding code subscribes
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' NonSerialized affects only the Serializable path; the DataMember ChangeTracker property
    ''' below carries the tracker for DataContract serialization.
    ''' </summary>
    <NonSerialized> _
    Private _changeTracker As ObjectChangeTracker


    ''' <summary>
    ''' Created on first read, so code can use ChangeTracker without a null check, and the new
    ''' tracker is wired to HandleObjectStateChanging at once.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler moves from the old tracker to the new one, so only the current tracker's
            ' Deleted transition can clear this row's references. Assigning Nothing only unhooks
            ' the handler, and the next read creates a fresh tracker.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property


    ''' <summary>
    ''' When the state is about to become Deleted, every reference is dropped. Through the fixups
    ''' this removes the row from each parent's child collection and sets the nullable foreign keys
    ''' to Nothing.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the deserialization callbacks; the key setters and Fixup methods read it to skip
    ''' graph maintenance while the serializer fills the properties.
    ''' </summary>
    Private _isDeserializing As Boolean

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property


    ''' <summary>
    ''' Runs before any member is read, so every setter the serializer calls sees IsDeserializing
    ''' True.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub


    ''' <summary>
    ''' Runs after all members are restored: fixup resumes and tracking switches on, so a
    ''' deserialized row, including one made by Clone, records changes from here on.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub


    ''' <summary>
    ''' Each assignment runs its setter and Fixup method; being Overridable lets a subclass clear
    ''' references of its own as well.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblBillingPeriod = Nothing
        tblDLInvoiceByInvoiceTransID = Nothing
        tblDLInvoiceBySponsorInvoiceTransID = Nothing
        tblFunding = Nothing
        tblSponsor = Nothing
        tblSubscriptionMember = Nothing
        tblActivityRate = Nothing
        tblDebtor = Nothing
        tblRemissionByRemission = Nothing
        tblRemissionByPayerRemission = Nothing
    End Sub


#End Region

    ''' <summary>
    ''' Keeps both ends in step after tblBillingPeriod changes: the row is removed from the old
    ''' period's collection, added to the new one's, and the period's key is copied into
    ''' BillingPeriod. Because BillingPeriod is non-nullable, detaching to Nothing leaves it at its
    ''' last value.
    ''' </summary>
    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        ' During deserialization both ends are restored from the stream, so no collection or key
        ' is touched and no original value is recorded.
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblBillingPeriod IsNot Nothing Then
            ' The Contains check keeps the row from being listed twice when the parent already
            ' holds it.
            If Not tblBillingPeriod.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblBillingPeriod.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            ' This goes through the BillingPeriod setter, whose reference check finds a matching
            ' key and keeps tblBillingPeriod; if the key differs, the row is marked Modified.
            BillingPeriod = tblBillingPeriod.BillingPeriod
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' Worked case: period A is replaced by B, which records A. Setting A back finds A
            ' stored as the original and removes the entry, so the reference no longer counts as
            ' changed. Replacing B with C instead calls RecordOriginalValue with B.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso (tblBillingPeriod Is Me.ChangeTracker.OriginalValues("tblBillingPeriod")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' A parent attached while untracked has StartTracking called on it, so the parent
            ' records its own later changes.
            If tblBillingPeriod IsNot Nothing AndAlso Not tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same steps as FixuptblBillingPeriod, on the invoice's
    ''' tblSubscriptionMemberBillingPeriodByInvoiceTransID collection. Because InvoiceTransID is
    ''' nullable, detaching the invoice also sets it to Nothing unless skipKeys is True. The
    ''' property setter passes only previousValue, so skipKeys is False there.
    ''' </summary>
    Private Sub FixuptblDLInvoiceByInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Remove(Me)
        End If

        If tblDLInvoiceByInvoiceTransID IsNot Nothing Then
            If Not tblDLInvoiceByInvoiceTransID.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Contains(Me) Then
                tblDLInvoiceByInvoiceTransID.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Add(Me)
            End If

            InvoiceTransID = tblDLInvoiceByInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            InvoiceTransID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceByInvoiceTransID") AndAlso (tblDLInvoiceByInvoiceTransID Is Me.ChangeTracker.OriginalValues("tblDLInvoiceByInvoiceTransID")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblDLInvoiceByInvoiceTransID")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblDLInvoiceByInvoiceTransID", previousValue)
            End If
            If tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not tblDLInvoiceByInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                tblDLInvoiceByInvoiceTransID.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Counterpart of the invoice fixup above for the sponsor invoice, with its own collection and
    ''' SponsorInvoiceTransID key. One invoice object can therefore be attached through both
    ''' references without either fixup touching the other.
    ''' </summary>
    Private Sub FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Remove(Me)
        End If

        If tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then
            If Not tblDLInvoiceBySponsorInvoiceTransID.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Contains(Me) Then
                tblDLInvoiceBySponsorInvoiceTransID.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Add(Me)
            End If

            SponsorInvoiceTransID = tblDLInvoiceBySponsorInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            SponsorInvoiceTransID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceBySponsorInvoiceTransID") AndAlso (tblDLInvoiceBySponsorInvoiceTransID Is Me.ChangeTracker.OriginalValues("tblDLInvoiceBySponsorInvoiceTransID")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblDLInvoiceBySponsorInvoiceTransID")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblDLInvoiceBySponsorInvoiceTransID", previousValue)
            End If
            If tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not tblDLInvoiceBySponsorInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                tblDLInvoiceBySponsorInvoiceTransID.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Nullable-key form for funding: the funding's tblSubscriptionMemberBillingPeriods collection
    ''' is updated, and Funding is taken from the parent or cleared to Nothing on detach.
    ''' </summary>
    Private Sub FixuptblFunding(previousValue As tblFunding, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblFunding IsNot Nothing Then
            If Not tblFunding.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblFunding.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            Funding = tblFunding.Funding
        ElseIf Not skipKeys Then
            Funding = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso (tblFunding Is Me.ChangeTracker.OriginalValues("tblFunding")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                tblFunding.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same nullable-key pattern for the sponsor; SponsorAmt is not adjusted when the sponsor
    ''' changes or is removed.
    ''' </summary>
    Private Sub FixuptblSponsor(previousValue As tblSponsor, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblSponsor IsNot Nothing Then
            If Not tblSponsor.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblSponsor.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            Sponsor = tblSponsor.Sponsor
        ElseIf Not skipKeys Then
            Sponsor = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSponsor") AndAlso (tblSponsor Is Me.ChangeTracker.OriginalValues("tblSponsor")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblSponsor")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblSponsor", previousValue)
            End If
            If tblSponsor IsNot Nothing AndAlso Not tblSponsor.ChangeTracker.ChangeTrackingEnabled Then
                tblSponsor.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Non-nullable-key form with no skipKeys parameter: detaching the member removes this row from
    ''' its collection, but SubscriptionMemberID keeps its last Guid.
    ''' </summary>
    Private Sub FixuptblSubscriptionMember(previousValue As tblSubscriptionMember)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblSubscriptionMember IsNot Nothing Then
            If Not tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            ' Written through the SubscriptionMemberID setter, which compares against this same
            ' value and so keeps the new reference.
            SubscriptionMemberID = tblSubscriptionMember.SubscriptionMemberId
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSubscriptionMember") AndAlso (tblSubscriptionMember Is Me.ChangeTracker.OriginalValues("tblSubscriptionMember")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblSubscriptionMember")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblSubscriptionMember", previousValue)
            End If
            If tblSubscriptionMember IsNot Nothing AndAlso Not tblSubscriptionMember.ChangeTracker.ChangeTrackingEnabled Then
                tblSubscriptionMember.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Non-nullable-key form for the activity rate, following the same steps as
    ''' FixuptblSubscriptionMember.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblActivityRate IsNot Nothing Then
            If Not tblActivityRate.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblActivityRate.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            ActivityRate = tblActivityRate.ActivityRate
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (tblActivityRate Is Me.ChangeTracker.OriginalValues("tblActivityRate")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRate.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Non-nullable-key form for the debtor. After a Deleted transition, ClearNavigationProperties
    ''' reaches this method with the reference at Nothing, so Debtor keeps its Guid.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriods.Remove(Me)
        End If

        If tblDebtor IsNot Nothing Then
            If Not tblDebtor.tblSubscriptionMemberBillingPeriods.Contains(Me) Then
                tblDebtor.tblSubscriptionMemberBillingPeriods.Add(Me)
            End If

            Debtor = tblDebtor.Debtor
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (tblDebtor Is Me.ChangeTracker.OriginalValues("tblDebtor")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                tblDebtor.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Nullable-key form on tblRemission's tblSubscriptionMemberBillingPeriodByRemission
    ''' collection. PayerRemission uses a different collection, so one remission can be attached
    ''' both ways.
    ''' </summary>
    Private Sub FixuptblRemissionByRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriodByRemission.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriodByRemission.Remove(Me)
        End If

        If tblRemissionByRemission IsNot Nothing Then
            If Not tblRemissionByRemission.tblSubscriptionMemberBillingPeriodByRemission.Contains(Me) Then
                tblRemissionByRemission.tblSubscriptionMemberBillingPeriodByRemission.Add(Me)
            End If

            ' This and the payer fixup both read the parent's Remission key; which local key
            ' receives it depends only on which reference was set.
            Remission = tblRemissionByRemission.Remission
        ElseIf Not skipKeys Then
            Remission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemission") AndAlso (tblRemissionByRemission Is Me.ChangeTracker.OriginalValues("tblRemissionByRemission")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblRemissionByRemission")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblRemissionByRemission", previousValue)
            End If
            If tblRemissionByRemission IsNot Nothing AndAlso Not tblRemissionByRemission.ChangeTracker.ChangeTrackingEnabled Then
                tblRemissionByRemission.StartTracking()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Payer counterpart of the fixup above, keeping PayerRemission and
    ''' tblRemissionByPayerRemission in step through the
    ''' tblSubscriptionMemberBillingPeriodByPayerRemission collection.
    ''' </summary>
    Private Sub FixuptblRemissionByPayerRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMemberBillingPeriodByPayerRemission.Contains(Me) Then
            previousValue.tblSubscriptionMemberBillingPeriodByPayerRemission.Remove(Me)
        End If

        If tblRemissionByPayerRemission IsNot Nothing Then
            If Not tblRemissionByPayerRemission.tblSubscriptionMemberBillingPeriodByPayerRemission.Contains(Me) Then
                tblRemissionByPayerRemission.tblSubscriptionMemberBillingPeriodByPayerRemission.Add(Me)
            End If

            PayerRemission = tblRemissionByPayerRemission.Remission
        ElseIf Not skipKeys Then
            PayerRemission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemission") AndAlso (tblRemissionByPayerRemission Is Me.ChangeTracker.OriginalValues("tblRemissionByPayerRemission")) Then
                ' Original value has been restored to the current value, so 
                ' remove the original value from the modified properties
                Me.ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemission")
            Else
                ' Record the original value
                Me.ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemission", previousValue)
            End If
            If tblRemissionByPayerRemission IsNot Nothing AndAlso Not tblRemissionByPayerRemission.ChangeTracker.ChangeTrackingEnabled Then
                tblRemissionByPayerRemission.StartTracking()
            End If
        End If
    End Sub

End Class

End Namespace
