' Holds one subscription application as a self-tracking entity: scalar properties carry its key,
' foreign keys and billing figures, and navigation properties carry the related parent entities.
' Each scalar setter skips equal values, records the old value in the ObjectChangeTracker and
' raises PropertyChanged, which also marks an unchanged entity Modified. Foreign-key setters and
' navigation setters keep each other in step: a key that stops matching its loaded parent drops
' that parent, and assigning a parent runs a Fixup routine that moves this object between the
' parents' child collections and copies the parent's key in. Deserialization callbacks pause that
' fixup while a graph is read, then turn tracking on.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write each object once and refer back to it by
''' id, so the two-way links (a parent listing this object in a child collection while this object
''' points at the parent) serialize without endless recursion. The KnownType list names every parent
''' type that can appear through the navigation members, so the serializer accepts them when
''' reading.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblBillingPeriod))> _
<KnownType(GetType(tblDepartment))> _
<KnownType(GetType(tblDLInvoice))> _
<KnownType(GetType(tblFunding))> _
<KnownType(GetType(tblLedgerCode))> _
<KnownType(GetType(tblSponsor))> _
<KnownType(GetType(tblSubscription))> _
<KnownType(GetType(tblSubscriptionMember))> _
<KnownType(GetType(tblActivityRate))> _
<KnownType(GetType(tblPupil))> _
<KnownType(GetType(tblDebtor))> _
<KnownType(GetType(tblRemission))> _
Public Class tblSubscriptionApplication
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"


    ''' <summary>
    ''' Only the key assignment changes anything here; each other value equals the default of its
    ''' backing field, so the setter's equality check skips it and no original value or
    ''' PropertyChanged is recorded.
    ''' </summary>
    Public Sub New()
        ' A fresh Guid gives each new instance its own key. This is normally the first touch of
        ' ChangeTracker, whose getter creates the tracker and hooks HandleObjectStateChanging; the
        ' key setter then checks tracking and state before accepting the value.
        Me.SubscriptionApplicationID = Guid.NewGuid
        ' Guid fields start as Guid.Empty, so this and the next five key assignments find the
        ' value unchanged and do nothing, leaving any navigation property untouched.
        Me.SubscriptionID = System.Guid.Empty
        Me.SubscriptionMemberID = System.Guid.Empty
        Me.BillingPeriodID = System.Guid.Empty
        Me.PupilID = System.Guid.Empty
        Me.DebtorID = System.Guid.Empty
        Me.ActivityRateID = System.Guid.Empty
        ' Unset nullable keys already hold Nothing, so Object.Equals(Nothing, Nothing) is True and
        ' the setter returns without touching the tracker.
        Me.RemissionID = Nothing
        Me.SponsorID = Nothing
        Me.SponsorInvoiceTransID = Nothing
        Me.PayerRemissionID = Nothing
        Me.InvoiceTransID = Nothing
        Me.FundingID = Nothing
        ' Decimal fields start at zero, so these four assignments are also no-ops.
        Me.PayerRemissionAmt = 0D
        Me.RemissionAmt = 0D
        Me.SiblingDiscountAmt = 0D
        Me.MultiMemberDiscount = 0D

    End Sub
    
    ''' <summary>
    ''' The key of this object is SubscriptionApplicationID
    ''' </summary>
    ''' <returns>The key for this object</returns>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the backing field directly, so the result is whatever the key setter last
        ' accepted, or the value the serializer wrote during deserialization.
        Dim id As Guid

        id = _subscriptionApplicationID
        Return id
    End Function
    
    ''' <summary>
    '''  This function returns a string representing the key field
    ''' </summary>
    ''' <returns>A string representing the record key and its value</returns>
    Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' Returns the same fixed text for every instance; the key value itself is not part of the
        ' string.
        Return "Subscription Application"
    End Function

    ''' <summary>
    '''  This function returns a list of databound property names for the class
    ''' </summary>
    ''' <returns>A list of databound property name for the class</returns>
    Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' if the business object is databound to a list,
        ' list each property here
        Dim store = New List(Of String)

        ' A new list is built on each call, so a caller may change it freely. The strings must
        ' match property names exactly; together they cover every scalar property except the key
        ' SubscriptionApplicationID, and no navigation property, so a renamed or added scalar
        ' property needs its entry changed here too.
        store.Add("SubscriptionID")
        store.Add("SubscriptionMemberID")
        store.Add("BillingPeriodID")
        store.Add("PupilID")
        store.Add("DebtorID")
        store.Add("ActivityRateID")
        store.Add("RemissionID")
        store.Add("SponsorID")
        store.Add("SponsorInvoiceTransID")
        store.Add("PayerRemissionID")
        store.Add("InvoiceTransID")
        store.Add("FundingID")
        store.Add("PayerRemissionAmt")
        store.Add("RemissionAmt")
        store.Add("SiblingDiscountAmt")
        store.Add("MultiMemberDiscount")
        store.Add("StartDate")
        store.Add("Notes")
        store.Add("Charge")
        store.Add("EnrolmentFee")
        store.Add("GoodsValue")
        store.Add("VATValue")
        store.Add("Status")
        store.Add("CalculationDsc")
        store.Add("BillingNarrative")
        store.Add("BillingFromDate")
        store.Add("Sponsor")
        store.Add("SponsorAmt")
        store.Add("PaidWithApplication")
        store.Add("PaymentType")
        store.Add("PaymentNotes")
        store.Add("ChequeNo")
        store.Add("InvoiceSetID")
        store.Add("VATCode")
        store.Add("TransNo")
        store.Add("LedgerCodeID")
        store.Add("Department")
        store.Add("SubscriptionName")

        GetDataboundProperties = store
        Return store
    End Function
    
    ''' <summary>
    ''' This function returns the type for the parent entity for a foreign key property
    '''  This function is used when creating a new record for a list where the foreign key is not editable. 
    ''' </summary>
    ''' <param name="ForeignKeyPropertyName">The name of the foreign key property</param>
    ''' <returns>The entity type for the foreign key lookup</returns>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' expand case to return the parent type based on any foreign key field on the entity
        Select Case ForeignKeyPropertyName.ToLower
            ' The argument is lower-cased before matching, so "BillingPeriodID" and
            ' "billingperiodid" both match; passing Nothing throws a NullReferenceException from
            ' ToLower.
            Case "billingperiodid"
                Return GetType(tblBillingPeriod)
            ' The key named Department has no "ID" suffix but still maps to its parent type.
            Case "department"
                Return GetType(tblDepartment)
            ' Two different keys, InvoiceTransID and SponsorInvoiceTransID, both resolve to the
            ' invoice type, since each is a separate link to the same parent table.
            Case "invoicetransid"
                Return GetType(tblDLInvoice)
            Case "sponsorinvoicetransid"
                Return GetType(tblDLInvoice)
            Case "fundingid"
                Return GetType(tblFunding)
            Case "ledgercodeid"
                Return GetType(tblLedgerCode)
            Case "sponsorid"
                Return GetType(tblSponsor)
            Case "subscriptionid"
                Return GetType(tblSubscription)
            Case "subscriptionmemberid"
                Return GetType(tblSubscriptionMember)
            Case "activityrateid"
                Return GetType(tblActivityRate)
            Case "pupilid"
                Return GetType(tblPupil)
            Case "debtorid"
                Return GetType(tblDebtor)
            ' As with the invoices, both the plain remission key and the payer remission key
            ' resolve to the same remission type.
            Case "remissionid"
                Return GetType(tblRemission)
            Case "payerremissionid"
                Return GetType(tblRemission)
        End Select

        ' Any name not matched above, including scalar properties that are not keys, yields
        ' Nothing rather than an exception.
        Return Nothing
    End Function
    '''<summary>
    ''' Returns the plural form of the Entity name to allow links to a grid page for this entity
    ''' </summary>
    ''' <returns>The plural entity name</returns>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' A constant; it does not change with the instance or its state.
        Return "tblSubscriptionApplications"
    End Function

#End Region

    ''' <summary>
    ''' Function to add an entity to a named collection in the class.
    ''' </summary>
    ''' <param name="Entity">The entity object to add.</param>
    ''' <returns>Successful</returns>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim mytype As Type = Entity.GetType()
        Return False

    End Function


    ''' <summary>
    ''' Function to remove an entity from a named collection and in the class.
    ''' </summary>
    ''' <param name="Entity">The entity object to remove.</param>
    ''' <returns>Successful</returns>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim mytype As Type = Entity.GetType()
        Return False

    End Function

    ''' <summary>
    ''' This function Clones the entity tracking the current state
    ''' </summary>
    ''' <returns>The cloned object</returns>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Clones by a full serializer round trip rather than by copying fields, so every
        ' DataMember is included: scalars, the change tracker with its state, and the whole graph
        ' reachable through the navigation properties, with shared references preserved by
        ' IsReference.
        Dim ser As New DataContractSerializer(GetType(tblSubscriptionApplication))
        Using ms As New MemoryStream
            ' Writing runs the serializer over this object and everything reachable from it, so a
            ' large loaded graph makes Clone slow.
            ser.WriteObject(ms, Me)
            ' The stream sits at its end after writing; without rewinding, ReadObject would find
            ' nothing to read.
            ms.Position = 0
            ' Reading calls OnDeserializingMethod on each object before its members are set and
            ' OnDeserializedMethod afterwards, so the copy's fixups are skipped while members are
            ' restored and its tracker ends with tracking enabled.
            Clone = DirectCast(ser.ReadObject(ms), tblSubscriptionApplication)
        End Using

    End Function


#Region "Primitive Properties"
    
    ''' <summary>
    ''' The primary key is the only scalar property whose setter does not record an original value;
    ''' a change is guarded instead.
    ''' </summary>
    <DataMember()> _
    Public Property SubscriptionApplicationID As System.Guid
        Get
            Return _subscriptionApplicationID
        End Get
        Set(value As System.Guid)
            ' Object.Equals on two boxed Guids compares their values, so assigning the same key
            ' again is ignored and cannot trigger the exception below.
            If Not Object.Equals(_subscriptionApplicationID, value) Then
                ' check is this is the primary key
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'SubscriptionApplicationID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _subscriptionApplicationID = value
                ' For an Added entity the state stays Added, so setting the key on a new record
                ' does not turn it into Modified.
                OnPropertyChanged("SubscriptionApplicationID")
            End If
        End Set
    End Property
    Private _subscriptionApplicationID As System.Guid

    <DataMember()> _
    Public Property SubscriptionID As System.Guid
        Get
            Return _subscriptionID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_subscriptionID, value) Then
                ' The pre-change value is handed to the tracker before the field is overwritten,
                ' so the tracker always receives the value the entity held before this assignment.
                ChangeTracker.RecordOriginalValue("SubscriptionID", _subscriptionID)
                ' While a graph is being read, members arrive in no guaranteed order, so the
                ' consistency check is skipped to keep a navigation property that is set before
                ' its key from being cleared.
                If Not IsDeserializing Then
                    ' If the loaded subscription has a different key than the new value, the
                    ' navigation is dropped. For example, with tblSubscription holding key A,
                    ' setting SubscriptionID to B sets tblSubscription to Nothing, whose fixup
                    ' removes this object from A's child collection, and only then is B stored.
                    If Me.tblSubscription IsNot Nothing AndAlso Not Object.Equals(Me.tblSubscription.SubscriptionId, value) Then
                        Me.tblSubscription = Nothing
                    End If
                End If
                ' The field is written after the navigation check, so the navigation's fixup runs
                ' while this property still holds the old key.
                _subscriptionID = value
                OnPropertyChanged("SubscriptionID")
            End If
        End Set
    End Property
    Private _subscriptionID As System.Guid

    <DataMember()> _
    Public Property SubscriptionMemberID As System.Guid
        Get
            Return _subscriptionMemberID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_subscriptionMemberID, value) Then
                ' Same pattern as SubscriptionID: record the old value, then drop a loaded member
                ' whose SubscriptionMemberId differs from the new key.
                ChangeTracker.RecordOriginalValue("SubscriptionMemberID", _subscriptionMemberID)
                If Not IsDeserializing Then
                    If Me.tblSubscriptionMember IsNot Nothing AndAlso Not Object.Equals(Me.tblSubscriptionMember.SubscriptionMemberId, value) Then
                        Me.tblSubscriptionMember = Nothing
                    End If
                End If
                _subscriptionMemberID = value
                OnPropertyChanged("SubscriptionMemberID")
            End If
        End Set
    End Property
    Private _subscriptionMemberID As System.Guid

    <DataMember()> _
    Public Property BillingPeriodID As System.Guid
        Get
            Return _billingPeriodID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_billingPeriodID, value) Then
                ' The billing period's key is read from its BillingPeriod property; a mismatch
                ' clears tblBillingPeriod and detaches this object from that period's collection.
                ChangeTracker.RecordOriginalValue("BillingPeriodID", _billingPeriodID)
                If Not IsDeserializing Then
                    If Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value) Then
                        Me.tblBillingPeriod = Nothing
                    End If
                End If
                _billingPeriodID = value
                OnPropertyChanged("BillingPeriodID")
            End If
        End Set
    End Property
    Private _billingPeriodID As System.Guid

    <DataMember()> _
    Public Property PupilID As System.Guid
        Get
            Return _pupilID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_pupilID, value) Then
                ' A different PupilID drops a loaded tblPupil whose PupilID does not match, so the
                ' navigation never disagrees with the key.
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                If Not IsDeserializing Then
                    If Me.tblPupil IsNot Nothing AndAlso Not Object.Equals(Me.tblPupil.PupilID, value) Then
                        Me.tblPupil = Nothing
                    End If
                End If
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As System.Guid

    <DataMember()> _
    Public Property DebtorID As System.Guid
        Get
            Return _debtorID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_debtorID, value) Then
                ' The debtor's key is its Debtor property; a mismatch clears tblDebtor through its
                ' setter and fixup.
                ChangeTracker.RecordOriginalValue("DebtorID", _debtorID)
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtorID = value
                OnPropertyChanged("DebtorID")
            End If
        End Set
    End Property
    Private _debtorID As System.Guid

    <DataMember()> _
    Public Property ActivityRateID As System.Guid
        Get
            Return _activityRateID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_activityRateID, value) Then
                ' The rate's key is its ActivityRate property; a mismatch clears tblActivityRate.
                ChangeTracker.RecordOriginalValue("ActivityRateID", _activityRateID)
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRateID = value
                OnPropertyChanged("ActivityRateID")
            End If
        End Set
    End Property
    Private _activityRateID As System.Guid

    <DataMember()> _
    Public Property RemissionID As System.Nullable(Of Guid)
        Get
            Return _remissionID
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Boxing a Nullable(Of Guid) yields either Nothing or a boxed Guid, so Object.Equals
            ' compares it correctly against a plain Guid key, and setting Nothing always counts as
            ' a change when a value was held.
            If Not Object.Equals(_remissionID, value) Then
                ChangeTracker.RecordOriginalValue("RemissionID", _remissionID)
                If Not IsDeserializing Then
                    ' Setting RemissionID to Nothing fails the equality test against the loaded
                    ' remission's key, so a loaded tblRemissionByRemissionID is always dropped in
                    ' that case.
                    If Me.tblRemissionByRemissionID IsNot Nothing AndAlso Not Object.Equals(Me.tblRemissionByRemissionID.Remission, value) Then
                        Me.tblRemissionByRemissionID = Nothing
                    End If
                End If
                _remissionID = value
                OnPropertyChanged("RemissionID")
            End If
        End Set
    End Property
    Private _remissionID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property SponsorID As System.Nullable(Of Guid)
        Get
            Return _sponsorID
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Dropping the sponsor re-enters this setter. With _sponsorID = A and tblSponsor
            ' loaded with key A, setting B clears tblSponsor; FixuptblSponsor then sets SponsorID
            ' = Nothing, which the inner call stores because A differs from Nothing, and the outer
            ' call finally stores B. Two PropertyChanged events are raised and two values reach
            ' RecordOriginalValue.
            If Not Object.Equals(_sponsorID, value) Then
                ChangeTracker.RecordOriginalValue("SponsorID", _sponsorID)
                If Not IsDeserializing Then
                    If Me.tblSponsor IsNot Nothing AndAlso Not Object.Equals(Me.tblSponsor.Sponsor, value) Then
                        Me.tblSponsor = Nothing
                    End If
                End If
                _sponsorID = value
                OnPropertyChanged("SponsorID")
            End If
        End Set
    End Property
    Private _sponsorID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property SponsorInvoiceTransID As System.Nullable(Of Guid)
        Get
            Return _sponsorInvoiceTransID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Not Object.Equals(_sponsorInvoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("SponsorInvoiceTransID", _sponsorInvoiceTransID)
                If Not IsDeserializing Then
                    ' The sponsor invoice is matched by its TransID; like the other nullable keys,
                    ' clearing the navigation here makes its fixup set this key to Nothing before
                    ' the outer setter writes the new value.
                    If Me.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoiceBySponsorInvoiceTransID.TransID, value) Then
                        Me.tblDLInvoiceBySponsorInvoiceTransID = Nothing
                    End If
                End If
                _sponsorInvoiceTransID = value
                OnPropertyChanged("SponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _sponsorInvoiceTransID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property PayerRemissionID As System.Nullable(Of Guid)
        Get
            Return _payerRemissionID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Not Object.Equals(_payerRemissionID, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemissionID", _payerRemissionID)
                If Not IsDeserializing Then
                    ' This second remission link is compared against the same Remission key
                    ' property as RemissionID, but it uses its own navigation property and its own
                    ' collection on the remission.
                    If Me.tblRemissionByPayerRemissionID IsNot Nothing AndAlso Not Object.Equals(Me.tblRemissionByPayerRemissionID.Remission, value) Then
                        Me.tblRemissionByPayerRemissionID = Nothing
                    End If
                End If
                _payerRemissionID = value
                OnPropertyChanged("PayerRemissionID")
            End If
        End Set
    End Property
    Private _payerRemissionID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property InvoiceTransID As System.Nullable(Of Guid)
        Get
            Return _invoiceTransID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Not Object.Equals(_invoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                If Not IsDeserializing Then
                    ' The invoice is matched by TransID, the same property used for the sponsor
                    ' invoice link.
                    If Me.tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoiceByInvoiceTransID.TransID, value) Then
                        Me.tblDLInvoiceByInvoiceTransID = Nothing
                    End If
                End If
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property
    Private _invoiceTransID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property FundingID As System.Nullable(Of Guid)
        Get
            Return _fundingID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Not Object.Equals(_fundingID, value) Then
                ChangeTracker.RecordOriginalValue("FundingID", _fundingID)
                If Not IsDeserializing Then
                    ' The funding entity's key is its Funding property; a mismatch clears
                    ' tblFunding and, through the fixup, this key briefly as well.
                    If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                End If
                _fundingID = value
                OnPropertyChanged("FundingID")
            End If
        End Set
    End Property
    Private _fundingID As System.Nullable(Of Guid)

    <DataMember()> _
    Public Property PayerRemissionAmt As System.Decimal
        Get
            Return _payerRemissionAmt
        End Get
        Set(value As System.Decimal)
            ' Object.Equals on boxed decimals compares numeric value, so 1.0D and 1.00D count as
            ' equal and assigning one over the other records no change.
            If Not Object.Equals(_payerRemissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                _payerRemissionAmt = value
                OnPropertyChanged("PayerRemissionAmt")
            End If
        End Set
    End Property
    Private _payerRemissionAmt As System.Decimal

    <DataMember()> _
    Public Property RemissionAmt As System.Decimal
        Get
            Return _remissionAmt
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_remissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property
    Private _remissionAmt As System.Decimal

    <DataMember()> _
    Public Property SiblingDiscountAmt As System.Decimal
        Get
            Return _siblingDiscountAmt
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_siblingDiscountAmt, value) Then
                ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                _siblingDiscountAmt = value
                OnPropertyChanged("SiblingDiscountAmt")
            End If
        End Set
    End Property
    Private _siblingDiscountAmt As System.Decimal

    <DataMember()> _
    Public Property MultiMemberDiscount As System.Decimal
        Get
            Return _multiMemberDiscount
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_multiMemberDiscount, value) Then
                ChangeTracker.RecordOriginalValue("MultiMemberDiscount", _multiMemberDiscount)
                _multiMemberDiscount = value
                OnPropertyChanged("MultiMemberDiscount")
            End If
        End Set
    End Property
    Private _multiMemberDiscount As System.Decimal

    <DataMember()> _
    Public Property StartDate As System.DateTime
        Get
            Return _startDate
        End Get
        Set(value As System.DateTime)
            ' DateTime equality compares ticks only, so assigning the same instant with a
            ' different Kind is treated as no change and the Kind of the stored value is kept.
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As System.DateTime

    <DataMember()> _
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            ' String equality here is by value and case-sensitive; Nothing and an empty string
            ' differ, so replacing Nothing with "" is recorded as a change.
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()> _
    Public Property Charge As System.Decimal
        Get
            Return _charge
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_charge, value) Then
                ChangeTracker.RecordOriginalValue("Charge", _charge)
                _charge = value
                OnPropertyChanged("Charge")
            End If
        End Set
    End Property
    Private _charge As System.Decimal

    <DataMember()> _
    Public Property EnrolmentFee As System.Decimal
        Get
            Return _enrolmentFee
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_enrolmentFee, value) Then
                ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)
                _enrolmentFee = value
                OnPropertyChanged("EnrolmentFee")
            End If
        End Set
    End Property
    Private _enrolmentFee As System.Decimal

    <DataMember()> _
    Public Property GoodsValue As System.Decimal
        Get
            Return _goodsValue
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_goodsValue, value) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property
    Private _goodsValue As System.Decimal

    <DataMember()> _
    Public Property VATValue As System.Decimal
        Get
            Return _vATValue
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_vATValue, value) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property
    Private _vATValue As System.Decimal

    <DataMember()> _
    Public Property Status As System.Decimal
        Get
            Return _status
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As System.Decimal

    <DataMember()> _
    Public Property CalculationDsc As String
        Get
            Return _calculationDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_calculationDsc, value) Then
                ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)
                _calculationDsc = value
                OnPropertyChanged("CalculationDsc")
            End If
        End Set
    End Property
    Private _calculationDsc As String

    <DataMember()> _
    Public Property BillingNarrative As String
        Get
            Return _billingNarrative
        End Get
        Set(value As String)
            If Not Object.Equals(_billingNarrative, value) Then
                ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)
                _billingNarrative = value
                OnPropertyChanged("BillingNarrative")
            End If
        End Set
    End Property
    Private _billingNarrative As String

    <DataMember()> _
    Public Property BillingFromDate As System.DateTime
        Get
            Return _billingFromDate
        End Get
        Set(value As System.DateTime)
            If Not Object.Equals(_billingFromDate, value) Then
                ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)
                _billingFromDate = value
                OnPropertyChanged("BillingFromDate")
            End If
        End Set
    End Property
    Private _billingFromDate As System.DateTime

    <DataMember()> _
    Public Property Sponsor As System.Nullable(Of System.Guid)
        Get
            Return _sponsor
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Unlike SponsorID, this nullable Guid has no navigation property, so setting it never
            ' touches tblSponsor and no fixup keeps it in step with any parent.
            If Not Object.Equals(_sponsor, value) Then
                ChangeTracker.RecordOriginalValue("Sponsor", _sponsor)
                _sponsor = value
                OnPropertyChanged("Sponsor")
            End If
        End Set
    End Property
    Private _sponsor As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property SponsorAmt As System.Decimal
        Get
            Return _sponsorAmt
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_sponsorAmt, value) Then
                ChangeTracker.RecordOriginalValue("SponsorAmt", _sponsorAmt)
                _sponsorAmt = value
                OnPropertyChanged("SponsorAmt")
            End If
        End Set
    End Property
    Private _sponsorAmt As System.Decimal

    <DataMember()> _
    Public Property PaidWithApplication As System.Decimal
        Get
            Return _paidWithApplication
        End Get
        Set(value As System.Decimal)
            If Not Object.Equals(_paidWithApplication, value) Then
                ChangeTracker.RecordOriginalValue("PaidWithApplication", _paidWithApplication)
                _paidWithApplication = value
                OnPropertyChanged("PaidWithApplication")
            End If
        End Set
    End Property
    Private _paidWithApplication As System.Decimal

    <DataMember()> _
    Public Property PaymentType As System.Byte
        Get
            Return _paymentType
        End Get
        Set(value As System.Byte)
            ' PaymentType is compared as a boxed Byte, so any value from 0 to 255 is stored as
            ' given; no range beyond the type is enforced here.
            If Not Object.Equals(_paymentType, value) Then
                ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                _paymentType = value
                OnPropertyChanged("PaymentType")
            End If
        End Set
    End Property
    Private _paymentType As System.Byte

    <DataMember()> _
    Public Property PaymentNotes As String
        Get
            Return _paymentNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_paymentNotes, value) Then
                ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                _paymentNotes = value
                OnPropertyChanged("PaymentNotes")
            End If
        End Set
    End Property
    Private _paymentNotes As String

    <DataMember()> _
    Public Property ChequeNo As String
        Get
            Return _chequeNo
        End Get
        Set(value As String)
            If Not Object.Equals(_chequeNo, value) Then
                ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                _chequeNo = value
                OnPropertyChanged("ChequeNo")
            End If
        End Set
    End Property
    Private _chequeNo As String

    <DataMember()> _
    Public Property InvoiceSetID As System.Guid
        Get
            Return _invoiceSetID
        End Get
        Set(value As System.Guid)
            ' InvoiceSetID is a plain Guid with no navigation check, so changing it records and
            ' notifies but loads or clears nothing.
            If Not Object.Equals(_invoiceSetID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetID", _invoiceSetID)
                _invoiceSetID = value
                OnPropertyChanged("InvoiceSetID")
            End If
        End Set
    End Property
    Private _invoiceSetID As System.Guid

    <DataMember()> _
    Public Property VATCode As System.Guid
        Get
            Return _vATCode
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_vATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
    Private _vATCode As System.Guid

    <DataMember()> _
    Public Property TransNo As System.Nullable(Of System.Int32)
        Get
            Return _transNo
        End Get
        Set(value As System.Nullable(Of System.Int32))
            ' A boxed Nullable(Of Int32) compares as Nothing or a boxed Integer, so switching
            ' between Nothing and 0 is recorded as a change.
            If Not Object.Equals(_transNo, value) Then
                ChangeTracker.RecordOriginalValue("TransNo", _transNo)
                _transNo = value
                OnPropertyChanged("TransNo")
            End If
        End Set
    End Property
    Private _transNo As System.Nullable(Of System.Int32)

    <DataMember()> _
    Public Property LedgerCodeID As System.Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_ledgerCodeID, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                ' Though LedgerCodeID is not nullable, it still drops a loaded tblLedgerCode whose
                ' LedgerCodeId differs from the new value.
                If Not IsDeserializing Then
                    If Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property
    Private _ledgerCodeID As System.Guid

    <DataMember()> _
    Public Property Department As System.Guid
        Get
            Return _department
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                ' The department's key lives in its Department property; a mismatch clears
                ' tblDepartment and detaches this object from that department's collection.
                If Not IsDeserializing Then
                    If Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value) Then
                        Me.tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _department As System.Guid

    <DataMember()> _
    Public Property SubscriptionName As String
        Get
            Return _subscriptionName
        End Get
        Set(value As String)
            If Not Object.Equals(_subscriptionName, value) Then
                ChangeTracker.RecordOriginalValue("SubscriptionName", _subscriptionName)
                _subscriptionName = value
                OnPropertyChanged("SubscriptionName")
            End If
        End Set
    End Property
    Private _subscriptionName As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Navigation setters mark nothing Modified themselves; any state change comes from the key
    ''' property the fixup writes, which goes through OnPropertyChanged.
    ''' </summary>
    <DataMember()> _
    Public Property tblBillingPeriod() As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(value As tblBillingPeriod)
            ' Reference equality, not value equality, decides whether anything happens, so
            ' assigning a different object with the same key still runs the full fixup.
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                ' The old parent is kept so the fixup can remove this object from that parent's
                ' collection and record it as the original value.
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                ' The field is assigned before the fixup runs, because the fixup reads the new
                ' parent from this property to add this object and copy its key.
                FixuptblBillingPeriod(previousValue)
                ' Only PropertyChanged is raised, without touching the tracker's state, so a
                ' navigation change alone on an entity whose key is unchanged leaves it Unchanged.
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property
    Private _tblBillingPeriod As tblBillingPeriod

    <DataMember()> _
    Public Property tblDepartment() As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(value As tblDepartment)
            If Not Object.ReferenceEquals(_tblDepartment, value) Then
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property
    Private _tblDepartment As tblDepartment

    <DataMember()> _
    Public Property tblDLInvoiceByInvoiceTransID() As tblDLInvoice
        Get
            Return _tblDLInvoiceByInvoiceTransID
        End Get
        Set(value As tblDLInvoice)
            ' Two separate invoice navigations exist; each has its own field, fixup and child
            ' collection on the invoice, so setting one never affects the other.
            If Not Object.ReferenceEquals(_tblDLInvoiceByInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceByInvoiceTransID
                _tblDLInvoiceByInvoiceTransID = value
                FixuptblDLInvoiceByInvoiceTransID(previousValue)
                OnNavigationPropertyChanged("tblDLInvoiceByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblDLInvoiceByInvoiceTransID As tblDLInvoice

    <DataMember()> _
    Public Property tblDLInvoiceBySponsorInvoiceTransID() As tblDLInvoice
        Get
            Return _tblDLInvoiceBySponsorInvoiceTransID
        End Get
        Set(value As tblDLInvoice)
            If Not Object.ReferenceEquals(_tblDLInvoiceBySponsorInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceBySponsorInvoiceTransID
                _tblDLInvoiceBySponsorInvoiceTransID = value
                FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue)
                OnNavigationPropertyChanged("tblDLInvoiceBySponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblDLInvoiceBySponsorInvoiceTransID As tblDLInvoice

    <DataMember()> _
    Public Property tblFunding() As tblFunding
        Get
            Return _tblFunding
        End Get
        Set(value As tblFunding)
            If Not Object.ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding

    <DataMember()> _
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property
    Private _tblLedgerCode As tblLedgerCode

    <DataMember()> _
    Public Property tblSponsor() As tblSponsor
        Get
            Return _tblSponsor
        End Get
        Set(value As tblSponsor)
            If Not Object.ReferenceEquals(_tblSponsor, value) Then
                Dim previousValue As tblSponsor = _tblSponsor
                _tblSponsor = value
                FixuptblSponsor(previousValue)
                OnNavigationPropertyChanged("tblSponsor")
            End If
        End Set
    End Property
    Private _tblSponsor As tblSponsor

    <DataMember()> _
    Public Property tblSubscription() As tblSubscription
        Get
            Return _tblSubscription
        End Get
        Set(value As tblSubscription)
            If Not Object.ReferenceEquals(_tblSubscription, value) Then
                Dim previousValue As tblSubscription = _tblSubscription
                _tblSubscription = value
                FixuptblSubscription(previousValue)
                OnNavigationPropertyChanged("tblSubscription")
            End If
        End Set
    End Property
    Private _tblSubscription As tblSubscription

    <DataMember()> _
    Public Property tblSubscriptionMember() As tblSubscriptionMember
        Get
            Return _tblSubscriptionMember
        End Get
        Set(value As tblSubscriptionMember)
            If Not Object.ReferenceEquals(_tblSubscriptionMember, value) Then
                Dim previousValue As tblSubscriptionMember = _tblSubscriptionMember
                _tblSubscriptionMember = value
                FixuptblSubscriptionMember(previousValue)
                OnNavigationPropertyChanged("tblSubscriptionMember")
            End If
        End Set
    End Property
    Private _tblSubscriptionMember As tblSubscriptionMember

    <DataMember()> _
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

    <DataMember()> _
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(value As tblPupil)
            If Not Object.ReferenceEquals(_tblPupil, value) Then
                Dim previousValue As tblPupil = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private _tblPupil As tblPupil

    <DataMember()> _
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    ''' <summary>
    ''' Both remission navigations can point at the same tblRemission object, since each is stored
    ''' and fixed up through a different collection on it.
    ''' </summary>
    <DataMember()> _
    Public Property tblRemissionByRemissionID() As tblRemission
        Get
            Return _tblRemissionByRemissionID
        End Get
        Set(value As tblRemission)
            If Not Object.ReferenceEquals(_tblRemissionByRemissionID, value) Then
                Dim previousValue As tblRemission = _tblRemissionByRemissionID
                _tblRemissionByRemissionID = value
                FixuptblRemissionByRemissionID(previousValue)
                OnNavigationPropertyChanged("tblRemissionByRemissionID")
            End If
        End Set
    End Property
    Private _tblRemissionByRemissionID As tblRemission

    <DataMember()> _
    Public Property tblRemissionByPayerRemissionID() As tblRemission
        Get
            Return _tblRemissionByPayerRemissionID
        End Get
        Set(value As tblRemission)
            If Not Object.ReferenceEquals(_tblRemissionByPayerRemissionID, value) Then
                Dim previousValue As tblRemission = _tblRemissionByPayerRemissionID
                _tblRemissionByPayerRemissionID = value
                FixuptblRemissionByPayerRemissionID(previousValue)
                OnNavigationPropertyChanged("tblRemissionByPayerRemissionID")
            End If
        End Set
    End Property
    Private _tblRemissionByPayerRemissionID As tblRemission
#End Region

#Region "ChangeTracking"
    
    ''' <summary>
    ''' Shared by every scalar setter; it runs after the new value is stored, so listeners reading
    ''' the property see the new value.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted win over Modified: a new record stays an insert, and a deleted one
        ' stays a delete even if a property changes afterwards, such as a key nulled by
        ' ClearNavigationProperties.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised after the state update, so a handler that inspects
        ' ChangeTracker.State already sees Modified.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    ''' <summary>
    ''' Raises the event without touching the tracker's state; any Modified mark comes from the key
    ''' property the fixup sets.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    ''' <summary>
    ''' The event is private and reachable only through INotifyPropertyChanged, so binding code
    ''' subscribes via the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' NonSerialized keeps the field out of formatter-based serialization allowed by the
    ''' Serializable attribute; DataContractSerializer still writes the tracker through the
    ''' DataMember property below.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access, so ChangeTracker never returns Nothing even on an instance
            ' built without one or read without one.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' Each new tracker is hooked to this entity's handler so a change of state to
                ' Deleted can clear its navigation properties.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooking the old tracker first means only the current tracker's state changes reach
            ' this entity, and a replaced tracker no longer holds a handler into it.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Nothing is accepted; the getter then creates and hooks a fresh tracker on next
            ' access.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        
        ' Only a change to Deleted triggers clearing; other transitions, such as Unchanged to
        ' Modified, leave the navigation properties alone.
        If e.NewState = ObjectState.Deleted Then
            ' Clearing detaches this object from every parent collection, so a deleted application
            ' no longer shows in any parent's children.
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the two serializer callbacks below; setters and fixups consult it so
    ''' member-by-member restoring does not rewrite keys or collections.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Runs before any member is read, so every setter called by the serializer sees
        ' IsDeserializing as True.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Cleared only after all members are in place, so later assignments again keep keys and
        ' navigations in step.
        IsDeserializing = False
        ' Deserialized copies, including those made by Clone, come back with tracking on, so the
        ' key becomes fixed unless the restored state is Added.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its setter and fixup, removing this object from that parent's
    ''' collection and recording the old parent.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Keys behave by type: the six nullable keys (invoice, sponsor invoice, funding, sponsor,
        ' remission, payer remission) are set to Nothing by their fixups, while the non-nullable
        ' Guid keys such as BillingPeriodID keep their values after the parent is gone.
        Me.tblBillingPeriod = Nothing
        Me.tblDepartment = Nothing
        Me.tblDLInvoiceByInvoiceTransID = Nothing
        Me.tblDLInvoiceBySponsorInvoiceTransID = Nothing
        Me.tblFunding = Nothing
        Me.tblLedgerCode = Nothing
        Me.tblSponsor = Nothing
        Me.tblSubscription = Nothing
        Me.tblSubscriptionMember = Nothing
        Me.tblActivityRate = Nothing
        Me.tblPupil = Nothing
        Me.tblDebtor = Nothing
        Me.tblRemissionByRemissionID = Nothing
        Me.tblRemissionByPayerRemissionID = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Runs after the field already holds the new period; previousValue is the old one, which may
    ''' be Nothing.
    ''' </summary>
    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        ' While a graph is being read, both sides of each link come from the stream, so the fixup
        ' does nothing and lets the serializer restore collections and keys as written.
        If IsDeserializing Then
            Return
        End If

        ' Contains is checked first so removal is attempted only when this object is really in the
        ' old parent's collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            ' The Contains test stops a second entry when the parent's collection already holds
            ' this object, which keeps repeated assignment from adding duplicates.
            If Not Me.tblBillingPeriod.tblSubscriptionApplications.Contains(Me) Then
                Me.tblBillingPeriod.tblSubscriptionApplications.Add(Me)
            End If
            ' Copying the key runs the BillingPeriodID setter, which finds the loaded period's key
            ' equal to the value and so leaves tblBillingPeriod in place instead of looping back
            ' here.
            BillingPeriodID = Me.tblBillingPeriod.BillingPeriod
        End If

        ' Original-value bookkeeping happens only while tracking is on, so edits made before
        ' tracking starts leave no history.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original is the very object now assigned, the link is back where it
            ' started and the entry is removed. For example, after moving from period P to Q
            ' passed P to RecordOriginalValue, assigning P again finds P stored and deletes the
            ' entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ' Otherwise the previous parent, which may be Nothing, is passed to the tracker as
                ' the original value of this navigation.
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' A parent attached to a tracked entity is made to track too, so its later changes are
            ' recorded alongside this one's.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the billing-period fixup, using tblDepartment, its tblSubscriptionApplications
    ''' collection and the Department key.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblDepartment IsNot Nothing Then
            If Not Me.tblDepartment.tblSubscriptionApplications.Contains(Me) Then
                Me.tblDepartment.tblSubscriptionApplications.Add(Me)
            End If
            ' The Department setter sees the matching key and keeps the navigation, so no
            ' recursion follows.
            Department = Me.tblDepartment.Department
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For this nullable link, skipKeys controls what happens to the key when the invoice is
    ''' cleared: with the default False, InvoiceTransID becomes Nothing; with True, the key keeps
    ''' its value.
    ''' </summary>
    Private Sub FixuptblDLInvoiceByInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        ' The invoice keeps a separate collection per link, so this fixup only touches
        ' tblSubscriptionApplicationByInvoiceTransID and never the sponsor-invoice collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplicationByInvoiceTransID.Contains(Me) Then
            previousValue.tblSubscriptionApplicationByInvoiceTransID.Remove(Me)
        End If

        If Me.tblDLInvoiceByInvoiceTransID IsNot Nothing Then
            If Not Me.tblDLInvoiceByInvoiceTransID.tblSubscriptionApplicationByInvoiceTransID.Contains(Me) Then
                Me.tblDLInvoiceByInvoiceTransID.tblSubscriptionApplicationByInvoiceTransID.Add(Me)
            End If
            ' The invoice's TransID is copied in; the InvoiceTransID setter finds it equal to the
            ' loaded invoice's TransID and keeps the navigation.
            InvoiceTransID = Me.tblDLInvoiceByInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            ' Clearing the key runs the InvoiceTransID setter, which records the old value and
            ' raises PropertyChanged, marking an Unchanged entity Modified.
            InvoiceTransID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceByInvoiceTransID") AndAlso ChangeTracker.OriginalValues("tblDLInvoiceByInvoiceTransID") Is Me.tblDLInvoiceByInvoiceTransID Then
                ChangeTracker.OriginalValues.Remove("tblDLInvoiceByInvoiceTransID")
            Else
                ChangeTracker.RecordOriginalValue("tblDLInvoiceByInvoiceTransID", previousValue)
            End If
            If Me.tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Me.tblDLInvoiceByInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoiceByInvoiceTransID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the invoice fixup for the sponsor invoice link, with its own collection and the
    ''' SponsorInvoiceTransID key.
    ''' </summary>
    Private Sub FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplicationBySponsorInvoiceTransID.Contains(Me) Then
            previousValue.tblSubscriptionApplicationBySponsorInvoiceTransID.Remove(Me)
        End If

        If Me.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then
            If Not Me.tblDLInvoiceBySponsorInvoiceTransID.tblSubscriptionApplicationBySponsorInvoiceTransID.Contains(Me) Then
                Me.tblDLInvoiceBySponsorInvoiceTransID.tblSubscriptionApplicationBySponsorInvoiceTransID.Add(Me)
            End If
            SponsorInvoiceTransID = Me.tblDLInvoiceBySponsorInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            ' With skipKeys False, dropping the sponsor invoice also sets SponsorInvoiceTransID to
            ' Nothing, so key and navigation stay in step.
            SponsorInvoiceTransID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceBySponsorInvoiceTransID") AndAlso ChangeTracker.OriginalValues("tblDLInvoiceBySponsorInvoiceTransID") Is Me.tblDLInvoiceBySponsorInvoiceTransID Then
                ChangeTracker.OriginalValues.Remove("tblDLInvoiceBySponsorInvoiceTransID")
            Else
                ChangeTracker.RecordOriginalValue("tblDLInvoiceBySponsorInvoiceTransID", previousValue)
            End If
            If Me.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not Me.tblDLInvoiceBySponsorInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoiceBySponsorInvoiceTransID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Funding is an optional link, so this fixup also takes skipKeys and can set FundingID to
    ''' Nothing when the navigation is cleared.
    ''' </summary>
    Private Sub FixuptblFunding(previousValue As tblFunding, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblFunding IsNot Nothing Then
            If Not Me.tblFunding.tblSubscriptionApplications.Contains(Me) Then
                Me.tblFunding.tblSubscriptionApplications.Add(Me)
            End If
            ' The funding entity's Funding value becomes this object's FundingID; the setter keeps
            ' tblFunding because the keys match.
            FundingID = Me.tblFunding.Funding
        ElseIf Not skipKeys Then
            FundingID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblFunding.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' LedgerCodeID is not nullable, so clearing tblLedgerCode leaves the key unchanged; only
    ''' assigning a code writes the key.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblSubscriptionApplications.Contains(Me) Then
                Me.tblLedgerCode.tblSubscriptionApplications.Add(Me)
            End If
            ' Copies LedgerCodeId from the new code; the setter's own check sees the match and
            ' keeps tblLedgerCode.
            LedgerCodeID = Me.tblLedgerCode.LedgerCodeId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An optional link: on clearing, SponsorID is set to Nothing unless skipKeys is True.
    ''' </summary>
    Private Sub FixuptblSponsor(previousValue As tblSponsor, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblSponsor IsNot Nothing Then
            If Not Me.tblSponsor.tblSubscriptionApplications.Contains(Me) Then
                Me.tblSponsor.tblSubscriptionApplications.Add(Me)
            End If
            ' The sponsor's Sponsor key is copied into SponsorID; the separate Sponsor scalar
            ' property is not touched.
            SponsorID = Me.tblSponsor.Sponsor
        ElseIf Not skipKeys Then
            ' This is the inner SponsorID = Nothing call that a direct change of SponsorID
            ' triggers when it drops a mismatched sponsor; the outer setter then overwrites it
            ' with the requested value.
            SponsorID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSponsor") AndAlso ChangeTracker.OriginalValues("tblSponsor") Is Me.tblSponsor Then
                ChangeTracker.OriginalValues.Remove("tblSponsor")
            Else
                ChangeTracker.RecordOriginalValue("tblSponsor", previousValue)
            End If
            If Me.tblSponsor IsNot Nothing AndAlso Not Me.tblSponsor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSponsor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Subscription is a required link: clearing tblSubscription leaves SubscriptionID as it was;
    ''' assigning one copies its SubscriptionId.
    ''' </summary>
    Private Sub FixuptblSubscription(previousValue As tblSubscription)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblSubscription IsNot Nothing Then
            If Not Me.tblSubscription.tblSubscriptionApplications.Contains(Me) Then
                Me.tblSubscription.tblSubscriptionApplications.Add(Me)
            End If
            SubscriptionID = Me.tblSubscription.SubscriptionId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubscription") AndAlso ChangeTracker.OriginalValues("tblSubscription") Is Me.tblSubscription Then
                ChangeTracker.OriginalValues.Remove("tblSubscription")
            Else
                ChangeTracker.RecordOriginalValue("tblSubscription", previousValue)
            End If
            If Me.tblSubscription IsNot Nothing AndAlso Not Me.tblSubscription.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSubscription.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same required-link pattern for the subscription member, keyed by SubscriptionMemberId.
    ''' </summary>
    Private Sub FixuptblSubscriptionMember(previousValue As tblSubscriptionMember)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblSubscriptionMember IsNot Nothing Then
            If Not Me.tblSubscriptionMember.tblSubscriptionApplications.Contains(Me) Then
                Me.tblSubscriptionMember.tblSubscriptionApplications.Add(Me)
            End If
            SubscriptionMemberID = Me.tblSubscriptionMember.SubscriptionMemberId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubscriptionMember") AndAlso ChangeTracker.OriginalValues("tblSubscriptionMember") Is Me.tblSubscriptionMember Then
                ChangeTracker.OriginalValues.Remove("tblSubscriptionMember")
            Else
                ChangeTracker.RecordOriginalValue("tblSubscriptionMember", previousValue)
            End If
            If Me.tblSubscriptionMember IsNot Nothing AndAlso Not Me.tblSubscriptionMember.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSubscriptionMember.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same required-link pattern for the activity rate, whose key is read from its ActivityRate
    ''' property.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblSubscriptionApplications.Contains(Me) Then
                Me.tblActivityRate.tblSubscriptionApplications.Add(Me)
            End If
            ActivityRateID = Me.tblActivityRate.ActivityRate
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same required-link pattern for the pupil; clearing tblPupil leaves PupilID in place.
    ''' </summary>
    Private Sub FixuptblPupil(previousValue As tblPupil)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblPupil IsNot Nothing Then
            If Not Me.tblPupil.tblSubscriptionApplications.Contains(Me) Then
                Me.tblPupil.tblSubscriptionApplications.Add(Me)
            End If
            PupilID = Me.tblPupil.PupilID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same required-link pattern for the debtor, whose key is its Debtor property.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplications.Contains(Me) Then
            previousValue.tblSubscriptionApplications.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            If Not Me.tblDebtor.tblSubscriptionApplications.Contains(Me) Then
                Me.tblDebtor.tblSubscriptionApplications.Add(Me)
            End If
            DebtorID = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An optional link that works through the remission's tblSubscriptionApplicationByRemissionID
    ''' collection, so it never disturbs the payer remission link even when both navigations hold
    ''' the same remission object.
    ''' </summary>
    Private Sub FixuptblRemissionByRemissionID(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplicationByRemissionID.Contains(Me) Then
            previousValue.tblSubscriptionApplicationByRemissionID.Remove(Me)
        End If

        If Me.tblRemissionByRemissionID IsNot Nothing Then
            If Not Me.tblRemissionByRemissionID.tblSubscriptionApplicationByRemissionID.Contains(Me) Then
                Me.tblRemissionByRemissionID.tblSubscriptionApplicationByRemissionID.Add(Me)
            End If
            RemissionID = Me.tblRemissionByRemissionID.Remission
        ElseIf Not skipKeys Then
            ' With skipKeys False, clearing the remission sets RemissionID to Nothing;
            ' RemissionAmt is separate and keeps its value.
            RemissionID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemissionID") AndAlso ChangeTracker.OriginalValues("tblRemissionByRemissionID") Is Me.tblRemissionByRemissionID Then
                ChangeTracker.OriginalValues.Remove("tblRemissionByRemissionID")
            Else
                ChangeTracker.RecordOriginalValue("tblRemissionByRemissionID", previousValue)
            End If
            If Me.tblRemissionByRemissionID IsNot Nothing AndAlso Not Me.tblRemissionByRemissionID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRemissionByRemissionID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The payer remission uses the remission's tblSubscriptionApplicationByPayerRemissionID
    ''' collection and the PayerRemissionID key, kept apart from the plain remission link.
    ''' </summary>
    Private Sub FixuptblRemissionByPayerRemissionID(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionApplicationByPayerRemissionID.Contains(Me) Then
            previousValue.tblSubscriptionApplicationByPayerRemissionID.Remove(Me)
        End If

        If Me.tblRemissionByPayerRemissionID IsNot Nothing Then
            If Not Me.tblRemissionByPayerRemissionID.tblSubscriptionApplicationByPayerRemissionID.Contains(Me) Then
                Me.tblRemissionByPayerRemissionID.tblSubscriptionApplicationByPayerRemissionID.Add(Me)
            End If
            ' The remission's Remission key goes into PayerRemissionID; PayerRemissionAmt stays as
            ' it is.
            PayerRemissionID = Me.tblRemissionByPayerRemissionID.Remission
        ElseIf Not skipKeys Then
            PayerRemissionID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemissionID") AndAlso ChangeTracker.OriginalValues("tblRemissionByPayerRemissionID") Is Me.tblRemissionByPayerRemissionID Then
                ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemissionID")
            Else
                ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemissionID", previousValue)
            End If
            If Me.tblRemissionByPayerRemissionID IsNot Nothing AndAlso Not Me.tblRemissionByPayerRemissionID.ChangeTracker.ChangeTrackingEnabled Then
                ' As in every fixup, a newly linked remission that is not yet tracking is started,
                ' so its changes are recorded along with this application's.
                Me.tblRemissionByPayerRemissionID.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class

End Namespace
