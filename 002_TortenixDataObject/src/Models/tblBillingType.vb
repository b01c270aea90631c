' Defines a self-tracking entity for one billing type record: a Guid key, a few scalar settings,
' an optional link to one tblProvisionType, and twenty-one collections of dependent entities.
' Scalar setters hand the old value to ChangeTracker and then, through OnPropertyChanged, mark the
' object Modified. Navigation setters and the CollectionChanged handlers in the fixup region keep
' both ends of each relationship in step and log additions, removals and original references. The
' IsDeserializing flag, raised and lowered by the serializer callbacks, switches that fixup off
' while a graph is being read, and tracking is turned on when reading ends. The IRecordCard
' members expose the key, description, archive flag and collection membership to generic
' record-card code, and Clone copies the graph through a DataContractSerializer round trip.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
    
    ''' <summary>
    ''' Serializable lets formatters that honour SerializableAttribute handle the type. DataContract
    ''' with IsReference:=true makes DataContractSerializer write each object once and refer back to
    ''' it afterwards, which the two-way links between this entity and its children need so that
    ''' serialization does not recurse forever. Each KnownType names an entity type reachable
    ''' through a navigation property, so the serializer accepts those objects when they appear in
    ''' the graph, as they do in Clone.
    ''' </summary>
    <Serializable()>  _
    <DataContract(IsReference:=true)>  _
    <KnownType(GetType(tblActivityPlan))>  _
    <KnownType(GetType(tblBillingPeriod))>  _
    <KnownType(GetType(tblProvisionType))>  _
    <KnownType(GetType(tblDebtorsLetter))>  _
    <KnownType(GetType(tblDiaryEventActivity))>  _
    <KnownType(GetType(tblGroupMember))>  _
    <KnownType(GetType(tblLiveProspectusActivity))>  _
    <KnownType(GetType(tblOnlineTuition))>  _
    <KnownType(GetType(tblPayslipLine))>  _
    <KnownType(GetType(tblProspectu))>  _
    <KnownType(GetType(tblPupilTuition))>  _
    <KnownType(GetType(tblPupilTuitionCredit))>  _
    <KnownType(GetType(tblResourceApplication))>  _
    <KnownType(GetType(tblResourceHireLoan))>  _
    <KnownType(GetType(tblSubscription))>  _
    <KnownType(GetType(tblParameterEvent))>  _
    <KnownType(GetType(tblCentre))>  _
    <KnownType(GetType(tblGroup))>  _
    <KnownType(GetType(tblParameterFinance))>  _
    <KnownType(GetType(tblGroupWaitingList))>  _
    <KnownType(GetType(tblPupilWaitingList))>  _
    <KnownType(GetType(tblOnlineApplicationLine))>  _
    Public Class tblBillingType
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Each assignment goes through its property setter, so it can record an original value and
        ''' raise PropertyChanged just like a later edit. NoOfMonths, NoOfSessions, NotifySessionNo,
        ''' InvoiceSessionNo and ProvisionType receive the values their fields already hold. The
        ''' Object.Equals check in each of those setters therefore makes the line a no-op. Archive
        ''' is not assigned and stays False.
        ''' </summary>
        Public Sub New()
            ' A new Guid for each instance, so two freshly built billing types never share a key.
            ' Any later change of key is refused by the setter once tracking is on, unless the
            ' object is in the Added state.
            BillingType = Guid.NewGuid()
            BillingTypeDsc = ""
            NoOfMonths = 0
            NoOfSessions = 0
            ' Starting period type code. This class stores and tracks PeriodType as plain text and
            ' never checks it against any list of allowed values.
            PeriodType = "T"
            NotifySessionNo = 0
            InvoiceSessionNo = 0
            ' The field is already Nothing here, so this neither records an original value nor
            ' touches the tblProvisionType reference.
            ProvisionType = Nothing
        End Sub
        
        #Region "Primitive Properties"

        ''' <summary>
        ''' Primary-key backing field. EntityKey reads it directly and RecordCardID reads it through
        ''' the property, so both return the same Guid.
        ''' </summary>
        Private _billingType As Guid
		<DataMember()>
        Public Property BillingType As Guid
            Get
                Return _billingType
            End Get
            Set
                ' Only a real change goes further. Reassigning the same Guid raises nothing and
                ' cannot trip the key guard below.
                If (Not Object.Equals(_billingType, value)) Then
                    ' Key guard: with tracking on, the key may change only while the object is
                    ' Added. For example, an object read back by Clone has tracking enabled by
                    ' OnDeserializedMethod, so giving it a different BillingType throws unless its
                    ' state is Added.
                    If ((ChangeTracker.ChangeTrackingEnabled AndAlso (ChangeTracker.State <> ObjectState.Added))) Then
                        Throw New InvalidOperationException("The property 'BillingType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Unlike the other scalar setters, no original value is recorded for the key.
                    ' OnPropertyChanged still runs, so the change can still move the state to
                    ' Modified.
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Description text. RecordCardDsc returns it as the record's display text.
        ''' </summary>
        Private _billingTypeDsc As String
		<DataMember()>
        Public Property BillingTypeDsc As String
            Get
                Return _billingTypeDsc
            End Get
            Set
                ' Object.Equals handles Nothing on either side, so a move from Nothing to text, or
                ' back again, counts as a change.
                If (Not Object.Equals(_billingTypeDsc, value)) Then
                    ' The old value reaches the tracker before the field is overwritten. Swapping
                    ' these two lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("BillingTypeDsc", _billingTypeDsc)
                    _billingTypeDsc = value
                    OnPropertyChanged("BillingTypeDsc")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Period type code, serialized and listed by GetDataboundProperties like the other scalar
        ''' values. No method in this class branches on it.
        ''' </summary>
        Private _periodType As String
		<DataMember()>
        Public Property PeriodType As String
            Get
                Return _periodType
            End Get
            Set
                If (Not Object.Equals(_periodType, value)) Then
                    ' The literal "PeriodType" is also listed in GetDataboundProperties, so
                    ' renaming the property means changing both strings.
                    ChangeTracker.RecordOriginalValue("PeriodType", _periodType)
                    _periodType = value
                    OnPropertyChanged("PeriodType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Session count. The constructor assigns 0, which equals the field's default, so a new
        ''' object records no change for it.
        ''' </summary>
        Private _noOfSessions As Integer
		<DataMember()>
        Public Property NoOfSessions As Integer
            Get
                Return _noOfSessions
            End Get
            Set
                ' Object.Equals boxes both Integers and compares their values. Writing 3 over 3 is
                ' ignored, while writing 3 over 4 is recorded.
                If (Not Object.Equals(_noOfSessions, value)) Then
                    ChangeTracker.RecordOriginalValue("NoOfSessions", _noOfSessions)
                    _noOfSessions = value
                    OnPropertyChanged("NoOfSessions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Month count. As with the other Integer settings, no range is enforced here, so zero and
        ''' negative values are accepted.
        ''' </summary>
        Private _noOfMonths As Integer
		<DataMember()>
        Public Property NoOfMonths As Integer
            Get
                Return _noOfMonths
            End Get
            Set
                If (Not Object.Equals(_noOfMonths, value)) Then
                    ' Example: changing NoOfMonths from 12 to 6 records 12 under "NoOfMonths",
                    ' stores 6, and marks the object Modified unless it is Added or Deleted.
                    ChangeTracker.RecordOriginalValue("NoOfMonths", _noOfMonths)
                    _noOfMonths = value
                    OnPropertyChanged("NoOfMonths")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Tracked session number. This class never compares it with NoOfSessions, so a value above
        ''' the session count is accepted.
        ''' </summary>
        Private _notifySessionNo As Integer
		<DataMember()>
        Public Property NotifySessionNo As Integer
            Get
                Return _notifySessionNo
            End Get
            Set
                ' No bounds check precedes the write, so any Integer, including a negative one, is
                ' stored and recorded.
                If (Not Object.Equals(_notifySessionNo, value)) Then
                    ChangeTracker.RecordOriginalValue("NotifySessionNo", _notifySessionNo)
                    _notifySessionNo = value
                    OnPropertyChanged("NotifySessionNo")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Tracked invoice session number, following the same setter pattern. No relation to
        ''' NotifySessionNo or NoOfSessions is enforced here.
        ''' </summary>
        Private _invoiceSessionNo As Integer
		<DataMember()>
        Public Property InvoiceSessionNo As Integer
            Get
                Return _invoiceSessionNo
            End Get
            Set
                ' Equality is by value, so repeatedly assigning the current number neither records
                ' an original value nor raises PropertyChanged.
                If (Not Object.Equals(_invoiceSessionNo, value)) Then
                    ChangeTracker.RecordOriginalValue("InvoiceSessionNo", _invoiceSessionNo)
                    _invoiceSessionNo = value
                    OnPropertyChanged("InvoiceSessionNo")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Foreign-key value for the optional tblProvisionType link. It is Nullable so that a
        ''' billing type can exist with no provision type. This setter and FixuptblProvisionType
        ''' keep it consistent with the tblProvisionType reference.
        ''' </summary>
        Private _provisionType As Nullable(Of Guid)
		<DataMember()>
        Public Property ProvisionType As Nullable(Of Guid)
            Get
                Return _provisionType
            End Get
            Set
                ' Object.Equals compares the Nullable values: Nothing against Nothing is no
                ' change, while Nothing against a Guid is a change.
                If (Not Object.Equals(_provisionType, value)) Then
                    ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                    ' While a graph is being read, members are set one at a time. The mismatch
                    ' check is therefore skipped, so it does not drop a reference whose key has
                    ' not been read yet.
                    If (Not IsDeserializing) Then
                        ' If the attached provision type carries a different key from the new
                        ' value, the reference is dropped. Trace: the key is G1 with a
                        ' tblProvisionType keyed G1, and G2 is assigned. Setting tblProvisionType
                        ' to Nothing runs FixuptblProvisionType, which removes this object from
                        ' the old parent's tblBillingTypes and re-enters this setter with Nothing,
                        ' briefly storing Nothing. Control then comes back here, the assignment
                        ' below stores G2, and PropertyChanged for ProvisionType has fired twice.
                        If (Not (Me.tblProvisionType) Is Nothing) AndAlso (Not Object.Equals(Me.tblProvisionType.ProvisionType, value)) Then
                            Me.tblProvisionType = Nothing
                        End If
                    End If
                    ' The write comes after the navigation check, so the nested call made by the
                    ' fixup cannot leave Nothing as the final value.
                    _provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Archive flag, read and written by GetArchive and SetArchive. The constructor leaves it
        ''' False.
        ''' </summary>
        Private _archive As Boolean
		<DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set
                If (Not Object.Equals(_archive, value)) Then
                    ' Archiving is an ordinary tracked edit here: it records the old flag and
                    ' marks the object Modified. It does not detach or clear any related entities.
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        #End Region

        #Region "Navigation Properties"

        ''' <summary>
        ''' Child activity plans whose tblBillingType is this object. The list is created on first
        ''' read so callers never see Nothing. It is wired to FixuptblActivityPlans, so Add and
        ''' Remove keep each child's back-reference and the change log in step.
        ''' </summary>
        Private _tblActivityPlans As TrackableCollection(Of tblActivityPlan)
		<DataMember()>
        Public Property tblActivityPlans As TrackableCollection(Of tblActivityPlan)
            Get
                ' Lazy creation attaches the handler exactly once, when the list is made. Later
                ' reads reuse the same instance.
                If (_tblActivityPlans Is Nothing) Then
                    _tblActivityPlans = New TrackableCollection(Of tblActivityPlan)()
                    AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                Return _tblActivityPlans
            End Get
            Set
                ' Assigning the instance already held is ignored, so it neither throws nor
                ' re-wires handlers.
                If (Not Object.ReferenceEquals(_tblActivityPlans, value)) Then
                    ' Replacing the whole list is allowed only while tracking is off, because this
                    ' setter writes no per-item addition or removal records. The exception is
                    ' thrown for any different value, Nothing included.
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler is detached from the outgoing list first, so later edits to that
                    ' list no longer alter this entity's children.
                    If (Not (_tblActivityPlans) Is Nothing) Then
                        RemoveHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    _tblActivityPlans = value
                    ' Items already in the incoming list are not passed through
                    ' FixuptblActivityPlans, so their back-references stay as they were. Only
                    ' later Add or Remove calls on the list trigger fixup.
                    If (Not (_tblActivityPlans) Is Nothing) Then
                        AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    ' Raises PropertyChanged without changing the object state, unlike a scalar
                    ' edit.
                    OnNavigationPropertyChanged("tblActivityPlans")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Billing periods belonging to this billing type. The list uses the same lazy creation and
        ''' handler wiring, with FixuptblBillingPeriods as the handler.
        ''' </summary>
        Private _tblBillingPeriods As TrackableCollection(Of tblBillingPeriod)
		<DataMember()>
        Public Property tblBillingPeriods As TrackableCollection(Of tblBillingPeriod)
            Get
                If (_tblBillingPeriods Is Nothing) Then
                    _tblBillingPeriods = New TrackableCollection(Of tblBillingPeriod)()
                    AddHandler _tblBillingPeriods.CollectionChanged, AddressOf FixuptblBillingPeriods
                End If
                Return _tblBillingPeriods
            End Get
            Set
                ' Nothing may be assigned while tracking is off. The next read of the property
                ' then builds a new, empty, wired list.
                If (Not Object.ReferenceEquals(_tblBillingPeriods, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblBillingPeriods) Is Nothing) Then
                        RemoveHandler _tblBillingPeriods.CollectionChanged, AddressOf FixuptblBillingPeriods
                    End If
                    _tblBillingPeriods = value
                    If (Not (_tblBillingPeriods) Is Nothing) Then
                        AddHandler _tblBillingPeriods.CollectionChanged, AddressOf FixuptblBillingPeriods
                    End If
                    OnNavigationPropertyChanged("tblBillingPeriods")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The single parent reference behind ProvisionType. Unlike the collections it is a plain
        ''' field with no lazy creation, so it may be Nothing.
        ''' </summary>
        Private _tblProvisionType As tblProvisionType
		<DataMember()>
        Public Property tblProvisionType As tblProvisionType
            Get
                Return _tblProvisionType
            End Get
            Set
                ' The comparison is by reference. Assigning a different object that carries the
                ' same key still counts as a change and runs the fixup.
                If (Not Object.ReferenceEquals(_tblProvisionType, value)) Then
                    ' The outgoing parent is kept so that FixuptblProvisionType can take this
                    ' object out of its tblBillingTypes after the field already holds the new
                    ' parent.
                    Dim previousValue As tblProvisionType = _tblProvisionType
                    _tblProvisionType = value
                    ' The fixup runs after the field is updated because it reads
                    ' Me.tblProvisionType to find the new parent and copy its key.
                    FixuptblProvisionType(previousValue)
                    OnNavigationPropertyChanged("tblProvisionType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Debtors letters linked to this billing type. They are fixed up by FixuptblDebtorsLetters
        ''' and logged under the key "tblDebtorsLetters".
        ''' </summary>
        Private _tblDebtorsLetters As TrackableCollection(Of tblDebtorsLetter)
		<DataMember()>
        Public Property tblDebtorsLetters As TrackableCollection(Of tblDebtorsLetter)
            Get
                If (_tblDebtorsLetters Is Nothing) Then
                    _tblDebtorsLetters = New TrackableCollection(Of tblDebtorsLetter)()
                    AddHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                End If
                Return _tblDebtorsLetters
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblDebtorsLetters, value)) Then
                    ' OnDeserializedMethod turns tracking on, so on a loaded or cloned object this
                    ' setter throws for any new list. Children must be changed through Add, Remove
                    ' or AddEntityToCollection instead.
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblDebtorsLetters) Is Nothing) Then
                        RemoveHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                    End If
                    _tblDebtorsLetters = value
                    If (Not (_tblDebtorsLetters) Is Nothing) Then
                        AddHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                    End If
                    OnNavigationPropertyChanged("tblDebtorsLetters")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Diary event activities linked here. FixuptblDiaryEventActivities keeps their
        ''' tblBillingType pointing at this object.
        ''' </summary>
        Private _tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
		<DataMember()>
        Public Property tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
            Get
                If (_tblDiaryEventActivities Is Nothing) Then
                    _tblDiaryEventActivities = New TrackableCollection(Of tblDiaryEventActivity)()
                    AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                End If
                Return _tblDiaryEventActivities
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblDiaryEventActivities, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' Detaching before reassigning ensures a list handed to another owner no
                    ' longer drives this object's fixups.
                    If (Not (_tblDiaryEventActivities) Is Nothing) Then
                        RemoveHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    _tblDiaryEventActivities = value
                    If (Not (_tblDiaryEventActivities) Is Nothing) Then
                        AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    OnNavigationPropertyChanged("tblDiaryEventActivities")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Group members linked here, fixed up by FixuptblGroupMembers.
        ''' </summary>
        Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)
		<DataMember()>
        Public Property tblGroupMembers As TrackableCollection(Of tblGroupMember)
            Get
                If (_tblGroupMembers Is Nothing) Then
                    _tblGroupMembers = New TrackableCollection(Of tblGroupMember)()
                    AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                Return _tblGroupMembers
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblGroupMembers, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblGroupMembers) Is Nothing) Then
                        RemoveHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                    End If
                    _tblGroupMembers = value
                    If (Not (_tblGroupMembers) Is Nothing) Then
                        AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                    End If
                    OnNavigationPropertyChanged("tblGroupMembers")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Live prospectus activities linked here, fixed up by FixuptblLiveProspectusActivities.
        ''' </summary>
        Private _tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)
		<DataMember()>
        Public Property tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)
            Get
                If (_tblLiveProspectusActivities Is Nothing) Then
                    _tblLiveProspectusActivities = New TrackableCollection(Of tblLiveProspectusActivity)()
                    AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                End If
                Return _tblLiveProspectusActivities
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblLiveProspectusActivities, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblLiveProspectusActivities) Is Nothing) Then
                        RemoveHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                    End If
                    _tblLiveProspectusActivities = value
                    If (Not (_tblLiveProspectusActivities) Is Nothing) Then
                        AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                    End If
                    OnNavigationPropertyChanged("tblLiveProspectusActivities")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Online tuitions linked here. FixuptblOnlineTuitions sets each added item's
        ''' tblBillingType to this object.
        ''' </summary>
        Private _tblOnlineTuitions As TrackableCollection(Of tblOnlineTuition)
		<DataMember()>
        Public Property tblOnlineTuitions As TrackableCollection(Of tblOnlineTuition)
            Get
                If (_tblOnlineTuitions Is Nothing) Then
                    _tblOnlineTuitions = New TrackableCollection(Of tblOnlineTuition)()
                    AddHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
                End If
                Return _tblOnlineTuitions
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblOnlineTuitions, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblOnlineTuitions) Is Nothing) Then
                        RemoveHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
                    End If
                    _tblOnlineTuitions = value
                    If (Not (_tblOnlineTuitions) Is Nothing) Then
                        AddHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
                    End If
                    OnNavigationPropertyChanged("tblOnlineTuitions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Payslip lines linked here, fixed up by FixuptblPayslipLines and logged under
        ''' "tblPayslipLines".
        ''' </summary>
        Private _tblPayslipLines As TrackableCollection(Of tblPayslipLine)
		<DataMember()>
        Public Property tblPayslipLines As TrackableCollection(Of tblPayslipLine)
            Get
                If (_tblPayslipLines Is Nothing) Then
                    _tblPayslipLines = New TrackableCollection(Of tblPayslipLine)()
                    AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                End If
                Return _tblPayslipLines
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblPayslipLines, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblPayslipLines) Is Nothing) Then
                        RemoveHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                    End If
                    _tblPayslipLines = value
                    If (Not (_tblPayslipLines) Is Nothing) Then
                        AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                    End If
                    OnNavigationPropertyChanged("tblPayslipLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Items typed tblProspectu, held under the property name tblProspectus. The fixup and log
        ''' key both use the property name.
        ''' </summary>
        Private _tblProspectus As TrackableCollection(Of tblProspectu)
		<DataMember()>
        Public Property tblProspectus As TrackableCollection(Of tblProspectu)
            Get
                If (_tblProspectus Is Nothing) Then
                    _tblProspectus = New TrackableCollection(Of tblProspectu)()
                    AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                Return _tblProspectus
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblProspectus, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblProspectus) Is Nothing) Then
                        RemoveHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    _tblProspectus = value
                    If (Not (_tblProspectus) Is Nothing) Then
                        AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    OnNavigationPropertyChanged("tblProspectus")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Pupil tuitions linked here, fixed up by FixuptblPupilTuitions.
        ''' </summary>
        Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
		<DataMember()>
        Public Property tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
            Get
                If (_tblPupilTuitions Is Nothing) Then
                    _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                Return _tblPupilTuitions
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblPupilTuitions, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblPupilTuitions) Is Nothing) Then
                        RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    _tblPupilTuitions = value
                    If (Not (_tblPupilTuitions) Is Nothing) Then
                        AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    OnNavigationPropertyChanged("tblPupilTuitions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Pupil tuition credits linked here, fixed up by FixuptblPupilTuitionCredits.
        ''' </summary>
        Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
		<DataMember()>
        Public Property tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
            Get
                If (_tblPupilTuitionCredits Is Nothing) Then
                    _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)()
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                Return _tblPupilTuitionCredits
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblPupilTuitionCredits, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblPupilTuitionCredits) Is Nothing) Then
                        RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                    End If
                    _tblPupilTuitionCredits = value
                    If (Not (_tblPupilTuitionCredits) Is Nothing) Then
                        AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                    End If
                    OnNavigationPropertyChanged("tblPupilTuitionCredits")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resource applications linked here, fixed up by FixuptblResourceApplications.
        ''' </summary>
        Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
		<DataMember()>
        Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
            Get
                If (_tblResourceApplications Is Nothing) Then
                    _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                Return _tblResourceApplications
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblResourceApplications, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblResourceApplications) Is Nothing) Then
                        RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    _tblResourceApplications = value
                    If (Not (_tblResourceApplications) Is Nothing) Then
                        AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    OnNavigationPropertyChanged("tblResourceApplications")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resource hire loans linked here, fixed up by FixuptblResourceHireLoans.
        ''' </summary>
        Private _tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
		<DataMember()>
        Public Property tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
            Get
                If (_tblResourceHireLoans Is Nothing) Then
                    _tblResourceHireLoans = New TrackableCollection(Of tblResourceHireLoan)()
                    AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                Return _tblResourceHireLoans
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblResourceHireLoans, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblResourceHireLoans) Is Nothing) Then
                        RemoveHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                    End If
                    _tblResourceHireLoans = value
                    If (Not (_tblResourceHireLoans) Is Nothing) Then
                        AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                    End If
                    OnNavigationPropertyChanged("tblResourceHireLoans")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Subscriptions linked here, fixed up by FixuptblSubscriptions.
        ''' </summary>
        Private _tblSubscriptions As TrackableCollection(Of tblSubscription)
		<DataMember()>
        Public Property tblSubscriptions As TrackableCollection(Of tblSubscription)
            Get
                If (_tblSubscriptions Is Nothing) Then
                    _tblSubscriptions = New TrackableCollection(Of tblSubscription)()
                    AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                Return _tblSubscriptions
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblSubscriptions, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblSubscriptions) Is Nothing) Then
                        RemoveHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                    End If
                    _tblSubscriptions = value
                    If (Not (_tblSubscriptions) Is Nothing) Then
                        AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                    End If
                    OnNavigationPropertyChanged("tblSubscriptions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Parameter events linked here, fixed up by FixuptblParameterEvents.
        ''' </summary>
        Private _tblParameterEvents As TrackableCollection(Of tblParameterEvent)
		<DataMember()>
        Public Property tblParameterEvents As TrackableCollection(Of tblParameterEvent)
            Get
                If (_tblParameterEvents Is Nothing) Then
                    _tblParameterEvents = New TrackableCollection(Of tblParameterEvent)()
                    AddHandler _tblParameterEvents.CollectionChanged, AddressOf FixuptblParameterEvents
                End If
                Return _tblParameterEvents
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblParameterEvents, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblParameterEvents) Is Nothing) Then
                        RemoveHandler _tblParameterEvents.CollectionChanged, AddressOf FixuptblParameterEvents
                    End If
                    _tblParameterEvents = value
                    If (Not (_tblParameterEvents) Is Nothing) Then
                        AddHandler _tblParameterEvents.CollectionChanged, AddressOf FixuptblParameterEvents
                    End If
                    OnNavigationPropertyChanged("tblParameterEvents")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Centres linked here, fixed up by FixuptblCentres.
        ''' </summary>
        Private _tblCentres As TrackableCollection(Of tblCentre)
		<DataMember()>
        Public Property tblCentres As TrackableCollection(Of tblCentre)
            Get
                If (_tblCentres Is Nothing) Then
                    _tblCentres = New TrackableCollection(Of tblCentre)()
                    AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                End If
                Return _tblCentres
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblCentres, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblCentres) Is Nothing) Then
                        RemoveHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                    End If
                    _tblCentres = value
                    If (Not (_tblCentres) Is Nothing) Then
                        AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                    End If
                    OnNavigationPropertyChanged("tblCentres")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Groups linked here, fixed up by FixuptblGroups.
        ''' </summary>
        Private _tblGroups As TrackableCollection(Of tblGroup)
		<DataMember()>
        Public Property tblGroups As TrackableCollection(Of tblGroup)
            Get
                If (_tblGroups Is Nothing) Then
                    _tblGroups = New TrackableCollection(Of tblGroup)()
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                Return _tblGroups
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblGroups, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblGroups) Is Nothing) Then
                        RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    _tblGroups = value
                    If (Not (_tblGroups) Is Nothing) Then
                        AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    OnNavigationPropertyChanged("tblGroups")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Parameter finance records linked here, fixed up by FixuptblParameterFinances.
        ''' </summary>
        Private _tblParameterFinances As TrackableCollection(Of tblParameterFinance)
		<DataMember()>
        Public Property tblParameterFinances As TrackableCollection(Of tblParameterFinance)
            Get
                If (_tblParameterFinances Is Nothing) Then
                    _tblParameterFinances = New TrackableCollection(Of tblParameterFinance)()
                    AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                End If
                Return _tblParameterFinances
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblParameterFinances, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblParameterFinances) Is Nothing) Then
                        RemoveHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    _tblParameterFinances = value
                    If (Not (_tblParameterFinances) Is Nothing) Then
                        AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    OnNavigationPropertyChanged("tblParameterFinances")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Group waiting-list entries linked here, fixed up by FixuptblGroupWaitingLists.
        ''' </summary>
        Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
		<DataMember()>
        Public Property tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
            Get
                If (_tblGroupWaitingLists Is Nothing) Then
                    _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                Return _tblGroupWaitingLists
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblGroupWaitingLists, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblGroupWaitingLists) Is Nothing) Then
                        RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                    End If
                    _tblGroupWaitingLists = value
                    If (Not (_tblGroupWaitingLists) Is Nothing) Then
                        AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                    End If
                    OnNavigationPropertyChanged("tblGroupWaitingLists")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Pupil waiting-list entries linked here, fixed up by FixuptblPupilWaitingLists.
        ''' </summary>
        Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
		<DataMember()>
        Public Property tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
            Get
                If (_tblPupilWaitingLists Is Nothing) Then
                    _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                Return _tblPupilWaitingLists
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblPupilWaitingLists, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblPupilWaitingLists) Is Nothing) Then
                        RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                    End If
                    _tblPupilWaitingLists = value
                    If (Not (_tblPupilWaitingLists) Is Nothing) Then
                        AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                    End If
                    OnNavigationPropertyChanged("tblPupilWaitingLists")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Online application lines linked here. This is the last collection that
        ''' ClearNavigationProperties and both AddEntityToCollection and RemoveEntityFromCollection
        ''' handle.
        ''' </summary>
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
		<DataMember()>
        Public Property tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
            Get
                If (_tblOnlineApplicationLines Is Nothing) Then
                    _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                Return _tblOnlineApplicationLines
            End Get
            Set
                If (Not Object.ReferenceEquals(_tblOnlineApplicationLines, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not (_tblOnlineApplicationLines) Is Nothing) Then
                        RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    _tblOnlineApplicationLines = value
                    If (Not (_tblOnlineApplicationLines) Is Nothing) Then
                        AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineApplicationLines")
                End If
            End Set
        End Property

        #End Region

        #Region "ChangeTracking"

        ''' <summary>
        ''' Called by every scalar setter after the field changes. Any state other than Added or
        ''' Deleted becomes Modified, whether or not ChangeTrackingEnabled is set. Added and Deleted
        ''' are left alone, so editing a new or deleted object does not change the state it reports.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((Not (ChangeTracker.State) = ObjectState.Added) AndAlso (Not (ChangeTracker.State) = ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised after the state update, so a handler that reads
            ' ChangeTracker.State already sees Modified.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
		
		''' <summary>
		''' Used by the navigation setters. It only notifies, because reference and collection
		''' changes are logged by the fixup methods rather than by a state change.
		''' </summary>
		Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
		
		''' <summary>
		''' The event is declared Private yet bound to INotifyPropertyChanged.PropertyChanged.
		''' Listeners can therefore subscribe only through an INotifyPropertyChanged reference, as
		''' data-binding code does.
		''' </summary>
		Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized keeps the tracker field out of formatters that honour
        ''' SerializableAttribute. DataContractSerializer reaches the tracker through the DataMember
        ''' property below instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
		
		''' <summary>
		''' Created lazily, so reading ChangeTracker never returns Nothing, even on an object built
		''' by deserialization without running the constructor. The getter wires
		''' HandleObjectStateChanging to whichever tracker it creates.
		''' </summary>
		<DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The setter moves the state-change handler from the old tracker to the new one,
                ' so only the tracker currently held can clear this object's links on deletion.
                ' Assigning Nothing is allowed, and the next read creates a fresh tracker.
                If (Not (_changeTracker) Is Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (Not (_changeTracker) Is Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Listens to the tracker's ObjectStateChanging event. Only a change to Deleted matters,
        ''' and it detaches every relationship through ClearNavigationProperties.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. While it is set, the
        ''' ProvisionType setter skips its mismatch check and every fixup method returns at once.
        ''' </summary>
        Private _isDeserializing As Boolean
        ''' <summary>
        ''' Subclasses may read the flag, but the Private setter means only the two serializer
        ''' callbacks in this class change it.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set
                _isDeserializing = value
            End Set
        End Property
		
		''' <summary>
		''' Serializer callback that runs before members are filled in. Raising the flag here stops
		''' reference and collection fixups from re-linking or logging anything while the graph is
		''' rebuilt.
		''' </summary>
		<OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub
		
		''' <summary>
		''' Serializer callback that runs after members are filled in. Lowering the flag re-enables
		''' fixup, and tracking is switched on. Every deserialized copy, including one made by
		''' Clone, therefore starts out tracked and refuses key changes and collection replacement
		''' unless it is Added.
		''' </summary>
		<OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' This goes through the ChangeTracker getter, which creates and wires a tracker if
            ' none came from the stream.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Runs when the object is being deleted. Each collection is reached through its getter, so
        ''' a list never created is first created empty and then cleared. Setting tblProvisionType
        ''' to Nothing goes through its setter and FixuptblProvisionType. That removes this object
        ''' from the provision type's tblBillingTypes and, because skipKeys defaults to False, also
        ''' sets ProvisionType to Nothing. The method is Overridable so a subclass can detach
        ''' further links.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblActivityPlans.Clear()
            tblBillingPeriods.Clear()
            tblProvisionType = Nothing
            tblDebtorsLetters.Clear()
            tblDiaryEventActivities.Clear()
            tblGroupMembers.Clear()
            tblLiveProspectusActivities.Clear()
            tblOnlineTuitions.Clear()
            tblPayslipLines.Clear()
            tblProspectus.Clear()
            tblPupilTuitions.Clear()
            tblPupilTuitionCredits.Clear()
            tblResourceApplications.Clear()
            tblResourceHireLoans.Clear()
            tblSubscriptions.Clear()
            tblParameterEvents.Clear()
            tblCentres.Clear()
            tblGroups.Clear()
            tblParameterFinances.Clear()
            tblGroupWaitingLists.Clear()
            tblPupilWaitingLists.Clear()
            tblOnlineApplicationLines.Clear()
        End Sub

        #End Region

        #Region "Association Fixup"
		
		''' <summary>
		''' Brings four things into agreement after the parent reference changes: the reference, the
		''' provision type's inverse tblBillingTypes list, the ProvisionType key, and the tracker's
		''' original values. The only caller in this file, the tblProvisionType setter, passes no
		''' skipKeys, so outside deserialization the key is cleared whenever the reference becomes
		''' Nothing.
		''' </summary>
		Private Sub FixuptblProvisionType(ByVal previousValue As tblProvisionType, Optional ByVal skipKeys As Boolean = False)
            ' Skipped during deserialization, because the stream already supplies both ends of the
            ' link and the key. Logging them here would record changes that were never made.
            If (IsDeserializing) Then
                Return 
            End If
            ' The Contains check leaves an old parent untouched when its list no longer holds this
            ' object.
            If (Not (previousValue) Is Nothing) AndAlso previousValue.tblBillingTypes.Contains(Me) Then
                previousValue.tblBillingTypes.Remove(Me)
            End If
            If (Not (Me.tblProvisionType) Is Nothing) Then
                ' Guarding Add with Contains keeps this object listed only once in the new
                ' parent's list.
                If (Not Me.tblProvisionType.tblBillingTypes.Contains(Me)) Then
                    Me.tblProvisionType.tblBillingTypes.Add(Me)
                End If
                ' Copies the parent's key into ProvisionType. That setter's mismatch check then
                ' finds the reference already carries the same key, so it does not drop the
                ' reference it was called for.
                Me.ProvisionType = Me.tblProvisionType.ProvisionType
            Else
                ' With skipKeys False, the default, removing the reference also clears the key. A
                ' caller passing True would keep the old key value.
                If (Not skipKeys) Then
                    ProvisionType = Nothing
                End If
            End If
            ' Original-value bookkeeping runs only while tracking is on.
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting to the reference already stored as the original removes that entry
                ' instead of recording a new one. Example: the original is A and B is set, so A is
                ' recorded; setting A again finds the stored A equal to the current reference, so
                ' the entry is deleted and the link no longer shows as changed.
                If ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso (ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType) Then
                    ChangeTracker.OriginalValues.Remove("tblProvisionType")
                Else
                    ' Otherwise the reference being replaced goes to RecordOriginalValue. Whether
                    ' an earlier original survives a second change is decided by the tracker.
                    ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
                End If
                ' A newly attached parent with tracking off is handed to StartTracking, matching
                ' what the collection fixups do for added children.
                If (Not (Me.tblProvisionType) Is Nothing) AndAlso (Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblProvisionType.StartTracking()
                End If
            End If
        End Sub
		
		''' <summary>
		''' CollectionChanged handler for tblActivityPlans. New items get this object as their
		''' tblBillingType and, when tracking is on, are brought under tracking and logged as
		''' additions. Old items lose the back-reference only if it still points here, and are
		''' logged as removals. A Replace event carries both lists, so the incoming item is linked
		''' before the outgoing one is unlinked. Every later Fixup handler for a collection repeats
		''' these steps with its own item type and key string.
		''' </summary>
		Private Sub FixuptblActivityPlans(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            ' Returns at once during deserialization, so children read from a stream are neither
            ' re-linked nor logged as new.
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblActivityPlan In e.NewItems
                    ' Sets the child's side of the link. Whatever that setter does in turn belongs
                    ' to the child class.
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked child is passed to StartTracking before its addition is
                        ' recorded, so a tracked parent does not log additions of untracked
                        ' children.
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ' The key "tblActivityPlans" ties the record to this property's name, so
                        ' the string must follow any rename.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblActivityPlan In e.OldItems
                    ' The ReferenceEquals guard prevents a child that was already re-pointed
                    ' elsewhere from being cut loose. Example: a removed plan whose tblBillingType
                    ' is already Y stays pointing at Y, while one still pointing here is set to
                    ' Nothing.
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' The removal is logged even when the back-reference was not cleared,
                        ' since the item did leave this collection.
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps as FixuptblActivityPlans, applied to tblBillingPeriods and logged under
		''' "tblBillingPeriods".
		''' </summary>
		Private Sub FixuptblBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                ' For Each converts each element to tblBillingPeriod, so an item of an unrelated
                ' type in the event would raise InvalidCastException here.
                For Each item As tblBillingPeriod In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblBillingPeriods", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblBillingPeriod In e.OldItems
                    ' Only a period still pointing at this billing type is unlinked. A period
                    ' already moved keeps its new owner.
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblBillingPeriods", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblDebtorsLetters, logged under "tblDebtorsLetters".
		''' </summary>
		Private Sub FixuptblDebtorsLetters(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblDebtorsLetter In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorsLetters", item)
                    End If
                Next
            End If
            ' OldItems being Nothing, as on an event that carries only additions, skips the
            ' removal loop entirely.
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblDebtorsLetter In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorsLetters", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblDiaryEventActivities, logged under "tblDiaryEventActivities".
		''' </summary>
		Private Sub FixuptblDiaryEventActivities(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblDiaryEventActivity In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivities", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblDiaryEventActivity In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivities", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblGroupMembers, logged under "tblGroupMembers".
		''' </summary>
		Private Sub FixuptblGroupMembers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblGroupMember In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblGroupMember In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblLiveProspectusActivities, logged under "tblLiveProspectusActivities".
		''' </summary>
		Private Sub FixuptblLiveProspectusActivities(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblLiveProspectusActivity In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblLiveProspectusActivity In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblOnlineTuitions, logged under "tblOnlineTuitions".
		''' </summary>
		Private Sub FixuptblOnlineTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblOnlineTuition In e.NewItems
                    item.tblBillingType = Me
                    ' With tracking off, the child still gets its back-reference, but nothing is
                    ' started or recorded.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitions", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblOnlineTuition In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitions", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblPayslipLines, logged under "tblPayslipLines".
		''' </summary>
		Private Sub FixuptblPayslipLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblPayslipLine In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipLines", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblPayslipLine In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipLines", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblProspectus, whose items are typed tblProspectu. Records are logged
		''' under the property name "tblProspectus".
		''' </summary>
		Private Sub FixuptblProspectus(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblProspectu In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblProspectu In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblPupilTuitions, logged under "tblPupilTuitions".
		''' </summary>
		Private Sub FixuptblPupilTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblPupilTuition In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblPupilTuition In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblPupilTuitionCredits, logged under "tblPupilTuitionCredits".
		''' </summary>
		Private Sub FixuptblPupilTuitionCredits(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblPupilTuitionCredit In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblPupilTuitionCredit In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblResourceApplications, logged under "tblResourceApplications".
		''' </summary>
		Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblResourceApplication In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblResourceApplication In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblResourceHireLoans, logged under "tblResourceHireLoans".
		''' </summary>
		Private Sub FixuptblResourceHireLoans(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblResourceHireLoan In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoans", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblResourceHireLoan In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoans", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblSubscriptions, logged under "tblSubscriptions".
		''' </summary>
		Private Sub FixuptblSubscriptions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblSubscription In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptions", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblSubscription In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptions", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblParameterEvents, logged under "tblParameterEvents".
		''' </summary>
		Private Sub FixuptblParameterEvents(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblParameterEvent In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblParameterEvents", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblParameterEvent In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterEvents", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblCentres, logged under "tblCentres".
		''' </summary>
		Private Sub FixuptblCentres(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCentre In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCentre In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblGroups, logged under "tblGroups".
		''' </summary>
		Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblGroup In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblGroup In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblParameterFinances, logged under "tblParameterFinances".
		''' </summary>
		Private Sub FixuptblParameterFinances(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblParameterFinance In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblParameterFinance In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblGroupWaitingLists, logged under "tblGroupWaitingLists".
		''' </summary>
		Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblGroupWaitingList In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblGroupWaitingList In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblPupilWaitingLists, logged under "tblPupilWaitingLists".
		''' </summary>
		Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblPupilWaitingList In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblPupilWaitingList In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                    End If
                Next
            End If
        End Sub		
		
		''' <summary>
		''' Same steps for tblOnlineApplicationLines, logged under "tblOnlineApplicationLines".
		''' </summary>
		Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return 
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblOnlineApplicationLine In e.NewItems
                    item.tblBillingType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblOnlineApplicationLine In e.OldItems
                    If Object.ReferenceEquals(item.tblBillingType, Me) Then
                        item.tblBillingType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
        End Sub		
		
		#End Region

        ''' <summary>
        ''' Record-card display text: returns BillingTypeDsc unchanged, with no trimming or
        ''' fallback.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.BillingTypeDsc
            End Get
        End Property

        ''' <summary>
        ''' Record-card identity. It is the same Guid that EntityKey returns.
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.BillingType
            End Get
        End Property

        ''' <summary>
        ''' Returns the key property's name as a literal, so renaming BillingType means updating
        ''' this string as well.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "BillingType"
            End Get
        End Property

        ''' <summary>
        ''' The parameter named Archive hides the property inside this method, so Me.Archive is
        ''' needed to reach the property. The assignment goes through the tracked setter like any
        ''' other edit.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Returns the flag through the property, the same value SetArchive last wrote.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Delegates to MarkAllAsDeleted. If that moves this object's tracker to Deleted,
        ''' HandleObjectStateChanging clears every navigation property.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAllAsDeleted()
        End Sub

        ''' <summary>
        ''' Reads the key field directly, bypassing the property getter, and yields the same value
        ''' as RecordCardID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
            Return Me._billingType
        End Function

        ''' <summary>
        ''' Returns a constant label rather than anything taken from the instance, so every billing
        ''' type gives the same value.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
            Return "Billing Type"
        End Function

        ''' <summary>
        ''' Lists the scalar properties intended for binding, in declaration order. The key
        ''' BillingType and all navigation properties are left out. A new list is built on each
        ''' call, so callers may modify the result freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)
            DataboundProperties.Add("BillingTypeDsc")
            DataboundProperties.Add("PeriodType")
            DataboundProperties.Add("NoOfSessions")
            DataboundProperties.Add("NoOfMonths")
            DataboundProperties.Add("NotifySessionNo")
            DataboundProperties.Add("InvoiceSessionNo")
            DataboundProperties.Add("ProvisionType")
            DataboundProperties.Add("Archive")
            Return DataboundProperties
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the entity type it refers to. ToLower makes the
        ''' match case-insensitive, so "ProvisionType" and "provisiontype" both return
        ''' tblProvisionType. Any other name returns Nothing, and a Nothing argument throws
        ''' NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "provisiontype"
                    Return GetType(tblProvisionType)
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Matches the name of the inverse collection tblBillingTypes that FixuptblProvisionType
        ''' edits on the provision type.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
            Return "tblBillingTypes"
        End Function

        ''' <summary>
        ''' Routes an entity to the collection for its exact runtime type. Case Is = compares Type
        ''' objects, so a subclass of a listed type matches no case and False is returned. The add
        ''' goes through the collection, so the matching Fixup handler sets the child's
        ''' back-reference and logs the addition when tracking is on.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As Models.IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
            Select Case Entity.GetType
                Case Is = GetType(tblActivityPlan)
                    ' Entity is typed as the interface, so passing it to Add relies on Visual
                    ' Basic's implicit narrowing conversion. The Case above guarantees the
                    ' conversion succeeds.
                    Me.tblActivityPlans.Add(Entity)
                    Return True
                Case Is = GetType(tblBillingPeriod)
                    Me.tblBillingPeriods.Add(Entity)
                    Return True
                Case Is = GetType(tblDebtorsLetter)
                    Me.tblDebtorsLetters.Add(Entity)
                    Return True
                Case Is = GetType(tblDiaryEventActivity)
                    Me.tblDiaryEventActivities.Add(Entity)
                    Return True
                Case Is = GetType(tblGroupMember)
                    Me.tblGroupMembers.Add(Entity)
                    Return True
                Case Is = GetType(tblLiveProspectusActivity)
                    Me.tblLiveProspectusActivities.Add(Entity)
                    Return True
                Case Is = GetType(tblOnlineTuition)
                    Me.tblOnlineTuitions.Add(Entity)
                    Return True
                Case Is = GetType(tblPayslipLine)
                    Me.tblPayslipLines.Add(Entity)
                    Return True
                Case Is = GetType(tblProspectu)
                    Me.tblProspectus.Add(Entity)
                    Return True
                Case Is = GetType(tblPupilTuition)
                    Me.tblPupilTuitions.Add(Entity)
                    Return True
                Case Is = GetType(tblPupilTuitionCredit)
                    Me.tblPupilTuitionCredits.Add(Entity)
                    Return True
                Case Is = GetType(tblResourceApplication)
                    Me.tblResourceApplications.Add(Entity)
                    Return True
                Case Is = GetType(tblResourceHireLoan)
                    Me.tblResourceHireLoans.Add(Entity)
                    Return True
                Case Is = GetType(tblSubscription)
                    Me.tblSubscriptions.Add(Entity)
                    Return True
                Case Is = GetType(tblParameterEvent)
                    Me.tblParameterEvents.Add(Entity)
                    Return True
                Case Is = GetType(tblCentre)
                    Me.tblCentres.Add(Entity)
                    Return True
                Case Is = GetType(tblGroup)
                    Me.tblGroups.Add(Entity)
                    Return True
                Case Is = GetType(tblParameterFinance)
                    Me.tblParameterFinances.Add(Entity)
                    Return True
                Case Is = GetType(tblGroupWaitingList)
                    Me.tblGroupWaitingLists.Add(Entity)
                    Return True
                Case Is = GetType(tblPupilWaitingList)
                    Me.tblPupilWaitingLists.Add(Entity)
                    Return True
                Case Is = GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Add(Entity)
                    Return True
            End Select
            ' Reached for any type with no collection here, tblProvisionType included, because
            ' that link is a single reference set through its own property.
            Return False
        End Function

        ''' <summary>
        ''' Mirror of AddEntityToCollection. True means only that the type matched: the result of
        ''' Remove is discarded, so an entity not in the list still yields True. A removal that does
        ''' happen runs the Fixup handler, which nulls the child's back-reference only if it points
        ''' here.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As Models.IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case Is = GetType(tblActivityPlan)
                    ' Remove relies on the same implicit conversion from the interface type as the
                    ' matching Add call.
                    Me.tblActivityPlans.Remove(Entity)
                    Return True
                Case Is = GetType(tblBillingPeriod)
                    Me.tblBillingPeriods.Remove(Entity)
                    Return True
                Case Is = GetType(tblDebtorsLetter)
                    Me.tblDebtorsLetters.Remove(Entity)
                    Return True
                Case Is = GetType(tblDiaryEventActivity)
                    Me.tblDiaryEventActivities.Remove(Entity)
                    Return True
                Case Is = GetType(tblGroupMember)
                    Me.tblGroupMembers.Remove(Entity)
                    Return True
                Case Is = GetType(tblLiveProspectusActivity)
                    Me.tblLiveProspectusActivities.Remove(Entity)
                    Return True
                Case Is = GetType(tblOnlineTuition)
                    Me.tblOnlineTuitions.Remove(Entity)
                    Return True
                Case Is = GetType(tblPayslipLine)
                    Me.tblPayslipLines.Remove(Entity)
                    Return True
                Case Is = GetType(tblProspectu)
                    Me.tblProspectus.Remove(Entity)
                    Return True
                Case Is = GetType(tblPupilTuition)
                    Me.tblPupilTuitions.Remove(Entity)
                    Return True
                Case Is = GetType(tblPupilTuitionCredit)
                    Me.tblPupilTuitionCredits.Remove(Entity)
                    Return True
                Case Is = GetType(tblResourceApplication)
                    Me.tblResourceApplications.Remove(Entity)
                    Return True
                Case Is = GetType(tblResourceHireLoan)
                    Me.tblResourceHireLoans.Remove(Entity)
                    Return True
                Case Is = GetType(tblSubscription)
                    Me.tblSubscriptions.Remove(Entity)
                    Return True
                Case Is = GetType(tblParameterEvent)
                    Me.tblParameterEvents.Remove(Entity)
                    Return True
                Case Is = GetType(tblCentre)
                    Me.tblCentres.Remove(Entity)
                    Return True
                Case Is = GetType(tblGroup)
                    Me.tblGroups.Remove(Entity)
                    Return True
                Case Is = GetType(tblParameterFinance)
                    Me.tblParameterFinances.Remove(Entity)
                    Return True
                Case Is = GetType(tblGroupWaitingList)
                    Me.tblGroupWaitingLists.Remove(Entity)
                    Return True
                Case Is = GetType(tblPupilWaitingList)
                    Me.tblPupilWaitingLists.Remove(Entity)
                    Return True
                Case Is = GetType(tblOnlineApplicationLine)
                    Me.tblOnlineApplicationLines.Remove(Entity)
                    Return True
            End Select
            ' False for an unmatched type. Every collection is left unchanged and no fixup runs.
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by serializing to memory and reading it back. IsReference keeps shared
        ''' and circular references intact, and everything reachable through DataMember properties
        ''' is copied rather than shared, including the navigation collections and the tracker. The
        ''' copy is a new object with the same BillingType key, and OnDeserializedMethod leaves it
        ''' with tracking enabled.
        ''' </summary>
        Public Function Clone() As Models.IObjectWithChangeTracker Implements IRecordCard.Clone
            Dim serializer As New DataContractSerializer(GetType(tblBillingType))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream. Without this, ReadObject would start at the end of the
                ' written data and find nothing to read.
                stream.Position = 0
                ' The cast is needed because ReadObject returns Object. Using disposes the
                ' MemoryStream after the return value has been computed.
                Return CType(serializer.ReadObject(stream), tblBillingType)
            End Using
        End Function
    End Class
End Namespace
