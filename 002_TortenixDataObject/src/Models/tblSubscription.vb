' Models one subscription record as a self-tracking entity with scalar fields, four foreign-key
' Guids that each pair with a parent navigation reference, and two child collections. Scalar
' setters record the old value in the ChangeTracker and call OnPropertyChanged, which marks the
' object Modified. Navigation setters call Fixup methods that keep the parent's tblSubscriptions
' collection, the matching Guid and the tracker's original values in step. Collection handlers set
' each child's back reference and record additions and removals. The IsDeserializing flag switches
' fixup off while members are being read, and OnDeserializedMethod then turns tracking on.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Namespace Models
''' <summary>
''' The KnownType list lets DataContractSerializer read and write the related entity types reachable
''' from a subscription. IsReference on the next attribute writes shared objects once, so the
''' parent/child cycles between these types serialize without looping.
''' </summary>
<KnownType(GetType(tblBillingType)),KnownType(GetType(tblDepartment)),KnownType(GetType(tblLedgerCode)),KnownType(GetType(tblSubscriptionApplication)),KnownType(GetType(tblSubscriptionMember)),KnownType(GetType(tblActivityRate))>
<Serializable(),DataContract(IsReference:=True)>
Public Class tblSubscription
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Guid properties assigned Nothing here get Guid.Empty, which is already the field default.
    ''' Their setters' equality checks therefore make those assignments do nothing, and so do the
    ''' False assignments.
    ''' </summary>
    Public Sub New()
        ' The key is assigned first, while a freshly built object would normally not yet be
        ' tracked, so the key-change guard in the SubscriptionId setter does not fire.
        SubscriptionId = Guid.NewGuid()
        BillingType = Nothing
        ' _name starts as Nothing, which is not equal to "", so this assignment does run the
        ' setter: it records Nothing as the original value and goes through OnPropertyChanged.
        Name = ""
        ActivityRate = Nothing
        CentreAttendance = False
        GroupMembership = False
        LedgerCodeID = Nothing
        Department = Nothing
    End Sub

#Region "Primitive Properties" 

    <DataMember()>
    Public Property SubscriptionId() As System.Guid
        Get
            Return _subscriptionId
        End Get
        Set(value As System.Guid)
            ' Object.Equals on two boxed Guids compares their values, so assigning the same Guid
            ' again is a no-op.
            If Not Object.Equals(_subscriptionId, value) Then
                ' Key changes are rejected once tracking is on, unless the object is still in the
                ' Added state.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'SubscriptionId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _subscriptionId = value
                OnPropertyChanged("SubscriptionId")
            End If
        End Set
    End Property
    Private _subscriptionId As System.Guid

    <DataMember()>
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            If Not Object.Equals(_name, value) Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker can keep the pre-edit value.
                ChangeTracker.RecordOriginalValue("Name", _name)
                _name = value
                OnPropertyChanged("Name")
            End If
        End Set
    End Property
    Private _name As String

    <DataMember()>
    Public Property BillingType() As System.Guid
        Get
            Return _billingType
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                ' During deserialization the navigation reference is left untouched, so a parent
                ' object already read from the stream is not dropped because of member order.
                If Not IsDeserializing Then
                    ' If the attached parent's key differs from the new Guid, the reference is
                    ' cleared so the two cannot disagree. For example, with a parent keyed A
                    ' attached, setting B clears tblBillingType, and its fixup removes this
                    ' subscription from A's collection. When the fixup itself copies the parent's
                    ' key back in, the keys match and nothing is cleared, so the two setters do
                    ' not recurse.
                    If (Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value)) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As System.Guid

    <DataMember()>
    Public Property ActivityRate() As System.Guid
        Get
            Return _activityRate
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    ' This is the same consistency rule as for BillingType, applied to
                    ' ActivityRate and the attached tblActivityRate.
                    If (Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value)) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As System.Guid

    <DataMember()>
    Public Property CentreAttendance() As Boolean
        Get
            Return _centreAttendance
        End Get
        Set(value As Boolean)
            ' Booleans are boxed for Object.Equals, so the comparison is by value and an unchanged
            ' flag records nothing.
            If Not Object.Equals(_centreAttendance, value) Then
                ChangeTracker.RecordOriginalValue("CentreAttendance", _centreAttendance)
                _centreAttendance = value
                OnPropertyChanged("CentreAttendance")
            End If
        End Set
    End Property
    Private _centreAttendance As Boolean

    <DataMember()>
    Public Property GroupMembership() As Boolean
        Get
            Return _groupMembership
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_groupMembership, value) Then
                ChangeTracker.RecordOriginalValue("GroupMembership", _groupMembership)
                _groupMembership = value
                OnPropertyChanged("GroupMembership")
            End If
        End Set
    End Property
    Private _groupMembership As Boolean

    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()>
    Public Property LedgerCodeID() As System.Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_ledgerCodeID, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                If Not IsDeserializing Then
                    ' The parent's key property is LedgerCodeId, with different casing from this
                    ' class's LedgerCodeID. The rule is otherwise the same as for the other
                    ' foreign keys.
                    If (Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value)) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property
    Private _ledgerCodeID As System.Guid

    <DataMember()>
    Public Property Department() As System.Guid
        Get
            Return _department
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                If Not IsDeserializing Then
                    ' This is the same consistency rule for Department against the attached
                    ' tblDepartment.
                    If (Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value)) Then
                        Me.tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _department As System.Guid

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            ' ReferenceEquals means reassigning the same instance skips fixup, even if another
            ' instance carries the same key.
            If Not Object.ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue = _tblBillingType
                ' The field is set before the fixup runs because FixuptblBillingType reads
                ' Me.tblBillingType as the new value and receives only the old one.
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                ' Navigation changes raise PropertyChanged without marking the object Modified.
                ' The fixup records the change in OriginalValues instead.
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    <DataMember()>
    Public Property tblDepartment() As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(value As tblDepartment)
            If Not Object.ReferenceEquals(_tblDepartment, value) Then
                Dim previousValue = _tblDepartment
                _tblDepartment = value
                ' Same order as for tblBillingType: store the new reference, fix up against the
                ' previous one, then notify.
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property
    Private _tblDepartment As tblDepartment

    <DataMember()>
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                Dim previousValue = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property
    Private _tblLedgerCode As tblLedgerCode

    <DataMember()>
    Public Property tblSubscriptionApplications() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            ' The collection is created on first read with its fixup handler attached, so any add
            ' or remove through this getter keeps the children's back references in step.
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                ' Swapping in a whole collection is allowed only while tracking is off, because a
                ' replacement would bypass the per-item addition and removal records.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplications IsNot Nothing Then
                    ' Detaching from the old collection stops later edits to it from fixing up
                    ' this subscription.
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
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    <DataMember()>
    Public Property tblSubscriptionMembers() As TrackableCollection(Of tblSubscriptionMember)
        Get
            ' Same lazy creation and handler wiring as tblSubscriptionApplications.
            If _tblSubscriptionMembers Is Nothing Then
                _tblSubscriptionMembers = New TrackableCollection(Of tblSubscriptionMember)
                AddHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
            End If
            Return _tblSubscriptionMembers
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMember))
            If Not Object.ReferenceEquals(_tblSubscriptionMembers, value) Then
                ' Replacing the members collection is refused while tracking is on, for the same
                ' reason as the applications collection.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionMembers IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                _tblSubscriptionMembers = value
                If _tblSubscriptionMembers IsNot Nothing Then
                    AddHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                OnNavigationPropertyChanged("tblSubscriptionMembers")
            End If
        End Set
    End Property
    Private _tblSubscriptionMembers As TrackableCollection(Of tblSubscriptionMember)

    <DataMember()>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            ' The previous reference is captured so the fixup can remove this subscription from
            ' the old parent's collection.
            If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' The object stays Added or Deleted, and any other state becomes Modified. An Unchanged
        ' object that gets a scalar edit is therefore reported as Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private but bound to INotifyPropertyChanged.PropertyChanged, so listeners
    ''' subscribe through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access, and the state-change handler is attached at
            ' that moment, so a Deleted transition always clears navigation properties.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is moved from the old tracker to the new one, so only the assigned
            ' tracker can trigger the clearing on delete.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized keeps the field out of formatter-based serialization of this Serializable
    ''' class. The DataMember on the ChangeTracker property still carries the tracker in data
    ''' contract serialization.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, links are cut before the state changes, so parents drop this
        ' subscription and children lose their back reference.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Reading is Protected but writing is Private, so only the two serialization callbacks below
    ''' toggle the flag.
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

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' This runs before any member is read, so every setter and fixup during the read sees
        ' IsDeserializing as True.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' This runs after all members are read. The flag is cleared first, then tracking is
        ' switched on, so a deserialized object, including one made by Clone, starts out tracked.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each Nothing assignment goes through its setter and fixup, removing this subscription from
    ''' that parent's collection. Clear on the child collections goes through their own change
    ''' notification.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingType = Nothing
        Me.tblDepartment = Nothing
        Me.tblLedgerCode = Nothing
        Me.tblSubscriptionApplications.Clear()
        Me.tblSubscriptionMembers.Clear()
        Me.tblActivityRate = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        ' Fixup is skipped during deserialization because the serialized graph already holds both
        ' ends of each link.
        If IsDeserializing Then
            Return
        End If

        ' The Contains check avoids a Remove that would raise a collection change for an item that
        ' is not there.
        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptions.Contains(Me)) Then
            previousValue.tblSubscriptions.Remove(Me)
        End If

        ' Linking to a parent adds this subscription to the parent's collection and copies the
        ' parent's key into BillingType. Setting the reference to Nothing leaves BillingType
        ' holding its last Guid.
        If (Me.tblBillingType IsNot Nothing) Then
            If (Not Me.tblBillingType.tblSubscriptions.Contains(Me)) Then
                Me.tblBillingType.tblSubscriptions.Add(Me)
            End If
            Me.BillingType = Me.tblBillingType.BillingType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original equals the new reference, the change has been undone and the
            ' entry is dropped. Otherwise the previous parent is recorded. For example, going A to
            ' B records A, and going back from B to A finds A stored and removes it.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            ' A newly linked parent that is not yet tracked starts tracking, so the parent's later
            ' changes are recorded too.
            If (Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors FixuptblBillingType for the department link: leave the old parent's collection,
    ''' join the new one, copy the key, and record the original reference.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptions.Contains(Me)) Then
            previousValue.tblSubscriptions.Remove(Me)
        End If

        If (Me.tblDepartment IsNot Nothing) Then
            If (Not Me.tblDepartment.tblSubscriptions.Contains(Me)) Then
                Me.tblDepartment.tblSubscriptions.Add(Me)
            End If
            Me.Department = Me.tblDepartment.Department
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso (ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment) Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If (Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the other parent fixups. The key copied into LedgerCodeID comes from the
    ''' parent's LedgerCodeId.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptions.Contains(Me)) Then
            previousValue.tblSubscriptions.Remove(Me)
        End If

        If (Me.tblLedgerCode IsNot Nothing) Then
            If (Not Me.tblLedgerCode.tblSubscriptions.Contains(Me)) Then
                Me.tblLedgerCode.tblSubscriptions.Add(Me)
            End If
            Me.LedgerCodeID = Me.tblLedgerCode.LedgerCodeId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso (ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode) Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If (Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the other parent fixups for the activity-rate link. The key copied in comes
    ''' from tblActivityRate.ActivityRate.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptions.Contains(Me)) Then
            previousValue.tblSubscriptions.Remove(Me)
        End If

        If (Me.tblActivityRate IsNot Nothing) Then
            If (Not Me.tblActivityRate.tblSubscriptions.Contains(Me)) Then
                Me.tblActivityRate.tblSubscriptions.Add(Me)
            End If
            Me.ActivityRate = Me.tblActivityRate.ActivityRate
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate) Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If (Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised by the applications collection. NewItems and OldItems are checked separately because
    ''' a single notification, such as a replace, can carry both.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                ' Each added child gets this subscription as its parent through its own setter,
                ' whatever parent it had before.
                item.tblSubscription = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' When this subscription is tracked, an added child that is untracked starts
                    ' tracking before the addition is recorded.
                    If item.ChangeTracker.ChangeTrackingEnabled = False Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                ' The back reference is cleared only if it still points here, so a child already
                ' moved to another subscription keeps its new parent.
                If ReferenceEquals(item.tblSubscription, Me) Then
                    item.tblSubscription = Nothing
                End If
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as the applications handler, applied to tblSubscriptionMember items and
    ''' recorded under "tblSubscriptionMembers".
    ''' </summary>
    Private Sub FixuptblSubscriptionMembers(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMember In e.NewItems
                item.tblSubscription = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If item.ChangeTracker.ChangeTrackingEnabled = False Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMember In e.OldItems
                ' As with applications, a removed member loses its parent only if that parent is
                ' still this subscription.
                If ReferenceEquals(item.tblSubscription, Me) Then
                    item.tblSubscription = Nothing
                End If
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Extensibility Method Definitions"

    ''' <summary>
    ''' Method used to gets the recordcard description
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            ' The display text is the Name value as stored, which is "" for a new instance.
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Method used to gets the recordcardID
    ''' </summary>
    Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
        Get
            Return SubscriptionId
        End Get
    End Property

    ''' <summary>
    ''' Method used to get the recordcard ID column Name
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' This string has to match the key property's name, SubscriptionId.
            Return "SubscriptionId"
        End Get
    End Property

    ''' <summary>
    ''' Method sets the archive flag.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' This goes through the Archive setter, so the old flag is recorded and the state rule in
        ' OnPropertyChanged applies.
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Method gets the archive flag.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Marks for delete.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ' MarkAsDeleted is what takes the object toward the Deleted state, which
        ' HandleObjectStateChanging reacts to.
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Method gets the entity key value.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' The backing field is read directly, so the result equals SubscriptionId.
        Return _subscriptionId
    End Function

    ''' <summary>
    ''' returns the key
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Subscription"
    End Function

    ''' <summary>
    ''' Returns a list of properties for the object which should be databound in a report
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' Only scalar properties are listed. Navigation properties and the key SubscriptionId are
        ' left out.
        Dim Result As New List(Of String)
        Result.Add("Name")
        Result.Add("BillingType")
        Result.Add("ActivityRate")
        Result.Add("CentreAttendance")
        Result.Add("GroupMembership")
        Result.Add("Archive")
        Result.Add("LedgerCodeID")
        Result.Add("Department")
        Return Result
    End Function

    ''' <summary>
    ''' Returns the entity type of a parent object given its ForeignKeyPropertyName
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Lower-casing makes the match case-insensitive, so "LedgerCodeID" and "ledgercodeid" both
        ' give tblLedgerCode. An unknown name falls through to Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingtype" : Return GetType(tblBillingType)
            Case "department" : Return GetType(tblDepartment)
            Case "ledgercodeid" : Return GetType(tblLedgerCode)
            Case "activityrate" : Return GetType(tblActivityRate)

        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the plural Name of the Entity
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblSubscriptions"
    End Function

    ''' <summary>
    ''' Adds an entity object to a collection in this object
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' The match is on the exact runtime type, so an instance of a derived type falls through
        ' and returns False. Adding goes through the collection and so through its fixup handler.
        Select Case Entity.GetType
            Case GetType(tblSubscriptionApplication) : Me.tblSubscriptionApplications.Add(DirectCast(Entity, tblSubscriptionApplication)) : Return True
            Case GetType(tblSubscriptionMember) : Me.tblSubscriptionMembers.Add(DirectCast(Entity, tblSubscriptionMember)) : Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Removes an entity object from a collection in this object
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            ' True is returned once the type matches, whether or not the entity was actually in
            ' the collection.
            Case GetType(tblSubscriptionApplication) : Me.tblSubscriptionApplications.Remove(DirectCast(Entity, tblSubscriptionApplication)) : Return True
            Case GetType(tblSubscriptionMember) : Me.tblSubscriptionMembers.Remove(DirectCast(Entity, tblSubscriptionMember)) : Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Return a clone of this object
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' A deep copy is made by writing this object to memory and reading it back. Objects
        ' reachable through DataMember navigation properties are copied as well, with shared
        ' references kept through IsReference.
        Dim Serializer As New DataContractSerializer(GetType(tblSubscription))
        Using Stream As New IO.MemoryStream()
            Serializer.WriteObject(Stream, Me)
            ' The stream is rewound so ReadObject starts from the first byte written.
            Stream.Position = 0
            ' The copy keeps the same SubscriptionId. Its OnDeserialized callback leaves it with
            ' tracking enabled.
            Return DirectCast(Serializer.ReadObject(Stream), tblSubscription)
        End Using
    End Function

#End Region

End Class
End Namespace
