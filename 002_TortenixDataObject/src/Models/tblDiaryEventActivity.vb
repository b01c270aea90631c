' Holds one diary event activity record whose scalar properties record their old values and mark
' the record Modified through an ObjectChangeTracker that is created on first use, and whose eight
' reference properties point at parent entities. Assigning a reference runs a fixup that moves
' this entity between parent collections, copies the parent's key into the matching foreign-key
' property and records the old reference. Assigning a foreign key that disagrees with the loaded
' parent drops that reference, which runs the same fixup in turn. The deserialization callbacks
' raise a flag that suspends every fixup while members are read, then switch tracking on. A
' tracker moving to Deleted clears all references, and the interface functions at the end give
' generic callers the key, fixed labels, the bindable property names, parent types by key name and
' a deep copy.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' This is a self-tracking entity. IsReference writes each object once and later occurrences as
    ''' references, so the two-way links with parent entities survive serialization.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblActivity))> _
    <KnownType(GetType(tblBillingType))> _
    <KnownType(GetType(tblDiaryEvent))> _
    <KnownType(GetType(tblActivityRate))> _
    <KnownType(GetType(tblContact))> _
    Public Class tblDiaryEventActivity
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged
    
        #Region "Primitive Properties"

        ''' <summary>
        ''' Primary key of this entity. EntityKey returns the same backing field, so the two always
        ''' agree.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DiaryEventActivityID() As System.Guid
            Get
                Return _diaryEventActivityID
            End Get
            Set(value As System.Guid)
                ' Guid is a value type, so Object.Equals compares the boxed values. Assigning the
                ' key it already holds skips the tracking check entirely, so reassigning an
                ' unchanged key never throws, even on a tracked entity.
                If (Not Object.Equals(_diaryEventActivityID, value)) Then
                    ' Key changes are allowed only while tracking is off or the entity is Added;
                    ' otherwise they throw. The old key is not recorded as an original value.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        ' Nothing has been assigned when this throws, so the field, the tracker
                        ' state and any listeners are left as they were.
                        Throw New InvalidOperationException("The property 'DiaryEventActivityID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' With tracking off, the state is not checked here. OnPropertyChanged on the
                    ' next line still moves any state other than Added or Deleted to Modified.
                    _diaryEventActivityID = value
                    OnPropertyChanged("DiaryEventActivityID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' A new instance holds Guid.Empty here until a key is assigned.
        ''' </summary>
        Private _diaryEventActivityID As System.Guid

        ''' <summary>
        ''' Foreign key matched by tblDiaryEvent. As a plain Guid it can never be Nothing, and a new
        ''' instance holds Guid.Empty until an event or a value is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DiaryEventID() As System.Guid
            Get
                Return _diaryEventID
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_diaryEventID, value)) Then
                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' holds the value from before this edit.
                    ChangeTracker.RecordOriginalValue("DiaryEventID", _diaryEventID)
                    ' The mismatched reference is only dropped outside deserialization. While
                    ' reading, keys and references are restored as they arrive and must not clear
                    ' each other.
                    If Not IsDeserializing Then
                        ' Setting the key to a value the loaded event does not carry detaches that
                        ' event, so key and reference never disagree. When fixup sets this key
                        ' from the event itself, the values match and the reference stays.
                        If Me.tblDiaryEvent IsNot Nothing AndAlso Not Object.Equals(Me.tblDiaryEvent.DiaryEventID, value) Then
                            ' Assigning Nothing runs FixuptblDiaryEvent, which removes this entity
                            ' from the old event's collection and records the old event as an
                            ' original value. That fixup only writes DiaryEventID when an event is
                            ' attached, so it does not re-enter this setter here.
                            Me.tblDiaryEvent = Nothing
                        End If
                    End If
                    ' The field is written after the reference is dropped, so by the time
                    ' OnPropertyChanged runs, key and reference no longer disagree.
                    _diaryEventID = value
                    OnPropertyChanged("DiaryEventID")
                End If
            End Set
        End Property
        Private _diaryEventID As System.Guid

        ''' <summary>
        ''' CourseModule, ChargeBasis, CustomerOrderNo, YearGroup, FillType and the Boolean and Byte
        ''' properties below have no parent reference. Only the tracker and the change event react
        ''' to them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CourseModule() As String
            Get
                Return _courseModule
            End Get
            Set(value As String)
                ' For strings, Object.Equals compares contents. Nothing and an empty string count
                ' as different, so moving between them is recorded as a change.
                If (Not Object.Equals(_courseModule, value)) Then
                    ChangeTracker.RecordOriginalValue("CourseModule", _courseModule)
                    _courseModule = value
                    OnPropertyChanged("CourseModule")
                End If
            End Set
        End Property
        Private _courseModule As String

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property BillingContactID() As Nullable(Of System.Guid)
            Get
                Return _billingContactID
            End Get
            Set(value As Nullable(Of System.Guid))
                ' A Nullable(Of Guid) boxes to Nothing when empty and to a plain Guid otherwise.
                ' Nothing to Nothing is therefore no change, while Nothing to a Guid, or the
                ' reverse, is a change.
                If (Not Object.Equals(_billingContactID, value)) Then
                    ' The value recorded is the one held before this edit. A nested call from the
                    ' contact fixup below may record it a second time.
                    ChangeTracker.RecordOriginalValue("BillingContactID", _billingContactID)
                    ' During deserialization only the field and the change event are updated, so a
                    ' key that arrives before or after tblContact leaves that reference alone.
                    If Not IsDeserializing Then
                        ' Object.Equals compares the contact's Guid with the nullable value.
                        ' Setting Nothing never matches a contact, so clearing the key also clears
                        ' tblContact.
                        If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                            ' Example: the attached contact has ContactID G1. Setting G2 reaches
                            ' this line, and the nested setter runs FixuptblContact with no
                            ' contact and skipKeys False. That fixup sets BillingContactID to
                            ' Nothing through this setter, which records G1 and raises the event,
                            ' before control returns here.
                            Me.tblContact = Nothing
                        End If
                    End If
                    ' This assignment runs after the nested fixup, so value replaces the Nothing
                    ' that fixup may have written. In the G1-to-G2 case, listeners see two
                    ' BillingContactID change events, ending with G2.
                    _billingContactID = value
                    OnPropertyChanged("BillingContactID")
                End If
            End Set
        End Property
        Private _billingContactID As Nullable(Of System.Guid)

        ''' <summary>
        ''' Foreign key matched against the Activity value of tblActivity. Its name is also the
        ''' lowercase key that GetParentEntityType maps to tblActivity.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Activity() As Nullable(Of System.Guid)
            Get
                Return _activity
            End Get
            Set(value As Nullable(Of System.Guid))
                ' Boxed Nullable comparison, as for BillingContactID: clearing an already empty
                ' key does nothing.
                If (Not Object.Equals(_activity, value)) Then
                    ChangeTracker.RecordOriginalValue("Activity", _activity)
                    ' Skipped while reading a stream, so a key that arrives before or after its
                    ' reference never clears it.
                    If Not IsDeserializing Then
                        ' The comparison uses the parent's Activity, the value that
                        ' FixuptblActivity copies into this key, so a key written by the fixup
                        ' always matches and keeps the reference.
                        If Me.tblActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblActivity.Activity, value) Then
                            ' Example: the parent's Activity is A1 and A2 is being set. The nested
                            ' fixup removes this entity from the parent's collection and briefly
                            ' sets this key to Nothing through this same setter, and the
                            ' assignment below then stores A2.
                            Me.tblActivity = Nothing
                        End If
                    End If
                    ' Stored last, so value replaces any Nothing that the nested fixup wrote.
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property
        Private _activity As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ChargeBasis() As String
            Get
                Return _chargeBasis
            End Get
            Set(value As String)
                ' Strings compare by content here, so assigning an equal string held by a
                ' different instance is not a change.
                If (Not Object.Equals(_chargeBasis, value)) Then
                    ChangeTracker.RecordOriginalValue("ChargeBasis", _chargeBasis)
                    _chargeBasis = value
                    OnPropertyChanged("ChargeBasis")
                End If
            End Set
        End Property
        Private _chargeBasis As String

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property BillingType() As Nullable(Of System.Guid)
            Get
                Return _billingType
            End Get
            Set(value As Nullable(Of System.Guid))
                ' Same pattern as Activity: a changed value is recorded first, then checked
                ' against the loaded parent.
                If (Not Object.Equals(_billingType, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    If Not IsDeserializing Then
                        ' The key is compared with the parent's BillingType, the value that
                        ' FixuptblBillingType copies.
                        If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                            ' Runs FixuptblBillingType with no parent, which empties this key
                            ' through the setter before the assignment below stores value.
                            Me.tblBillingType = Nothing
                        End If
                    End If
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        Private _billingType As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DynamicDuration() As Boolean
            Get
                Return _dynamicDuration
            End Get
            Set(value As Boolean)
                ' Object.Equals compares the boxed values. Assigning the current value raises no
                ' event and leaves the state unchanged.
                If (Not Object.Equals(_dynamicDuration, value)) Then
                    ChangeTracker.RecordOriginalValue("DynamicDuration", _dynamicDuration)
                    _dynamicDuration = value
                    OnPropertyChanged("DynamicDuration")
                End If
            End Set
        End Property
        Private _dynamicDuration As Boolean

        ''' <summary>
        ''' No parent reference; a change is only recorded and announced.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CustomerOrderNo() As String
            Get
                Return _customerOrderNo
            End Get
            Set(value As String)
                If (Not Object.Equals(_customerOrderNo, value)) Then
                    ChangeTracker.RecordOriginalValue("CustomerOrderNo", _customerOrderNo)
                    _customerOrderNo = value
                    OnPropertyChanged("CustomerOrderNo")
                End If
            End Set
        End Property
        Private _customerOrderNo As String

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property PublishOnLine() As Boolean
            Get
                Return _publishOnLine
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_publishOnLine, value)) Then
                    ChangeTracker.RecordOriginalValue("PublishOnLine", _publishOnLine)
                    _publishOnLine = value
                    OnPropertyChanged("PublishOnLine")
                End If
            End Set
        End Property
        Private _publishOnLine As Boolean

        ''' <summary>
        ''' First of four independent rate slots. Each key is checked only against its own slot's
        ''' reference, so the same rate Guid held in ActivityRate1 and ActivityRate2 leaves both
        ''' references in place.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ActivityRate1() As Nullable(Of System.Guid)
            Get
                Return _activityRate1
            End Get
            Set(value As Nullable(Of System.Guid))
                If (Not Object.Equals(_activityRate1, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate1", _activityRate1)
                    If Not IsDeserializing Then
                        ' Compared with the ActivityRate of the slot-1 rate only. The other slots'
                        ' references are not looked at.
                        If Me.tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate1.ActivityRate, value) Then
                            ' Runs FixuptblActivityRateByActivityRate1, which removes this entity
                            ' from that rate's slot-1 collection and empties ActivityRate1 before
                            ' the assignment below.
                            Me.tblActivityRateByActivityRate1 = Nothing
                        End If
                    End If
                    _activityRate1 = value
                    OnPropertyChanged("ActivityRate1")
                End If
            End Set
        End Property
        Private _activityRate1 As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ActivityRate2() As Nullable(Of System.Guid)
            Get
                Return _activityRate2
            End Get
            Set(value As Nullable(Of System.Guid))
                If (Not Object.Equals(_activityRate2, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate2", _activityRate2)
                    If Not IsDeserializing Then
                        ' Same check as slot 1, against the rate held in slot 2.
                        If Me.tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate2.ActivityRate, value) Then
                            Me.tblActivityRateByActivityRate2 = Nothing
                        End If
                    End If
                    _activityRate2 = value
                    OnPropertyChanged("ActivityRate2")
                End If
            End Set
        End Property
        Private _activityRate2 As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ActivityRate3() As Nullable(Of System.Guid)
            Get
                Return _activityRate3
            End Get
            Set(value As Nullable(Of System.Guid))
                If (Not Object.Equals(_activityRate3, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate3", _activityRate3)
                    If Not IsDeserializing Then
                        ' Same check against the rate held in slot 3.
                        If Me.tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate3.ActivityRate, value) Then
                            Me.tblActivityRateByActivityRate3 = Nothing
                        End If
                    End If
                    _activityRate3 = value
                    OnPropertyChanged("ActivityRate3")
                End If
            End Set
        End Property
        Private _activityRate3 As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ActivityRate4() As Nullable(Of System.Guid)
            Get
                Return _activityRate4
            End Get
            Set(value As Nullable(Of System.Guid))
                If (Not Object.Equals(_activityRate4, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate4", _activityRate4)
                    If Not IsDeserializing Then
                        ' Same check against the rate held in slot 4.
                        If Me.tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate4.ActivityRate, value) Then
                            Me.tblActivityRateByActivityRate4 = Nothing
                        End If
                    End If
                    _activityRate4 = value
                    OnPropertyChanged("ActivityRate4")
                End If
            End Set
        End Property
        Private _activityRate4 As Nullable(Of System.Guid)

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property YearGroup() As String
            Get
                Return _yearGroup
            End Get
            Set(value As String)
                If (Not Object.Equals(_yearGroup, value)) Then
                    ChangeTracker.RecordOriginalValue("YearGroup", _yearGroup)
                    _yearGroup = value
                    OnPropertyChanged("YearGroup")
                End If
            End Set
        End Property
        Private _yearGroup As String

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property RemindOwner() As Boolean
            Get
                Return _remindOwner
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_remindOwner, value)) Then
                    ChangeTracker.RecordOriginalValue("RemindOwner", _remindOwner)
                    _remindOwner = value
                    OnPropertyChanged("RemindOwner")
                End If
            End Set
        End Property
        Private _remindOwner As Boolean

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property RemindTeachers() As Boolean
            Get
                Return _remindTeachers
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_remindTeachers, value)) Then
                    ChangeTracker.RecordOriginalValue("RemindTeachers", _remindTeachers)
                    _remindTeachers = value
                    OnPropertyChanged("RemindTeachers")
                End If
            End Set
        End Property
        Private _remindTeachers As Boolean

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property RemindPupils() As Boolean
            Get
                Return _remindPupils
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_remindPupils, value)) Then
                    ChangeTracker.RecordOriginalValue("RemindPupils", _remindPupils)
                    _remindPupils = value
                    OnPropertyChanged("RemindPupils")
                End If
            End Set
        End Property
        Private _remindPupils As Boolean

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property RemindParents() As Boolean
            Get
                Return _remindParents
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_remindParents, value)) Then
                    ChangeTracker.RecordOriginalValue("RemindParents", _remindParents)
                    _remindParents = value
                    OnPropertyChanged("RemindParents")
                End If
            End Set
        End Property
        Private _remindParents As Boolean

        ''' <summary>
        ''' Byte limits this value to 0 through 255, and a new instance starts at 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property RemindBefore() As Byte
            Get
                Return _remindBefore
            End Get
            Set(value As Byte)
                If (Not Object.Equals(_remindBefore, value)) Then
                    ChangeTracker.RecordOriginalValue("RemindBefore", _remindBefore)
                    _remindBefore = value
                    OnPropertyChanged("RemindBefore")
                End If
            End Set
        End Property
        Private _remindBefore As Byte

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property FillType() As String
            Get
                Return _fillType
            End Get
            Set(value As String)
                If (Not Object.Equals(_fillType, value)) Then
                    ChangeTracker.RecordOriginalValue("FillType", _fillType)
                    _fillType = value
                    OnPropertyChanged("FillType")
                End If
            End Set
        End Property
        Private _fillType As String

        ''' <summary>
        ''' Also a Byte, so it holds 0 through 255 and starts at 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property MaxSessions() As Byte
            Get
                Return _maxSessions
            End Get
            Set(value As Byte)
                If (Not Object.Equals(_maxSessions, value)) Then
                    ChangeTracker.RecordOriginalValue("MaxSessions", _maxSessions)
                    _maxSessions = value
                    OnPropertyChanged("MaxSessions")
                End If
            End Set
        End Property
        Private _maxSessions As Byte

    #End Region
    #Region "Navigation Properties"

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblActivity() As tblActivity
            Get
                Return _tblActivity
            End Get
            Set(value As tblActivity)
                ' ReferenceEquals means reassigning the same instance does nothing. A different
                ' instance with the same key still runs fixup.
                If (Not Object.ReferenceEquals(_tblActivity, value)) Then
                    ' The old parent is kept so fixup can remove this entity from its collection.
                    Dim previousValue As tblActivity = _tblActivity
                    ' The field is written before the fixup so that the fixup reads the new parent
                    ' through the property, while previousValue still holds the old one.
                    _tblActivity = value
                    ' skipKeys is left False, so clearing the reference also empties the Activity
                    ' key.
                    FixuptblActivity(previousValue)
                    ' Navigation changes raise PropertyChanged without touching State. The state
                    ' changes through the foreign key that fixup sets.
                    OnNavigationPropertyChanged("tblActivity")
                End If
            End Set
        End Property
        Private _tblActivity As tblActivity

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblBillingType() As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(value As tblBillingType)
                If (Not Object.ReferenceEquals(_tblBillingType, value)) Then
                    Dim previousValue As tblBillingType = _tblBillingType
                    _tblBillingType = value
                    ' Same order as tblActivity: store the reference, fix up collections and key,
                    ' then notify.
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property
        Private _tblBillingType As tblBillingType

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblDiaryEvent() As tblDiaryEvent
            Get
                Return _tblDiaryEvent
            End Get
            Set(value As tblDiaryEvent)
                If (Not Object.ReferenceEquals(_tblDiaryEvent, value)) Then
                    Dim previousValue As tblDiaryEvent = _tblDiaryEvent
                    _tblDiaryEvent = value
                    ' When an event is attached, FixuptblDiaryEvent copies its DiaryEventID into
                    ' the key of the same name.
                    FixuptblDiaryEvent(previousValue)
                    OnNavigationPropertyChanged("tblDiaryEvent")
                End If
            End Set
        End Property
        Private _tblDiaryEvent As tblDiaryEvent

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblActivityRateByActivityRate1() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate1
            End Get
            Set(value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate1, value)) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate1
                    _tblActivityRateByActivityRate1 = value
                    ' Each rate slot has its own fixup, collection and original-values entry, so
                    ' changing slot 1 leaves slots 2 to 4 untouched.
                    FixuptblActivityRateByActivityRate1(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate1")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate1 As tblActivityRate

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblActivityRateByActivityRate2() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate2
            End Get
            Set(value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate2, value)) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate2
                    _tblActivityRateByActivityRate2 = value
                    FixuptblActivityRateByActivityRate2(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate2")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate2 As tblActivityRate

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblActivityRateByActivityRate3() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate3
            End Get
            Set(value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate3, value)) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate3
                    _tblActivityRateByActivityRate3 = value
                    FixuptblActivityRateByActivityRate3(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate3")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate3 As tblActivityRate

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblActivityRateByActivityRate4() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate4
            End Get
            Set(value As tblActivityRate)
                If (Not Object.ReferenceEquals(_tblActivityRateByActivityRate4, value)) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate4
                    _tblActivityRateByActivityRate4 = value
                    FixuptblActivityRateByActivityRate4(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate4")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate4 As tblActivityRate

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(value As tblContact)
                If (Not Object.ReferenceEquals(_tblContact, value)) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    ' FixuptblContact writes the contact's ContactID into BillingContactID, a key
                    ' whose name differs from this reference's name.
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

    #End Region

        ''' <summary>
        ''' The state check reads ChangeTracker, which creates a tracker on first use, so the first
        ''' scalar edit on a fresh instance creates one.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted survive property edits. Any other state becomes Modified, even
            ' when a value is set back to its original.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ' ChangeTrackingEnabled is not checked here, so with tracking off an edit still
                ' moves the state to Modified.
                ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised after the state change, so handlers already see the new state.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Overridable like OnPropertyChanged, so a derived class can handle reference changes
        ''' apart from scalar edits.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so handlers attach only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #Region "ChangeTracking"
    
        ''' <summary>
        ''' The tracker is itself a data member, so serialization and Clone carry the tracker along
        ''' with the entity.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first access, so reading it never returns Nothing.
                ' Each new tracker gets the handler that clears references on deletion.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    ' The getter and the setter both subscribe, so the delete handler is attached
                    ' however the tracker arrives.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
        
            Set(value As ObjectChangeTracker)
                ' The handler is removed from the outgoing tracker so that tracker cannot clear
                ' this entity's references later. Setting Nothing leaves no tracker until the next
                ' read creates one.
                If _changeTracker IsNot Nothing Then
                    ' RemoveHandler with the same method detaches the earlier subscription.
                    ' Assigning the current tracker again removes and re-adds the handler, leaving
                    ' one.
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    ' A tracker assigned from outside, for example during deserialization, gets
                    ' the delete handler here, since the getter only subscribes trackers it
                    ' creates itself.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        
        End Property
        ''' <summary>
        ''' NonSerialized only affects binary serialization of this field. The DataMember property
        ''' still carries the tracker through data-contract serialization.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
    
        ''' <summary>
        ''' Only a change to Deleted matters; every other state change passes through untouched.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Deletion clears each attached reference. Each cleared reference removes this entity
            ' from that parent's collection and, for all but tblDiaryEvent, resets the matching
            ' foreign key to Nothing.
            If (e.NewState = ObjectState.Deleted) Then
                ' Overridable, so a derived class that holds more references can clear them on
                ' delete as well.
                ClearNavigationProperties()
            End If
        End Sub
    
        ''' <summary>
        ''' Derived classes can read the flag; only the deserialization callbacks set it.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to False, so a constructed instance runs fixups normally from the start.
        ''' </summary>
        Private _isDeserializing As Boolean
    
        ''' <summary>
        ''' The OnDeserializing callback runs before any member of this instance is read from the
        ''' stream.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' While this flag is set, key setters keep references as read and every fixup returns
            ' at once.
            IsDeserializing = True
        End Sub
    
        ''' <summary>
        ''' The OnDeserialized callback runs after all members of this instance have been read.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Every deserialized instance, including a clone, comes back with tracking enabled,
            ' whatever the source had.
            IsDeserializing = False
            ' Reading ChangeTracker here creates a tracker if the stream did not supply one, so
            ' enabling tracking cannot fail on Nothing.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
    
        ''' <summary>
        ''' Each assignment runs the matching fixup, so every parent collection drops this entity
        ''' and the nullable keys follow.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' The references are independent, so their order only decides which parent collection
            ' is updated first.
            Me.tblActivity = Nothing
            Me.tblBillingType = Nothing
            Me.tblDiaryEvent = Nothing
            Me.tblActivityRateByActivityRate1 = Nothing
            Me.tblActivityRateByActivityRate2 = Nothing
            Me.tblActivityRateByActivityRate3 = Nothing
            Me.tblActivityRateByActivityRate4 = Nothing
            ' tblContact is cleared last; its fixup empties BillingContactID like the other
            ' nullable keys.
            Me.tblContact = Nothing
        End Sub
    #End Region
    #Region "Association Fixup"
    
        ''' <summary>
        ''' The steps run in order: leave the old parent's collection, join the new one, copy the
        ''' key, then record the association change. When skipKeys is True and the reference is
        ''' cleared, Activity keeps its value; by default it is reset to Nothing.
        ''' </summary>
        Private Sub FixuptblActivity(previousValue As tblActivity, Optional skipKeys As Boolean = False)
            ' Returns before everything, including the tracking block, so references read from a
            ' stream add no collection entries and record no original values.
            If (IsDeserializing) Then Return
            ' The Contains checks keep the parent collection free of duplicates and make repeated
            ' fixup calls harmless.
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivities.Contains(Me)) Then
                ' Remove runs only when Contains found this instance, so the old parent's
                ' collection loses this entry once.
                previousValue.tblDiaryEventActivities.Remove(Me)
            End If
            If (Me.tblActivity IsNot Nothing) Then
                If (Not Me.tblActivity.tblDiaryEventActivities.Contains(Me)) Then
                    ' Adding to the new parent's collection keeps the parent side consistent
                    ' without the parent running any fixup of its own here.
                    Me.tblActivity.tblDiaryEventActivities.Add(Me)
                End If
                ' The key is assigned through the Activity setter. That setter records the old key
                ' and marks this entity Modified. It leaves tblActivity in place because the
                ' values now match.
                Activity = new System.Nullable(Of Guid)(Me.tblActivity.Activity)
            ElseIf (Not skipKeys) Then
                ' New Nullable(Of Guid)() is the empty value. The Activity setter treats it as a
                ' change only when a Guid was held.
                Activity = New System.Nullable(Of Guid)()
            End If
        
            ' While tracking is off, the association bookkeeping and parent tracking below are
            ' skipped. The collection and key updates above still happen.
            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' Setting the reference back to the instance stored as its original removes that
                ' entry, so a change followed by an undo leaves no recorded association change.
                ' Any other change records previousValue.
                If (ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is Me.tblActivity) Then
                    ' Example: A was the original and was recorded when B replaced it. Setting
                    ' back to A finds A under the key, removes the entry, and leaves no
                    ' association change.
                    ChangeTracker.OriginalValues.Remove("tblActivity")
                Else
                    ' previousValue may be Nothing, recording that no parent was attached before.
                    ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
                End If
                ' A newly attached parent that is not tracking yet starts tracking, so its later
                ' edits are recorded alongside this entity's.
                If (Me.tblActivity IsNot Nothing AndAlso Not Me.tblActivity.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblActivity.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as FixuptblActivity, using tblBillingType's tblDiaryEventActivities
        ''' collection and the BillingType key.
        ''' </summary>
        Private Sub FixuptblBillingType(previousValue As tblBillingType, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivities.Contains(Me)) Then
                previousValue.tblDiaryEventActivities.Remove(Me)
            End If
            If (Me.tblBillingType IsNot Nothing) Then
                If (Not Me.tblBillingType.tblDiaryEventActivities.Contains(Me)) Then
                    Me.tblBillingType.tblDiaryEventActivities.Add(Me)
                End If
                ' Through the BillingType setter, this records the old key and keeps
                ' tblBillingType, because the copied value now matches.
                BillingType = new System.Nullable(Of Guid)(Me.tblBillingType.BillingType)
            ElseIf (Not skipKeys) Then
                ' Reached only when the reference was cleared and skipKeys is False.
                BillingType = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                    ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    ' Recorded under the navigation name, separately from the BillingType key's
                    ' own original value.
                    ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                If (Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Unlike the other fixups, this one has no skipKeys and no else branch. DiaryEventID is a
        ''' non-nullable Guid, so clearing tblDiaryEvent, including on delete, leaves the key at its
        ''' last value.
        ''' </summary>
        Private Sub FixuptblDiaryEvent(previousValue As tblDiaryEvent)
            ' Skipped during deserialization like every other fixup.
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivities.Contains(Me)) Then
                previousValue.tblDiaryEventActivities.Remove(Me)
            End If
            If (Me.tblDiaryEvent IsNot Nothing) Then
                If (Not Me.tblDiaryEvent.tblDiaryEventActivities.Contains(Me)) Then
                    Me.tblDiaryEvent.tblDiaryEventActivities.Add(Me)
                End If
                ' No Nullable wrapper is needed, since both sides are plain Guids. The
                ' DiaryEventID setter still checks for key changes and records the old value.
                DiaryEventID = Me.tblDiaryEvent.DiaryEventID
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblDiaryEvent") AndAlso ChangeTracker.OriginalValues("tblDiaryEvent") Is Me.tblDiaryEvent) Then
                    ChangeTracker.OriginalValues.Remove("tblDiaryEvent")
                Else
                    ' Clearing the event records the old event here, while DiaryEventID keeps its
                    ' value.
                    ChangeTracker.RecordOriginalValue("tblDiaryEvent", previousValue)
                End If
                If (Me.tblDiaryEvent IsNot Nothing AndAlso Not Me.tblDiaryEvent.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDiaryEvent.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Each rate slot uses its own collection on tblActivityRate. The same rate can fill
        ''' several slots and then appears in each slot's collection.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate1(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            ' Reads the property without Me, which names the same property as
            ' Me.tblActivityRateByActivityRate1.
            If (IsDeserializing) Then Return
            ' Uses the slot-specific collection tblDiaryEventActivityByActivityRate1, not
            ' tblDiaryEventActivities.
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivityByActivityRate1.Contains(Me)) Then
                previousValue.tblDiaryEventActivityByActivityRate1.Remove(Me)
            End If
            If (tblActivityRateByActivityRate1 IsNot Nothing) Then
                If (Not tblActivityRateByActivityRate1.tblDiaryEventActivityByActivityRate1.Contains(Me)) Then
                    tblActivityRateByActivityRate1.tblDiaryEventActivityByActivityRate1.Add(Me)
                End If
                ' Copies the rate's ActivityRate into ActivityRate1 only. A rate also held in
                ' another slot does not change that slot's key.
                ActivityRate1 = new System.Nullable(Of Guid)(tblActivityRateByActivityRate1.ActivityRate)
            ElseIf (Not skipKeys) Then
                ActivityRate1 = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate1") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate1") Is tblActivityRateByActivityRate1) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate1")
                Else
                    ' Keyed by the navigation name, so each slot's association history is kept
                    ' separately.
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate1", previousValue)
                End If
                If (tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not tblActivityRateByActivityRate1.ChangeTracker.ChangeTrackingEnabled) Then
                    tblActivityRateByActivityRate1.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as slot 1, against tblDiaryEventActivityByActivityRate2 and ActivityRate2.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate2(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivityByActivityRate2.Contains(Me)) Then
                previousValue.tblDiaryEventActivityByActivityRate2.Remove(Me)
            End If
            If (tblActivityRateByActivityRate2 IsNot Nothing) Then
                If (Not tblActivityRateByActivityRate2.tblDiaryEventActivityByActivityRate2.Contains(Me)) Then
                    tblActivityRateByActivityRate2.tblDiaryEventActivityByActivityRate2.Add(Me)
                End If
                ActivityRate2 = new System.Nullable(Of Guid)(tblActivityRateByActivityRate2.ActivityRate)
            ElseIf (Not skipKeys) Then
                ActivityRate2 = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate2") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate2") Is tblActivityRateByActivityRate2) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate2")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate2", previousValue)
                End If
                If (tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not tblActivityRateByActivityRate2.ChangeTracker.ChangeTrackingEnabled) Then
                    tblActivityRateByActivityRate2.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as slot 1, against tblDiaryEventActivityByActivityRate3 and ActivityRate3.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate3(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivityByActivityRate3.Contains(Me)) Then
                previousValue.tblDiaryEventActivityByActivityRate3.Remove(Me)
            End If
            If (tblActivityRateByActivityRate3 IsNot Nothing) Then
                If (Not tblActivityRateByActivityRate3.tblDiaryEventActivityByActivityRate3.Contains(Me)) Then
                    tblActivityRateByActivityRate3.tblDiaryEventActivityByActivityRate3.Add(Me)
                End If
                ActivityRate3 = new System.Nullable(Of Guid)(tblActivityRateByActivityRate3.ActivityRate)
            ElseIf (Not skipKeys) Then
                ActivityRate3 = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate3") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate3") Is tblActivityRateByActivityRate3) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate3")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate3", previousValue)
                End If
                If (tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not tblActivityRateByActivityRate3.ChangeTracker.ChangeTrackingEnabled) Then
                    tblActivityRateByActivityRate3.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as slot 1, against tblDiaryEventActivityByActivityRate4 and ActivityRate4.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate4(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivityByActivityRate4.Contains(Me)) Then
                previousValue.tblDiaryEventActivityByActivityRate4.Remove(Me)
            End If
            If (tblActivityRateByActivityRate4 IsNot Nothing) Then
                If (Not tblActivityRateByActivityRate4.tblDiaryEventActivityByActivityRate4.Contains(Me)) Then
                    tblActivityRateByActivityRate4.tblDiaryEventActivityByActivityRate4.Add(Me)
                End If
                ActivityRate4 = new System.Nullable(Of Guid)(tblActivityRateByActivityRate4.ActivityRate)
            ElseIf (Not skipKeys) Then
                ActivityRate4 = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate4") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate4") Is tblActivityRateByActivityRate4) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate4")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate4", previousValue)
                End If
                If (tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not tblActivityRateByActivityRate4.ChangeTracker.ChangeTrackingEnabled) Then
                    tblActivityRateByActivityRate4.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as FixuptblActivity, against tblContact's tblDiaryEventActivities and the
        ''' BillingContactID key.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then Return
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryEventActivities.Contains(Me)) Then
                previousValue.tblDiaryEventActivities.Remove(Me)
            End If
            If (Me.tblContact IsNot Nothing) Then
                If (Not Me.tblContact.tblDiaryEventActivities.Contains(Me)) Then
                    Me.tblContact.tblDiaryEventActivities.Add(Me)
                End If
                ' The contact's ContactID goes into BillingContactID; GetParentEntityType maps
                ' billingcontactid back to tblContact.
                BillingContactID = new System.Nullable(Of Guid)(Me.tblContact.ContactID)
            ElseIf (Not skipKeys) Then
                ' Empties BillingContactID, which is also what the delete path does through
                ' ClearNavigationProperties.
                BillingContactID = New System.Nullable(Of Guid)()
            End If
        
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If (Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub
    #End Region

        ''' <summary>
        ''' Returns the field directly, so no property logic runs.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._diaryEventActivityID
        End Function

        ''' <summary>
        ''' Returns a fixed label, the same for every instance, rather than any key value.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Diary Event Activity"
        End Function

        ''' <summary>
        ''' Lists the editable scalar properties in declaration order. The key DiaryEventActivityID
        ''' and the navigation properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            ' A new list is built on each call, so a caller can change it without affecting later
            ' calls.
            Dim Result As List(Of String) = New List(Of String)
            ' The foreign keys DiaryEventID, BillingContactID, Activity, BillingType and
            ' ActivityRate1 to ActivityRate4 are listed alongside plain fields, so the list mixes
            ' both kinds.
            Result.Add("DiaryEventID")
            Result.Add("CourseModule")
            Result.Add("BillingContactID")
            Result.Add("Activity")
            Result.Add("ChargeBasis")
            Result.Add("BillingType")
            Result.Add("DynamicDuration")
            Result.Add("CustomerOrderNo")
            Result.Add("PublishOnLine")
            Result.Add("ActivityRate1")
            Result.Add("ActivityRate2")
            Result.Add("ActivityRate3")
            Result.Add("ActivityRate4")
            Result.Add("YearGroup")
            Result.Add("RemindOwner")
            Result.Add("RemindTeachers")
            Result.Add("RemindPupils")
            Result.Add("RemindParents")
            Result.Add("RemindBefore")
            Result.Add("FillType")
            Result.Add("MaxSessions")

            Return Result

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' Matching ignores case. A name with no parent type returns Nothing, and a Nothing
            ' name throws on ToLower. All four rate keys map to tblActivityRate.
            Select Case ForeignKeyPropertyName.ToLower()

                ' Matches the Activity key, not the tblActivity reference name; navigation names
                ' fall to Case Else.
                Case "activity"
                    Return GetType(tblActivity)

                Case "billingtype"
                    Return GetType(tblBillingType)

                Case "diaryeventid"
                    Return GetType(tblDiaryEvent)

                ' Example: "ActivityRate3" becomes "activityrate3" and returns tblActivityRate.
                ' All four slots give the same type, so the result alone does not say which slot
                ' was asked for.
                Case "activityrate1"
                    Return GetType(tblActivityRate)

                Case "activityrate2"
                    Return GetType(tblActivityRate)

                Case "activityrate3"
                    Return GetType(tblActivityRate)

                Case "activityrate4"
                    Return GetType(tblActivityRate)

                ' The key name BillingContactID, not ContactID, is what maps to tblContact.
                Case "billingcontactid"
                    Return GetType(tblContact)

                ' Non-key properties such as CourseModule, and the entity's own key
                ' DiaryEventActivityID, also return Nothing.
                Case Else
                    Return Nothing

            End Select

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Returns a fixed string naming the parent-side collection used by tblActivity,
            ' tblBillingType, tblDiaryEvent and tblContact; the rate slots use differently named
            ' collections.
            Return "tblDiaryEventActivities"
        End Function

        ''' <summary>
        ''' Always returns False, as this entity has no collection properties to add to. Entity must
        ''' not be Nothing, since GetType is called on it.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim Result As Boolean = False
            Dim EntType As Type = Entity.GetType

            Return Result

        End Function

        ''' <summary>
        ''' Always returns False for the same reason. Entity must not be Nothing.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim Result As Boolean = False
            Dim EntType As Type = Entity.GetType

            Return Result

        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' Clone makes a deep copy through a data-contract round trip. Shared and circular
            ' references stay intact. Entities reachable through the navigation properties are
            ' copied as well, not shared with the source.
            Dim Cloner As New System.Runtime.Serialization.DataContractSerializer(GetType(tblDiaryEventActivity))
            ' Using disposes the stream even when WriteObject or ReadObject throws.
            Using MS As New System.IO.MemoryStream
                ' Writes every DataMember property of this instance, including ChangeTracker and
                ' the parent references.
                Cloner.WriteObject(MS, Me)
                ' The stream must be rewound first, or ReadObject would start at the end of what
                ' was just written.
                MS.Position = 0
                ' ReadObject runs the deserialization callbacks on the copy, so its fixups stay
                ' idle while reading and tracking ends up enabled. The serializer was built for
                ' this type, so the cast matches the root that was written.
                Return CType(Cloner.ReadObject(MS), tblDiaryEventActivity)
            End Using

        End Function
    
    End Class
End Namespace
