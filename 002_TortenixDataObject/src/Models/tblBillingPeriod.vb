' Represents one billing period as a self-tracking entity: six scalar values with change
' notification, a reference to its billing type, and thirteen child collections whose items point
' back to this period. Each non-key scalar setter compares old and new values, passes the old
' value to the ObjectChangeTracker, stores the new one and raises PropertyChanged, which also
' moves the entity to Modified unless it is Added or Deleted. CollectionChanged handlers set or
' clear each child's tblBillingPeriod back-reference and report additions and removals to the
' tracker, while the tblBillingType reference and the BillingType key are kept in step in both
' directions. All fixup is skipped while IsDeserializing is set, and tracking is switched on when
' deserialization ends, so Clone, a DataContractSerializer round trip, returns a copy that is
' already tracking.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' The KnownType list lets DataContractSerializer accept instances of the related entity types
    ''' reachable through the navigation properties, which Clone depends on. IsReference:=True on
    ''' the contract writes shared objects once and refers to them by id, so the cycles formed by
    ''' children pointing back to this period serialize without recursing forever, and identity
    ''' within the graph survives the round trip.
    ''' </summary>
    <KnownType(GetType(tblActivityRateRuleResult))>
    <KnownType(GetType(tblBillingType))>
    <KnownType(GetType(tblDLCreditSubmission))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblGroupMemberBillingPeriod))>
    <KnownType(GetType(tblInternalBilling))>
    <KnownType(GetType(tblJournalLine))>
    <KnownType(GetType(tblResourceHireLoanBillingPeriod))>
    <KnownType(GetType(tblSchoolBilling))>
    <KnownType(GetType(tblSubscriptionApplication))>
    <KnownType(GetType(tblSubscriptionMemberBillingPeriod))>
    <KnownType(GetType(tblPupilBillingPeriod))>
    <KnownType(GetType(tblDLCredit))>
    <KnownType(GetType(tblDebtorBillingAdjustment))>
    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class tblBillingPeriod
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Primary key, returned by EntityKey. Its setter refuses a new value once tracking is on
        ''' unless the entity is still in the Added state.
        ''' </summary>
        Private _billingPeriod As Guid
        Private _billingPeriodDsc As String
        Private _billingType As Guid
        ''' <summary>
        ''' FromDate and ToDate start as today's date; the setters accept any Date and only compare
        ''' it with the current value before recording the change.
        ''' </summary>
        Private _fromDate As Date
        Private _toDate As Date
        ''' <summary>
        ''' PeriodNo and PeriodYear are plain integers left at 0 by the constructor, because
        ''' assigning Nothing to an Integer gives 0.
        ''' </summary>
        Private _periodNo As Integer
        Private _periodYear As Integer
        ''' <summary>
        ''' Each child collection field stays Nothing until its property getter first runs; the
        ''' getter creates the collection and attaches the matching Fixup handler, so code inside
        ''' this class must go through the property rather than the field.
        ''' </summary>
        Private _tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)
        ''' <summary>
        ''' Navigation reference to the parent billing type; FixuptblBillingType keeps it, the
        ''' BillingType key and the parent's tblBillingPeriods list consistent.
        ''' </summary>
        Private _tblBillingType As tblBillingType
        Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)
        Private _tblDLInvoices As TrackableCollection(Of tblDLInvoice)
        Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Private _tblInternalBillings As TrackableCollection(Of tblInternalBilling)
        Private _tblJournalLines As TrackableCollection(Of tblJournalLine)
        Private _tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
        Private _tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)
        Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
        Private _tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
        Private _tblDLCredits As TrackableCollection(Of tblDLCredit)
        Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)

        ''' <summary>
        ''' Sets the initial values through the public properties rather than the fields, so the
        ''' first access to ChangeTracker creates the tracker and hooks HandleObjectStateChanging
        ''' before any change is reported.
        ''' </summary>
        Public Sub New()

            ' A fresh key is assigned on every construction; the key guard in the setter does not
            ' fire here unless tracking is already enabled on the newly created tracker.
            Me.BillingPeriod = Guid.NewGuid
            Me.BillingPeriodDsc = ""
            ' Nothing converts to Guid.Empty here, which equals the field's default, so the setter
            ' sees no change and does nothing; the same holds for PeriodNo and PeriodYear below,
            ' where Nothing becomes 0.
            Me.BillingType = Nothing
            ' Now.Date is the local current date with the time part set to midnight, so both ends
            ' of a new period start on the same day.
            Me.FromDate = Now.Date
            Me.ToDate = Now.Date
            Me.PeriodNo = Nothing
            Me.PeriodYear = Nothing
        End Sub


        ''' <summary>
        ''' Returns the backing field directly, so the key is read without raising any events.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _billingPeriod
        End Function

        ''' <summary>
        ''' Returns a fixed label for this entity type, not a per-record value; every instance gives
        ''' the same text.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Billing Period"
        End Function

        ''' <summary>
        ''' Builds a new list on each call naming the editable scalar properties; the key
        ''' BillingPeriod and all navigation properties are left out, so callers get only values a
        ''' user form can bind to.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("BillingPeriodDsc")
            DataboundProperties.Add("BillingType")
            DataboundProperties.Add("FromDate")
            DataboundProperties.Add("ToDate")
            DataboundProperties.Add("PeriodNo")
            DataboundProperties.Add("PeriodYear")

            Return DataboundProperties
        End Function

        ''' <summary>
        ''' Maps a foreign key property name to the entity type it refers to; only BillingType has a
        ''' parent here, and any other name returns Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim ParentEntityType As Type = Nothing

            ' The name is lowered before matching, so "BillingType" and "BILLINGTYPE" both match;
            ' a Nothing argument fails on the ToLower call with a NullReferenceException.
            Select Case ForeignKeyPropertyName.ToLower
                Case "billingtype"
                    Return GetType(tblBillingType)
            End Select

            Return ParentEntityType
        End Function

        ''' <summary>
        ''' Returns the plural name used for this entity set; the value is fixed and does not depend
        ''' on the instance.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblBillingPeriods"
        End Function

        ''' <summary>
        ''' Adds a child to the collection chosen by its runtime type and reports whether a
        ''' collection matched. Adding goes through the property getter, so the collection is
        ''' created if needed and its CollectionChanged handler sets the child's back-reference and
        ''' records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Matching uses the exact runtime Type, so an instance of a type derived from one of
            ' the listed entities falls through to Case Else; a Nothing entity fails on GetType.
            Select Case Entity.GetType
                Case GetType(tblActivityRateRuleResult)
                    Me.tblActivityRateRuleResults.Add(Entity)
                    Return True

                Case GetType(tblDLCreditSubmission)
                    Me.tblDLCreditSubmissions.Add(Entity)
                    Return True

                Case GetType(tblDLInvoice)
                    Me.tblDLInvoices.Add(Entity)
                    Return True

                Case GetType(tblGroupMemberBillingPeriod)
                    Me.tblGroupMemberBillingPeriods.Add(Entity)
                    Return True

                Case GetType(tblInternalBilling)
                    Me.tblInternalBillings.Add(Entity)
                    Return True

                Case GetType(tblJournalLine)
                    Me.tblJournalLines.Add(Entity)
                    Return True

                Case GetType(tblResourceHireLoanBillingPeriod)
                    Me.tblResourceHireLoanBillingPeriods.Add(Entity)
                    Return True

                Case GetType(tblSchoolBilling)
                    Me.tblSchoolBillings.Add(Entity)
                    Return True

                Case GetType(tblSubscriptionApplication)
                    Me.tblSubscriptionApplications.Add(Entity)
                    Return True

                Case GetType(tblSubscriptionMemberBillingPeriod)
                    Me.tblSubscriptionMemberBillingPeriods.Add(Entity)
                    Return True

                Case GetType(tblPupilBillingPeriod)
                    Me.tblPupilBillingPeriods.Add(Entity)
                    Return True

                Case GetType(tblDLCredit)
                    Me.tblDLCredits.Add(Entity)
                    Return True

                Case GetType(tblDebtorBillingAdjustment)
                    Me.tblDebtorBillingAdjustments.Add(Entity)
                    Return True

                ' tblBillingType is a parent reference, not a collection, so passing a
                ' tblBillingType instance also ends here and returns False.
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection, removing the child from the collection picked by its
        ''' exact runtime type; the removal raises CollectionChanged, whose handler clears the
        ''' back-reference and records the removal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' The result of Remove is ignored, so True means only that the type matched, even when
            ' the entity was not in the collection; False means no collection holds that type.
            Select Case Entity.GetType
                Case GetType(tblActivityRateRuleResult)
                    Me.tblActivityRateRuleResults.Remove(Entity)
                    Return True

                Case GetType(tblDLCreditSubmission)
                    Me.tblDLCreditSubmissions.Remove(Entity)
                    Return True

                Case GetType(tblDLInvoice)
                    Me.tblDLInvoices.Remove(Entity)
                    Return True

                Case GetType(tblGroupMemberBillingPeriod)
                    Me.tblGroupMemberBillingPeriods.Remove(Entity)
                    Return True

                Case GetType(tblInternalBilling)
                    Me.tblInternalBillings.Remove(Entity)
                    Return True

                Case GetType(tblJournalLine)
                    Me.tblJournalLines.Remove(Entity)
                    Return True

                Case GetType(tblResourceHireLoanBillingPeriod)
                    Me.tblResourceHireLoanBillingPeriods.Remove(Entity)
                    Return True

                Case GetType(tblSchoolBilling)
                    Me.tblSchoolBillings.Remove(Entity)
                    Return True

                Case GetType(tblSubscriptionApplication)
                    Me.tblSubscriptionApplications.Remove(Entity)
                    Return True

                Case GetType(tblSubscriptionMemberBillingPeriod)
                    Me.tblSubscriptionMemberBillingPeriods.Remove(Entity)
                    Return True

                Case GetType(tblPupilBillingPeriod)
                    Me.tblPupilBillingPeriods.Remove(Entity)
                    Return True

                Case GetType(tblDLCredit)
                    Me.tblDLCredits.Remove(Entity)
                    Return True

                Case GetType(tblDebtorBillingAdjustment)
                    Me.tblDebtorBillingAdjustments.Remove(Entity)
                    Return True

                ' Any unlisted type, including tblBillingType, returns False and leaves every
                ' collection untouched.
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Produces a deep copy by writing this object graph with DataContractSerializer and
        ''' reading it back. Every DataMember is copied, including the child collections, the
        ''' billing type reference and the ChangeTracker, so the clone carries copies of the related
        ''' entities rather than sharing them.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is built for this root type; the KnownType attributes on the class
            ' supply the related types it meets in the navigation properties.
            Dim xs As New DataContractSerializer(GetType(tblBillingPeriod))

            Using ms As New MemoryStream()
                xs.WriteObject(ms, Me)
                ' The stream is rewound after writing, because ReadObject reads from the current
                ' position and would otherwise find nothing.
                ms.Position = 0

                ' Reading back runs OnDeserializingMethod and OnDeserializedMethod on the copy, so
                ' fixups are skipped while members are filled and tracking is enabled on the clone
                ' at the end.
                Return CType(xs.ReadObject(ms), tblBillingPeriod)
            End Using

        End Function


        <DataMember()>
        Public Property BillingPeriod As Guid

            Get
                Return _billingPeriod
            End Get

            Set(value As Guid)
                ' Object.Equals on the boxed Guid compares values, so assigning the same key is a
                ' no-op and raises nothing.
                If Not Object.Equals(_billingPeriod, value) Then
                    ' The key may change only while tracking is off or the entity is Added; for a
                    ' tracked, persisted record a new key would no longer match the stored row. No
                    ' original value is recorded for the key.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'BillingPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _billingPeriod = value
                    ' OnPropertyChanged also moves the state to Modified unless the entity is
                    ' Added or Deleted.
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property BillingPeriodDsc As String

            Get
                Return _billingPeriodDsc
            End Get

            Set(value As String)
                ' Only a real change goes further; Object.Equals treats two Nothing strings as
                ' equal and compares text by value.
                If Not Object.Equals(_billingPeriodDsc, value) Then
                    ' The old value is handed to the tracker before the field is overwritten, so
                    ' the tracker receives the pre-change description.
                    ChangeTracker.RecordOriginalValue("BillingPeriodDsc", _billingPeriodDsc)
                    _billingPeriodDsc = value
                    OnPropertyChanged("BillingPeriodDsc")
                End If
            End Set

        End Property

        ''' <summary>
        ''' Foreign key to the billing type; its setter drops a tblBillingType reference that no
        ''' longer matches the new key.
        ''' </summary>
        <DataMember()>
        Public Property BillingType As Guid

            Get
                Return _billingType
            End Get

            Set(value As Guid)
                If Not Object.Equals(_billingType, value) Then
                    ' The old key is handed to the tracker first, so it can be restored or
                    ' compared later.
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    ' While deserializing, members arrive in no guaranteed order, so the reference
                    ' must not be cleared just because the key has not been filled in yet.
                    If Not IsDeserializing Then
                        ' Example: tblBillingType holds a type whose key is A and BillingType is
                        ' set to B; the reference is set to Nothing, which runs
                        ' FixuptblBillingType and takes this period out of the old type's list. If
                        ' the reference already has key B it is kept.
                        If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                            Me.tblBillingType = Nothing
                        End If
                    End If
                    ' The field is written after the reference check, so when FixuptblBillingType
                    ' runs from the clear above, the reference is Nothing and it does not write
                    ' the key back.
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property FromDate As Date

            Get
                Return _fromDate
            End Get

            Set(value As Date)
                ' Boxed Date values compare by ticks, so a value with a different time of day on
                ' the same date still counts as a change.
                If Not Object.Equals(_fromDate, value) Then
                    ' The old date is passed before assignment so the tracker receives the
                    ' previous FromDate.
                    ChangeTracker.RecordOriginalValue("FromDate", _fromDate)
                    _fromDate = value
                    OnPropertyChanged("FromDate")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property ToDate As Date

            Get
                Return _toDate
            End Get

            Set(value As Date)
                If Not Object.Equals(_toDate, value) Then
                    ' Same pattern as FromDate: old value to the tracker, then store, then notify
                    ' and mark Modified where the state allows.
                    ChangeTracker.RecordOriginalValue("ToDate", _toDate)
                    _toDate = value
                    OnPropertyChanged("ToDate")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property PeriodNo As Integer

            Get
                Return _periodNo
            End Get

            Set(value As Integer)
                If Not Object.Equals(_periodNo, value) Then
                    ' An unchanged number returns early, so neither the tracker nor
                    ' PropertyChanged listeners hear about it.
                    ChangeTracker.RecordOriginalValue("PeriodNo", _periodNo)
                    _periodNo = value
                    OnPropertyChanged("PeriodNo")
                End If
            End Set

        End Property

        <DataMember()>
        Public Property PeriodYear As Integer

            Get
                Return _periodYear
            End Get

            Set(value As Integer)
                If Not Object.Equals(_periodYear, value) Then
                    ' The old year is recorded before overwriting; setting the same year again
                    ' does nothing.
                    ChangeTracker.RecordOriginalValue("PeriodYear", _periodYear)
                    _periodYear = value
                    OnPropertyChanged("PeriodYear")
                End If
            End Set

        End Property

        ''' <summary>
        ''' Child collection property; the pattern here repeats for each of the thirteen collections
        ''' below, each wired to its own Fixup handler.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)
            Get
                ' Lazy creation keeps the collection from ever being Nothing to callers and makes
                ' sure the handler is attached before the first item is added.
                If _tblActivityRateRuleResults Is Nothing Then
                    _tblActivityRateRuleResults = New TrackableCollection(Of tblActivityRateRuleResult)
                    AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                Return _tblActivityRateRuleResults
            End Get
            Set(value As TrackableCollection(Of tblActivityRateRuleResult))
                ' Replacing the collection object itself is allowed only when tracking is off,
                ' which in practice means before tracking starts or while the serializer fills the
                ' members.
                If Not Object.ReferenceEquals(_tblActivityRateRuleResults, value) Then
                    ' With tracking on, a swapped collection would bypass the per-item addition
                    ' and removal records, so the setter throws instead.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler is moved from the old collection to the new one, so changes to a
                    ' discarded collection no longer touch this entity.
                    If _tblActivityRateRuleResults IsNot Nothing Then
                        RemoveHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                    End If
                    _tblActivityRateRuleResults = value
                    If _tblActivityRateRuleResults IsNot Nothing Then
                        AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                    End If
                    ' OnNavigationPropertyChanged raises PropertyChanged without changing the
                    ' tracker state, so swapping a collection does not mark the entity Modified.
                    OnNavigationPropertyChanged("tblActivityRateRuleResults")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Parent reference; setting it runs FixuptblBillingType, which updates the parent's list
        ''' and the BillingType key.
        ''' </summary>
        <DataMember()>
        Public Property tblBillingType As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(value As tblBillingType)
                ' Comparison is by reference, so assigning a different object with the same key
                ' still counts as a change.
                If Not ReferenceEquals(_tblBillingType, value) Then
                    ' The previous value is kept so FixuptblBillingType can remove this period
                    ' from the old parent's list.
                    Dim previousValue As tblBillingType = _tblBillingType
                    _tblBillingType = value
                    ' The field is written before the fixup runs, so the fixup reads the new
                    ' parent through the property.
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy-create, tracking guard and handler move as tblActivityRateRuleResults, wired
        ''' to FixuptblDLCreditSubmissions.
        ''' </summary>
        <DataMember()>
        Public Property tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)
            Get
                If _tblDLCreditSubmissions Is Nothing Then
                    _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                Return _tblDLCreditSubmissions
            End Get
            Set(value As TrackableCollection(Of tblDLCreditSubmission))
                If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    _tblDLCreditSubmissions = value
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    OnNavigationPropertyChanged("tblDLCreditSubmissions")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Invoices collection; replacing it throws while tracking is on, and the getter creates it
        ''' on first use with FixuptblDLInvoices attached.
        ''' </summary>
        <DataMember()>
        Public Property tblDLInvoices As TrackableCollection(Of tblDLInvoice)
            Get
                If _tblDLInvoices Is Nothing Then
                    _tblDLInvoices = New TrackableCollection(Of tblDLInvoice)
                    AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                Return _tblDLInvoices
            End Get
            Set(value As TrackableCollection(Of tblDLInvoice))
                If Not Object.ReferenceEquals(_tblDLInvoices, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLInvoices IsNot Nothing Then
                        RemoveHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                    End If
                    _tblDLInvoices = value
                    If _tblDLInvoices IsNot Nothing Then
                        AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                    End If
                    OnNavigationPropertyChanged("tblDLInvoices")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Group member periods collection; FixuptblGroupMemberBillingPeriods keeps each member's
        ''' tblBillingPeriod pointing here.
        ''' </summary>
        <DataMember()>
        Public Property tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
            Get
                If _tblGroupMemberBillingPeriods Is Nothing Then
                    _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                Return _tblGroupMemberBillingPeriods
            End Get
            Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
                If Not Object.ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGroupMemberBillingPeriods IsNot Nothing Then
                        RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                    End If
                    _tblGroupMemberBillingPeriods = value
                    If _tblGroupMemberBillingPeriods IsNot Nothing Then
                        AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                    End If
                    OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Internal billings collection; same guard and handler move, wired to
        ''' FixuptblInternalBillings.
        ''' </summary>
        <DataMember()>
        Public Property tblInternalBillings As TrackableCollection(Of tblInternalBilling)
            Get
                If _tblInternalBillings Is Nothing Then
                    _tblInternalBillings = New TrackableCollection(Of tblInternalBilling)
                    AddHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
                End If
                Return _tblInternalBillings
            End Get
            Set(value As TrackableCollection(Of tblInternalBilling))
                If Not Object.ReferenceEquals(_tblInternalBillings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblInternalBillings IsNot Nothing Then
                        RemoveHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
                    End If
                    _tblInternalBillings = value
                    If _tblInternalBillings IsNot Nothing Then
                        AddHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
                    End If
                    OnNavigationPropertyChanged("tblInternalBillings")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Journal lines collection; items added here get their tblBillingPeriod set to this period
        ''' by FixuptblJournalLines.
        ''' </summary>
        <DataMember()>
        Public Property tblJournalLines As TrackableCollection(Of tblJournalLine)
            Get
                If _tblJournalLines Is Nothing Then
                    _tblJournalLines = New TrackableCollection(Of tblJournalLine)
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                Return _tblJournalLines
            End Get
            Set(value As TrackableCollection(Of tblJournalLine))
                If Not Object.ReferenceEquals(_tblJournalLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblJournalLines IsNot Nothing Then
                        RemoveHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    _tblJournalLines = value
                    If _tblJournalLines IsNot Nothing Then
                        AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    OnNavigationPropertyChanged("tblJournalLines")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Resource hire loan periods collection; the getter attaches
        ''' FixuptblResourceHireLoanBillingPeriods the first time it creates the collection.
        ''' </summary>
        <DataMember()>
        Public Property tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
            Get
                If _tblResourceHireLoanBillingPeriods Is Nothing Then
                    _tblResourceHireLoanBillingPeriods = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)
                    AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                End If
                Return _tblResourceHireLoanBillingPeriods
            End Get
            Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
                If Not Object.ReferenceEquals(_tblResourceHireLoanBillingPeriods, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                        RemoveHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                    End If
                    _tblResourceHireLoanBillingPeriods = value
                    If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                        AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                    End If
                    OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' School billings collection; replacing the collection object is refused while tracking is
        ''' enabled.
        ''' </summary>
        <DataMember()>
        Public Property tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)
            Get
                If _tblSchoolBillings Is Nothing Then
                    _tblSchoolBillings = New TrackableCollection(Of tblSchoolBilling)
                    AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                Return _tblSchoolBillings
            End Get
            Set(value As TrackableCollection(Of tblSchoolBilling))
                If Not Object.ReferenceEquals(_tblSchoolBillings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchoolBillings IsNot Nothing Then
                        RemoveHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                    End If
                    _tblSchoolBillings = value
                    If _tblSchoolBillings IsNot Nothing Then
                        AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                    End If
                    OnNavigationPropertyChanged("tblSchoolBillings")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Subscription applications collection; handler is FixuptblSubscriptionApplications.
        ''' </summary>
        <DataMember()>
        Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
            Get
                If _tblSubscriptionApplications Is Nothing Then
                    _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                Return _tblSubscriptionApplications
            End Get
            Set(value As TrackableCollection(Of tblSubscriptionApplication))
                If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSubscriptionApplications IsNot Nothing Then
                        RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                    End If
                    _tblSubscriptionApplications = value
                    If _tblSubscriptionApplications IsNot Nothing Then
                        AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                    End If
                    OnNavigationPropertyChanged("tblSubscriptionApplications")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Subscription member periods collection; same pattern, wired to
        ''' FixuptblSubscriptionMemberBillingPeriods.
        ''' </summary>
        <DataMember()>
        Public Property tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
            Get
                If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                    _tblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
                    AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                Return _tblSubscriptionMemberBillingPeriods
            End Get
            Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
                If Not Object.ReferenceEquals(_tblSubscriptionMemberBillingPeriods, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                        RemoveHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                    End If
                    _tblSubscriptionMemberBillingPeriods = value
                    If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                        AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                    End If
                    OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Pupil billing periods collection; handler is FixuptblPupilBillingPeriods.
        ''' </summary>
        <DataMember()>
        Public Property tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
            Get
                If _tblPupilBillingPeriods Is Nothing Then
                    _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                Return _tblPupilBillingPeriods
            End Get
            Set(value As TrackableCollection(Of tblPupilBillingPeriod))
                If Not Object.ReferenceEquals(_tblPupilBillingPeriods, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilBillingPeriods IsNot Nothing Then
                        RemoveHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                    End If
                    _tblPupilBillingPeriods = value
                    If _tblPupilBillingPeriods IsNot Nothing Then
                        AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                    End If
                    OnNavigationPropertyChanged("tblPupilBillingPeriods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Credits collection; created lazily with FixuptblDLCredits attached.
        ''' </summary>
        <DataMember()>
        Public Property tblDLCredits As TrackableCollection(Of tblDLCredit)
            Get
                If _tblDLCredits Is Nothing Then
                    _tblDLCredits = New TrackableCollection(Of tblDLCredit)
                    AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                Return _tblDLCredits
            End Get
            Set(value As TrackableCollection(Of tblDLCredit))
                If Not Object.ReferenceEquals(_tblDLCredits, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLCredits IsNot Nothing Then
                        RemoveHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                    End If
                    _tblDLCredits = value
                    If _tblDLCredits IsNot Nothing Then
                        AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                    End If
                    OnNavigationPropertyChanged("tblDLCredits")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Debtor billing adjustments collection, the last of the thirteen; handler is
        ''' FixuptblDebtorBillingAdjustments.
        ''' </summary>
        <DataMember()>
        Public Property tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
            Get
                If _tblDebtorBillingAdjustments Is Nothing Then
                    _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                Return _tblDebtorBillingAdjustments
            End Get
            Set(value As TrackableCollection(Of tblDebtorBillingAdjustment))
                If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDebtorBillingAdjustments IsNot Nothing Then
                        RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                    End If
                    _tblDebtorBillingAdjustments = value
                    If _tblDebtorBillingAdjustments IsNot Nothing Then
                        AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                    End If
                    OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Raised by every scalar setter. Example: an Unchanged entity whose PeriodNo changes
        ''' becomes Modified, while an Added entity stays Added so it is still inserted, and a
        ''' Deleted entity stays Deleted.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Reading ChangeTracker here creates the tracker if it is still Nothing.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Used for navigation properties; it notifies listeners only and never changes the tracker
        ''' state, because relationship changes are recorded separately by the fixup methods.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private, so listeners subscribe through the INotifyPropertyChanged
        ''' interface rather than through this class.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker is a DataMember, so its state and recorded values travel with the entity
        ''' through serialization and Clone.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazy creation means any access, including from the constructor or
                ' OnPropertyChanged, gets a tracker with HandleObjectStateChanging already
                ' attached.
                If Me._changeTracker Is Nothing Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' When the tracker is replaced, the handler is taken off the old one first so a
                ' discarded tracker can no longer clear this entity's navigation properties.
                If Not (Me._changeTracker Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Me._changeTracker = value
                If Not (Me._changeTracker Is Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' NonSerialized only affects the runtime serializers that read fields;
        ''' DataContractSerializer goes through the ChangeTracker property above instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Reacts before the tracker's state changes: when the new state is Deleted, all
        ''' relationships are cleared so children and the parent billing type stop pointing at a
        ''' deleted period.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Set only by the serialization callbacks below; while True the BillingType setter and
        ''' every Fixup method skip relationship work.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before the serializer fills any member, so setters called during reading do not
        ''' start fixups on a half-built graph.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all members are filled; clearing the flag first lets later changes run fixups
        ''' again.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on for every deserialized instance, so after this point the
            ' collection setters throw and changes are recorded.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clears every child collection and the parent reference; each Clear goes through the
        ''' property getter, so a collection never used is created empty first.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' The Fixup handlers act only on NewItems and OldItems in the CollectionChanged
            ' arguments, so what a Clear reports there decides which children have their
            ' back-reference reset.
            Me.tblActivityRateRuleResults.Clear()
            ' Setting the parent to Nothing runs FixuptblBillingType, which removes this period
            ' from the old billing type's list and records the old reference when tracking is on.
            Me.tblBillingType = Nothing
            Me.tblDLCreditSubmissions.Clear()
            Me.tblDLInvoices.Clear()
            Me.tblGroupMemberBillingPeriods.Clear()
            Me.tblInternalBillings.Clear()
            Me.tblJournalLines.Clear()
            Me.tblResourceHireLoanBillingPeriods.Clear()
            Me.tblSchoolBillings.Clear()
            Me.tblSubscriptionApplications.Clear()
            Me.tblSubscriptionMemberBillingPeriods.Clear()
            Me.tblPupilBillingPeriods.Clear()
            Me.tblDLCredits.Clear()
            Me.tblDebtorBillingAdjustments.Clear()
        End Sub

        ''' <summary>
        ''' Keeps both ends of the parent relationship and the foreign key consistent after
        ''' tblBillingType changes, and records the change with the tracker.
        ''' </summary>
        Private Sub FixuptblBillingType(previousValue As tblBillingType)
            ' During deserialization the serializer sets both ends itself, so adjusting lists or
            ' keys here would act on incomplete data.
            If IsDeserializing Then
                Return
            End If
            ' The Contains check avoids a Remove call when this period is not in the old parent's
            ' list.
            If previousValue IsNot Nothing AndAlso previousValue.tblBillingPeriods.Contains(Me) Then
                previousValue.tblBillingPeriods.Remove(Me)
            End If

            If Me.tblBillingType IsNot Nothing Then
                ' The Contains check prevents adding this period twice when the parent's list
                ' already holds it.
                If Not Me.tblBillingType.tblBillingPeriods.Contains(Me) Then
                    Me.tblBillingType.tblBillingPeriods.Add(Me)
                End If
                ' Copies the parent's key into BillingType; that setter sees the reference already
                ' matches the value, so it does not clear the reference and the two setters do not
                ' loop. When the reference is Nothing the key is left as it was.
                BillingType = Me.tblBillingType.BillingType
            End If

            ' Relationship bookkeeping happens only when tracking is on; otherwise the reference
            ' change is not recorded anywhere.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Example: the original parent was X; setting Y records X, and setting X again
                ' finds the stored original equal to the current reference, so the entry is
                ' removed and the relationship counts as unchanged.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    ' Records the reference held before this change as the original value for
                    ' tblBillingType.
                    Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                ' A parent joined to a tracked period is itself put under tracking if it is not
                ' tracking yet.
                If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs on every CollectionChanged of tblActivityRateRuleResults; added items get their
        ''' back-reference set, removed items lose it, and both are reported to the tracker when
        ''' tracking is on.
        ''' </summary>
        Private Sub FixuptblActivityRateRuleResults(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            ' NewItems and OldItems may each be Nothing depending on the kind of change, so both
            ' are checked before looping.
            If e.NewItems IsNot Nothing Then
                For Each item As tblActivityRateRuleResult In e.NewItems
                    ' Points the child at this period, whatever period it pointed at before.
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked period starts tracking too, so its own later
                        ' changes are recorded.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' The tracker is told which collection gained the item by its property
                        ' name.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateRuleResults", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblActivityRateRuleResult In e.OldItems
                    ' The back-reference is cleared only if it still points here. Example: an item
                    ' moved from period P to period Q already points at Q if Q's add ran first,
                    ' and P's removal then leaves it pointing at Q.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' Removals are recorded only when tracking is on, like additions.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateRuleResults", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityRateRuleResults for credit submissions: set or clear the
        ''' back-reference, start tracking on new items, record additions and removals under
        ''' "tblDLCreditSubmissions".
        ''' </summary>
        Private Sub FixuptblDLCreditSubmissions(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.OldItems
                    ' Only a submission still pointing at this period has its reference cleared.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Keeps each invoice's tblBillingPeriod in step with membership of tblDLInvoices and
        ''' reports changes under "tblDLInvoices" when tracking is on.
        ''' </summary>
        Private Sub FixuptblDLInvoices(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLInvoice In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoices", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLInvoice In e.OldItems
                    ' An invoice already moved to another period keeps that newer reference.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoices", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for group member periods; added items point here and start tracking when this
        ''' period is tracked, removed items are detached only if they still point here.
        ''' </summary>
        Private Sub FixuptblGroupMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblGroupMemberBillingPeriod In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGroupMemberBillingPeriod In e.OldItems
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for internal billings, recorded under "tblInternalBillings"; skipped entirely
        ''' while deserializing.
        ''' </summary>
        Private Sub FixuptblInternalBillings(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblInternalBilling In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblInternalBilling In e.OldItems
                    ' The reference check leaves items alone that were reassigned elsewhere before
                    ' this removal was seen.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillings", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for journal lines; sets each added line's period to this one and records the
        ''' change when tracking is on.
        ''' </summary>
        Private Sub FixuptblJournalLines(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblJournalLine In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblJournalLine In e.OldItems
                    ' A line is detached only if its period is still this one.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for resource hire loan periods, recorded under
        ''' "tblResourceHireLoanBillingPeriods".
        ''' </summary>
        Private Sub FixuptblResourceHireLoanBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblResourceHireLoanBillingPeriod In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblResourceHireLoanBillingPeriod In e.OldItems
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for school billings; added items start tracking only if this period is tracking
        ''' and they are not yet.
        ''' </summary>
        Private Sub FixuptblSchoolBillings(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblSchoolBilling In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBillings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblSchoolBilling In e.OldItems
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBillings", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for subscription applications; same add and remove handling, recorded under
        ''' "tblSubscriptionApplications".
        ''' </summary>
        Private Sub FixuptblSubscriptionApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblSubscriptionApplication In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblSubscriptionApplication In e.OldItems
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for subscription member periods; back-references follow collection membership.
        ''' </summary>
        Private Sub FixuptblSubscriptionMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                    ' Detaches the item only when it still refers to this period by reference.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for pupil billing periods, recorded under "tblPupilBillingPeriods" when tracking
        ''' is on.
        ''' </summary>
        Private Sub FixuptblPupilBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilBillingPeriod In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilBillingPeriod In e.OldItems
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for credits; new credits point here and start tracking with this period.
        ''' </summary>
        Private Sub FixuptblDLCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCredit In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCredits", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCredit In e.OldItems
                    ' A credit moved to another period keeps its newer reference.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCredits", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for debtor billing adjustments, the last collection; same steps, recorded under
        ''' "tblDebtorBillingAdjustments".
        ''' </summary>
        Private Sub FixuptblDebtorBillingAdjustments(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDebtorBillingAdjustment In e.NewItems
                    item.tblBillingPeriod = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDebtorBillingAdjustment In e.OldItems
                    ' The adjustment loses its back-reference only if it still points at this
                    ' period.
                    If ReferenceEquals(item.tblBillingPeriod, Me) Then
                        item.tblBillingPeriod = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", item)
                    End If
                Next
            End If
        End Sub


    End Class
End Namespace
