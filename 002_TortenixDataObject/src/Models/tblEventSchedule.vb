' Holds one scheduled run of an event as a self-tracking data-contract entity. It carries scalar
' columns for numbers, prices, costs, dates and status, plus links to a parent event, a venue
' contact, an optional cancel reason and five child collections. Each scalar setter ignores
' unchanged values, hands the old value to the ChangeTracker and then raises PropertyChanged,
' which moves the tracker state to Modified. Navigation setters and collection events go through
' the Fixup methods, which keep both ends of each relationship and the matching foreign key in
' step, and record original references while tracking is on. Deserialization callbacks switch the
' fixups off until the whole graph is read and then turn tracking on; Clone relies on that same
' round trip.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' The KnownType entries let the DataContractSerializer handle the related entity types
    ''' reachable through the navigation properties. IsReference:=True writes shared objects once
    ''' and uses back-references after that, so the two-way links between this schedule and its
    ''' parents and children serialize without endless recursion.
    ''' </summary>
    <KnownType(GetType(tblEvent))> _
    <KnownType(GetType(tblEventAddOn))> _
    <KnownType(GetType(tblEventCancelReason))> _
    <KnownType(GetType(tblEventDelegate))> _
    <KnownType(GetType(tblEventGroupBooking))> _
    <KnownType(GetType(tblEventScheduleTeacher))> _
    <KnownType(GetType(tblContact))> _
    <KnownType(GetType(tblOnlineApplicationLine))> _
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    Public Class tblEventSchedule
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Property setters run here, so only values that differ from the type's default do any
        ''' work. Assignments such as EventMinimumNumber = 0 or Sessions = 0 match the existing
        ''' default, and the Equals check in each setter skips them.
        ''' </summary>
        Public Sub New()
            ' A fresh Guid differs from the default, so the key setter runs. Reading ChangeTracker
            ' inside it creates the tracker on first use, so whether it throws depends on the new
            ' tracker's initial settings.
            EventSchedule = Guid.NewGuid()
            ' Nothing assigned to a Guid property becomes Guid.Empty, which already equals the
            ' field's default. The EventID and VenueID setters therefore return without recording
            ' anything or touching navigation properties.
            EventID = Nothing
            EventMinimumNumber = 0
            EventMaximumNumber = 0
            VenueID = Nothing
            Sessions = 0
            SellPrice = 0
            VenueCostBasis = ""
            VenueCost = 0
            FoodCostBasis = ""
            FoodCost = 0
            ' Date.Today differs from the DateTime default, so unlike most lines here this one
            ' goes through the full setter and reaches the change tracker.
            StartDate = Date.Today
            ' Date.MinValue equals a DateTime field's default, so the StartTime and FinishTime
            ' lines leave the change tracker untouched.
            StartTime = Date.MinValue
            FinishTime = Date.MinValue
            VenueName = ""
            Status = 0
            EventCancelReasonID = Nothing
            ' AdditionalChildCost, AccessSpaces and AccessCost are not assigned and keep the
            ' language default of zero; EventTitle stays Nothing.
            Notes = ""
        End Sub

#Region "Primitive Properties"

        ''' <summary>
        ''' VenueName and EventTitle are auto-properties. They are serialized but bypass the Equals
        ''' check, the ChangeTracker and PropertyChanged, and GetDataboundProperties does not list
        ''' them, so edits to them never mark the entity Modified.
        ''' </summary>
        <DataMember()> _
        Public Property VenueName As String

        <DataMember()> _
        Public Property EventTitle As String

        <DataMember()> _
        Public Property EventSchedule() As Guid
            Get
                Return _eventSchedule
            End Get
            Set(ByVal value As Guid)
                ' Equals here is Object.Equals on boxed Guids, so it compares values. Assigning
                ' the identical key is a no-op even when tracking would forbid a change.
                If Not Equals(_eventSchedule, value) Then
                    ' The key may change only before tracking starts or while the entity is still
                    ' Added. In any other state EntityKey must keep returning the same value, so
                    ' the setter throws instead.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'EventSchedule' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Unlike the other scalar setters, no original value is recorded for the key.
                    _eventSchedule = value
                    OnPropertyChanged("EventSchedule")
                End If
            End Set
        End Property
        Private _eventSchedule As Guid

        <DataMember()> _
        Public Property EventID() As Guid
            Get
                Return _eventID
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_eventID, value) Then
                    ' The old value is passed before the field is overwritten, so the tracker
                    ' receives what the property held before this change.
                    ChangeTracker.RecordOriginalValue("EventID", _eventID)
                    ' While deserializing, the key and the tblEvent reference are both being
                    ' restored, so the consistency check is skipped. Otherwise a reference
                    ' restored before the key could be cleared against a stale ID.
                    If Not IsDeserializing Then
                        ' A loaded parent whose EventID no longer matches is detached. Setting
                        ' tblEvent to Nothing runs FixuptblEvent, which removes this schedule from
                        ' that parent's tblEventSchedules. When FixuptblEvent itself assigns
                        ' EventID from the parent, the IDs already match and this branch is
                        ' skipped, which stops the two setters from calling each other.
                        If tblEvent IsNot Nothing AndAlso Not Equals(tblEvent.EventID, value) Then
                            tblEvent = Nothing
                        End If
                    End If
                    _eventID = value
                    OnPropertyChanged("EventID")
                End If
            End Set
        End Property
        Private _eventID As Guid

        <DataMember()> _
        Public Property EventMinimumNumber() As Short
            Get
                Return _eventMinimumNumber
            End Get
            Set(ByVal value As Short)
                ' EventMinimumNumber and EventMaximumNumber are independent Shorts. Neither setter
                ' checks the value against the other or against zero.
                If Not Equals(_eventMinimumNumber, value) Then
                    ChangeTracker.RecordOriginalValue("EventMinimumNumber", _eventMinimumNumber)
                    _eventMinimumNumber = value
                    OnPropertyChanged("EventMinimumNumber")
                End If
            End Set
        End Property
        Private _eventMinimumNumber As Short

        <DataMember()> _
        Public Property EventMaximumNumber() As Short
            Get
                Return _eventMaximumNumber
            End Get
            Set(ByVal value As Short)
                If Not Equals(_eventMaximumNumber, value) Then
                    ChangeTracker.RecordOriginalValue("EventMaximumNumber", _eventMaximumNumber)
                    _eventMaximumNumber = value
                    OnPropertyChanged("EventMaximumNumber")
                End If
            End Set
        End Property
        Private _eventMaximumNumber As Short

        <DataMember()> _
        Public Property VenueID() As Guid
            Get
                Return _venueID
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_venueID, value) Then
                    ChangeTracker.RecordOriginalValue("VenueID", _venueID)
                    If Not IsDeserializing Then
                        ' VenueID is the foreign key for the tblContact navigation and is compared
                        ' with ContactID. A mismatch detaches the contact the same way EventID
                        ' detaches tblEvent.
                        If tblContact IsNot Nothing AndAlso Not Equals(tblContact.ContactID, value) Then
                            tblContact = Nothing
                        End If
                    End If
                    _venueID = value
                    OnPropertyChanged("VenueID")
                End If
            End Set
        End Property
        Private _venueID As Guid

        <DataMember()> _
        Public Property Sessions() As Byte
            Get
                Return _sessions
            End Get
            Set(ByVal value As Byte)
                ' Byte limits Sessions to 0 through 255. A caller converting a larger number gets
                ' an overflow before the setter runs.
                If Not Equals(_sessions, value) Then
                    ChangeTracker.RecordOriginalValue("Sessions", _sessions)
                    _sessions = value
                    OnPropertyChanged("Sessions")
                End If
            End Set
        End Property
        Private _sessions As Byte

        <DataMember()> _
        Public Property SellPrice() As Decimal
            Get
                Return _sellPrice
            End Get
            Set(ByVal value As Decimal)
                ' Money values use Decimal, so Equals compares them by value. Replacing 10.0 with
                ' 10.00 counts as no change, so nothing is recorded or raised.
                If Not Equals(_sellPrice, value) Then
                    ChangeTracker.RecordOriginalValue("SellPrice", _sellPrice)
                    _sellPrice = value
                    OnPropertyChanged("SellPrice")
                End If
            End Set
        End Property
        Private _sellPrice As Decimal

        <DataMember()> _
        Public Property VenueCostBasis() As String
            Get
                Return _venueCostBasis
            End Get
            Set(ByVal value As String)
                ' String Equals is ordinal and case-sensitive, so a change in letter case alone is
                ' recorded and raises PropertyChanged.
                If Not Equals(_venueCostBasis, value) Then
                    ChangeTracker.RecordOriginalValue("VenueCostBasis", _venueCostBasis)
                    _venueCostBasis = value
                    OnPropertyChanged("VenueCostBasis")
                End If
            End Set
        End Property
        Private _venueCostBasis As String

        <DataMember()> _
        Public Property VenueCost() As Decimal
            Get
                Return _venueCost
            End Get
            Set(ByVal value As Decimal)
                If Not Equals(_venueCost, value) Then
                    ChangeTracker.RecordOriginalValue("VenueCost", _venueCost)
                    _venueCost = value
                    OnPropertyChanged("VenueCost")
                End If
            End Set
        End Property
        Private _venueCost As Decimal

        <DataMember()> _
        Public Property FoodCostBasis() As String
            Get
                Return _foodCostBasis
            End Get
            Set(ByVal value As String)
                If Not Equals(_foodCostBasis, value) Then
                    ChangeTracker.RecordOriginalValue("FoodCostBasis", _foodCostBasis)
                    _foodCostBasis = value
                    OnPropertyChanged("FoodCostBasis")
                End If
            End Set
        End Property
        Private _foodCostBasis As String

        <DataMember()> _
        Public Property FoodCost() As Decimal
            Get
                Return _foodCost
            End Get
            Set(ByVal value As Decimal)
                If Not Equals(_foodCost, value) Then
                    ChangeTracker.RecordOriginalValue("FoodCost", _foodCost)
                    _foodCost = value
                    OnPropertyChanged("FoodCost")
                End If
            End Set
        End Property
        Private _foodCost As Decimal

        <DataMember()> _
        Public Property StartDate() As DateTime
            Get
                Return _startDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime equality compares ticks only. Two values that differ only in Kind are
                ' treated as unchanged, while any difference in the time part counts.
                If Not Equals(_startDate, value) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property
        Private _startDate As DateTime

        <DataMember()> _
        Public Property StartTime() As DateTime
            Get
                Return _startTime
            End Get
            Set(ByVal value As DateTime)
                If Not Equals(_startTime, value) Then
                    ChangeTracker.RecordOriginalValue("StartTime", _startTime)
                    _startTime = value
                    OnPropertyChanged("StartTime")
                End If
            End Set
        End Property
        Private _startTime As DateTime

        <DataMember()> _
        Public Property FinishTime() As DateTime
            Get
                Return _finishTime
            End Get
            Set(ByVal value As DateTime)
                If Not Equals(_finishTime, value) Then
                    ChangeTracker.RecordOriginalValue("FinishTime", _finishTime)
                    _finishTime = value
                    OnPropertyChanged("FinishTime")
                End If
            End Set
        End Property
        Private _finishTime As DateTime

        <DataMember()> _
        Public Property Status() As Byte
            Get
                Return _status
            End Get
            Set(ByVal value As Byte)
                ' Status is stored as a raw Byte; no value is interpreted or range-checked here.
                If Not Equals(_status, value) Then
                    ChangeTracker.RecordOriginalValue("Status", _status)
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property
        Private _status As Byte

        <DataMember()> _
        Public Property EventCancelReasonID() As Nullable(Of Guid)
            Get
                Return _eventCancelReasonID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' Boxing a Nullable(Of Guid) gives Nothing when it has no value. Equals therefore
                ' treats two empty values as equal and an empty value against a filled one as
                ' different.
                If Not Equals(_eventCancelReasonID, value) Then
                    ChangeTracker.RecordOriginalValue("EventCancelReasonID", _eventCancelReasonID)
                    If Not IsDeserializing Then
                        ' Trace: the field holds A with a loaded reason A, and B is assigned. A is
                        ' recorded, then clearing the reason runs FixuptblEventCancelReason, which
                        ' with skipKeys False re-enters this setter with Nothing. That nested call
                        ' records A again, stores Nothing and raises PropertyChanged. Control then
                        ' returns here and the field ends as B, so listeners see two
                        ' notifications.
                        If tblEventCancelReason IsNot Nothing AndAlso Not Equals(tblEventCancelReason.EventCancelReasonID, value) Then
                            tblEventCancelReason = Nothing
                        End If
                    End If
                    _eventCancelReasonID = value
                    OnPropertyChanged("EventCancelReasonID")
                End If
            End Set
        End Property
        Private _eventCancelReasonID As Nullable(Of Guid)

        <DataMember()> _
        Public Property AdditionalChildCost() As Decimal
            Get
                Return _additionalChildCost
            End Get
            Set(ByVal value As Decimal)
                If Not Equals(_additionalChildCost, value) Then
                    ChangeTracker.RecordOriginalValue("AdditionalChildCost", _additionalChildCost)
                    _additionalChildCost = value
                    OnPropertyChanged("AdditionalChildCost")
                End If
            End Set
        End Property
        Private _additionalChildCost As Decimal

        <DataMember()> _
        Public Property AccessSpaces() As Short
            Get
                Return _accessSpaces
            End Get
            Set(ByVal value As Short)
                ' AccessSpaces is a separate count; nothing here ties it to EventMaximumNumber or
                ' to AccessCost.
                If Not Equals(_accessSpaces, value) Then
                    ChangeTracker.RecordOriginalValue("AccessSpaces", _accessSpaces)
                    _accessSpaces = value
                    OnPropertyChanged("AccessSpaces")
                End If
            End Set
        End Property
        Private _accessSpaces As Short

        <DataMember()> _
        Public Property AccessCost() As Decimal
            Get
                Return _accessCost
            End Get
            Set(ByVal value As Decimal)
                If Not Equals(_accessCost, value) Then
                    ChangeTracker.RecordOriginalValue("AccessCost", _accessCost)
                    _accessCost = value
                    OnPropertyChanged("AccessCost")
                End If
            End Set
        End Property
        Private _accessCost As Decimal

        <DataMember()> _
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                If Not Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As String

#End Region

#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblEvent() As tblEvent
            Get
                Return _tblEvent
            End Get
            Set(ByVal value As tblEvent)
                ' ReferenceEquals means re-assigning the same instance does nothing. A different
                ' instance with the same EventID still runs the fixup.
                If Not Object.ReferenceEquals(_tblEvent, value) Then
                    Dim previousValue = _tblEvent
                    ' The field is updated before FixuptblEvent runs because the fixup reads
                    ' tblEvent to find the new parent. The old parent is passed in so this
                    ' schedule can be taken out of its collection.
                    _tblEvent = value
                    FixuptblEvent(previousValue)
                    ' This only raises the event. The tracker state changes through the EventID
                    ' assignment inside the fixup, and only when the new parent's key differs.
                    OnNavigationPropertyChanged("tblEvent")
                End If
            End Set
        End Property
        Private _tblEvent As tblEvent

        <DataMember()> _
        Public Property tblEventAddOns() As TrackableCollection(Of tblEventAddOn)
            Get
                ' The collection is created on first read with its handler attached, so callers
                ' never see Nothing and every later Add or Remove reaches FixuptblEventAddOns.
                If _tblEventAddOns Is Nothing Then
                    _tblEventAddOns = New TrackableCollection(Of tblEventAddOn)()
                    AddHandler _tblEventAddOns.CollectionChanged, AddressOf FixuptblEventAddOns
                End If
                Return _tblEventAddOns
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventAddOn))
                If Not Object.ReferenceEquals(_tblEventAddOns, value) Then
                    ' Swapping the field raises no CollectionChanged. While tracking is on, the
                    ' per-item additions and removals the fixup handler records would be bypassed,
                    ' so the swap is refused.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so the detached
                    ' collection can no longer rewrite this schedule's children. Assigning Nothing
                    ' leaves no handler, and the getter later supplies an empty collection.
                    If _tblEventAddOns IsNot Nothing Then
                        RemoveHandler _tblEventAddOns.CollectionChanged, AddressOf FixuptblEventAddOns
                    End If
                    _tblEventAddOns = value
                    If _tblEventAddOns IsNot Nothing Then
                        AddHandler _tblEventAddOns.CollectionChanged, AddressOf FixuptblEventAddOns
                    End If
                    OnNavigationPropertyChanged("tblEventAddOns")
                End If
            End Set
        End Property
        Private _tblEventAddOns As TrackableCollection(Of tblEventAddOn)

        <DataMember()> _
        Public Property tblEventCancelReason() As tblEventCancelReason
            Get
                Return _tblEventCancelReason
            End Get
            Set(ByVal value As tblEventCancelReason)
                ' Clearing this reference also clears EventCancelReasonID through the fixup. The
                ' fixups for tblEvent and tblContact leave their keys as they were.
                If Not Object.ReferenceEquals(_tblEventCancelReason, value) Then
                    Dim previousValue = _tblEventCancelReason
                    _tblEventCancelReason = value
                    FixuptblEventCancelReason(previousValue)
                    OnNavigationPropertyChanged("tblEventCancelReason")
                End If
            End Set
        End Property
        Private _tblEventCancelReason As tblEventCancelReason

        <DataMember()> _
        Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
            Get
                ' This uses the same lazy-create pattern as tblEventAddOns, wired to
                ' FixuptblEventDelegates.
                If _tblEventDelegates Is Nothing Then
                    _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)()
                    AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                Return _tblEventDelegates
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventDelegate))
                If Not Object.ReferenceEquals(_tblEventDelegates, value) Then
                    ' The same guard as tblEventAddOns applies: a whole-collection swap bypasses
                    ' the recorded per-item changes, so it is refused while tracking is on.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblEventDelegates IsNot Nothing Then
                        RemoveHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                    End If
                    _tblEventDelegates = value
                    If _tblEventDelegates IsNot Nothing Then
                        AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                    End If
                    OnNavigationPropertyChanged("tblEventDelegates")
                End If
            End Set
        End Property
        Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)

        <DataMember()> _
        Public Property tblEventGroupBookings() As TrackableCollection(Of tblEventGroupBooking)
            Get
                ' The group bookings collection is created on first read and bound to
                ' FixuptblEventGroupBookings.
                If _tblEventGroupBookings Is Nothing Then
                    _tblEventGroupBookings = New TrackableCollection(Of tblEventGroupBooking)()
                    AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                End If
                Return _tblEventGroupBookings
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventGroupBooking))
                If Not Object.ReferenceEquals(_tblEventGroupBookings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblEventGroupBookings IsNot Nothing Then
                        RemoveHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    _tblEventGroupBookings = value
                    If _tblEventGroupBookings IsNot Nothing Then
                        AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    OnNavigationPropertyChanged("tblEventGroupBookings")
                End If
            End Set
        End Property
        Private _tblEventGroupBookings As TrackableCollection(Of tblEventGroupBooking)

        <DataMember()> _
        Public Property tblEventScheduleTeachers() As TrackableCollection(Of tblEventScheduleTeacher)
            Get
                ' The teacher assignments collection is created on first read and bound to
                ' FixuptblEventScheduleTeachers.
                If _tblEventScheduleTeachers Is Nothing Then
                    _tblEventScheduleTeachers = New TrackableCollection(Of tblEventScheduleTeacher)()
                    AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                End If
                Return _tblEventScheduleTeachers
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventScheduleTeacher))
                If Not Object.ReferenceEquals(_tblEventScheduleTeachers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblEventScheduleTeachers IsNot Nothing Then
                        RemoveHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                    End If
                    _tblEventScheduleTeachers = value
                    If _tblEventScheduleTeachers IsNot Nothing Then
                        AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                    End If
                    OnNavigationPropertyChanged("tblEventScheduleTeachers")
                End If
            End Set
        End Property
        Private _tblEventScheduleTeachers As TrackableCollection(Of tblEventScheduleTeacher)

        <DataMember()> _
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                ' Assigning a different contact instance runs FixuptblContact, which copies its
                ' ContactID into VenueID.
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

        <DataMember()> _
        Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
            Get
                ' The online application lines collection is created on first read and bound to
                ' FixuptblOnlineApplicationLines.
                If _tblOnlineApplicationLines Is Nothing Then
                    _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                Return _tblOnlineApplicationLines
            End Get
            Set(ByVal value As TrackableCollection(Of tblOnlineApplicationLine))
                If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblOnlineApplicationLines IsNot Nothing Then
                        RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    _tblOnlineApplicationLines = value
                    If _tblOnlineApplicationLines IsNot Nothing Then
                        AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineApplicationLines")
                End If
            End Set
        End Property
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region

#Region "ChangeTracking"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' This returns the backing field, so it reflects key changes made while the entity is
            ' Added or untracked.
            Return _eventSchedule
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' The label is fixed for the type and carries nothing from this record.
            Return "Event Schedule"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A new list is built on each call, so callers may change it. It names the 19 tracked
            ' scalar columns and leaves out the key EventSchedule, VenueName, EventTitle and every
            ' navigation property.
            Dim lstDBP = New List(Of String)
            lstDBP.Add("EventID")
            lstDBP.Add("EventMinimumNumber")
            lstDBP.Add("EventMaximumNumber")
            lstDBP.Add("VenueID")
            lstDBP.Add("Sessions")
            lstDBP.Add("SellPrice")
            lstDBP.Add("VenueCostBasis")
            lstDBP.Add("VenueCost")
            lstDBP.Add("FoodCostBasis")
            lstDBP.Add("FoodCost")
            lstDBP.Add("StartDate")
            lstDBP.Add("StartTime")
            lstDBP.Add("FinishTime")
            lstDBP.Add("Status")
            lstDBP.Add("EventCancelReasonID")
            lstDBP.Add("AdditionalChildCost")
            lstDBP.Add("AccessSpaces")
            lstDBP.Add("AccessCost")
            lstDBP.Add("Notes")
            Return lstDBP
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The name is lowered first, so 'EventID' and 'eventid' both give tblEvent. VenueID
            ' maps to tblContact, any other name gives Nothing, and a Nothing argument fails on
            ' ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "eventid"
                    Return GetType(tblEvent)
                Case "eventcancelreasonid"
                    Return GetType(tblEventCancelReason)
                Case "venueid"
                    Return GetType(tblContact)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' The plural name is fixed rather than derived from the type at run time.
            Return "tblEventSchedules"
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Dispatch is on the exact runtime type, so an instance of a subclass of a child type,
            ' or a parent type such as tblEvent, returns False. A Nothing Entity fails at GetType.
            Dim typ As Type = Entity.GetType
            If typ = GetType(tblEventAddOn) Then
                ' The exact-type test above makes the conversion to tblEventAddOn succeed. Adding
                ' through the collection fires FixuptblEventAddOns, which points the child at this
                ' schedule.
                Me.tblEventAddOns.Add(Entity)
                Return True
            ElseIf typ = GetType(tblEventDelegate) Then
                Me.tblEventDelegates.Add(Entity)
                Return True
            ElseIf typ = GetType(tblEventGroupBooking) Then
                Me.tblEventGroupBookings.Add(Entity)
                Return True
            ElseIf typ = GetType(tblEventScheduleTeacher) Then
                Me.tblEventScheduleTeachers.Add(Entity)
                Return True
            ElseIf typ = GetType(tblOnlineApplicationLine) Then
                Me.tblOnlineApplicationLines.Add(Entity)
                Return True
            End If
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' True reports only that the type matched one of the five child collections. The
            ' return value does not check whether Remove found the entity.
            Dim typ As Type = Entity.GetType
            If typ = GetType(tblEventAddOn) Then
                Me.tblEventAddOns.Remove(Entity)
                Return True
            ElseIf typ = GetType(tblEventDelegate) Then
                Me.tblEventDelegates.Remove(Entity)
                Return True
            ElseIf typ = GetType(tblEventGroupBooking) Then
                Me.tblEventGroupBookings.Remove(Entity)
                Return True
            ElseIf typ = GetType(tblEventScheduleTeacher) Then
                Me.tblEventScheduleTeachers.Remove(Entity)
                Return True
            ElseIf typ = GetType(tblOnlineApplicationLine) Then
                Me.tblOnlineApplicationLines.Remove(Entity)
                Return True
            End If
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' This deep-copies the object by writing it to a memory stream and reading it back.
            ' Every DataMember, including navigation properties and ChangeTracker, is written, so
            ' the copy brings along the reachable graph of related entities with shared references
            ' kept.
            Dim dcs As New DataContractSerializer(GetType(tblEventSchedule))
            Using memoryStream As New MemoryStream()
                dcs.WriteObject(memoryStream, Me)
                ' The stream is rewound after writing; without this, ReadObject would start at the
                ' end of the stream and fail.
                memoryStream.Position = 0

                ' Reading runs OnDeserializingMethod and OnDeserializedMethod on the copy. Fixups
                ' stay off during the read, and the clone ends with tracking enabled.
                Return CType(dcs.ReadObject(memoryStream), tblEventSchedule)
            End Using
        End Function

        ''' <summary>
        ''' The event is declared Private, so subscribers reach it only through the
        ''' INotifyPropertyChanged interface, which is how data binding attaches.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are left alone, so a new row stays an insert and a deleted row
            ' stays a delete. Any other state becomes Modified on the first scalar change. Nothing
            ' here checks ChangeTrackingEnabled, so the state moves even while tracking is off.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' No state change happens here; a navigation change affects state only through the
            ' foreign key setter its fixup calls.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily with HandleObjectStateChanging attached, so every
                ' setter above can use ChangeTracker without a Nothing check.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler moves to the incoming tracker, so a replaced tracker no longer
                ' drives this entity's deletion cleanup.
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
        ''' NonSerialized affects only field-based serialization under the Serializable attribute.
        ''' The DataContractSerializer writes the tracker through the ChangeTracker DataMember
        ''' property instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Links are cleared when the tracker is about to move to Deleted, so the deleted
            ' schedule is detached from its parents and children.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' This is True only between the OnDeserializing and OnDeserialized callbacks. The foreign
        ''' key setters and every Fixup method test it so they leave the incoming graph as read.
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

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before any member is read, so the setters and collection handlers triggered by
            ' deserialization skip their fixup work.
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' This runs after all members are read, so fixups are re-enabled only once the object
            ' is filled. Tracking is switched on here, so later edits are recorded without a
            ' separate StartTracking call.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Setting a reference to Nothing runs its fixup, which removes this schedule from the
            ' parent's collection and records the original reference. EventCancelReasonID becomes
            ' Nothing this way, while EventID and VenueID keep their values.
            Me.tblEvent = Nothing
            ' Clear reaches the Fixup handlers only through whatever CollectionChanged event
            ' TrackableCollection raises. Those handlers act solely on NewItems and OldItems.
            Me.tblEventAddOns.Clear()
            Me.tblEventCancelReason = Nothing
            Me.tblEventDelegates.Clear()
            Me.tblEventGroupBookings.Clear()
            Me.tblEventScheduleTeachers.Clear()
            Me.tblContact = Nothing
            Me.tblOnlineApplicationLines.Clear()

        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' This keeps both ends of the event link in step: the old parent loses this schedule, the
        ''' new parent gains it once, and EventID is copied from it.
        ''' </summary>
        Private Sub FixuptblEvent(ByVal previousValue As tblEvent)
            If IsDeserializing Then
                Return
            End If

            ' The Contains checks avoid adding the schedule twice when the parent's collection
            ' already holds it, for example when the link was made from the parent side. They also
            ' skip a removal when it is already gone.
            If previousValue IsNot Nothing AndAlso previousValue.tblEventSchedules.Contains(Me) Then
                previousValue.tblEventSchedules.Remove(Me)
            End If

            If tblEvent IsNot Nothing Then
                If Not tblEvent.tblEventSchedules.Contains(Me) Then
                    tblEvent.tblEventSchedules.Add(Me)
                End If

                ' Assigning through the setter records the original EventID and marks the entity
                ' Modified if the parent's key differs. The setter's mismatch check does not fire
                ' because the IDs now match.
                EventID = tblEvent.EventID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Trace: original parent A is replaced by B, so A is recorded under 'tblEvent'. If
                ' A is later restored, the stored value is the current one and the entry is
                ' removed, so going back to the original leaves no recorded change.
                If ChangeTracker.OriginalValues.ContainsKey("tblEvent") _
                    AndAlso ChangeTracker.OriginalValues("tblEvent") Is tblEvent Then
                    ChangeTracker.OriginalValues.Remove("tblEvent")
                Else
                    ChangeTracker.RecordOriginalValue("tblEvent", previousValue)
                End If
                ' A newly attached parent that is not yet tracked is started, so changes on both
                ' sides of the link are captured.
                If tblEvent IsNot Nothing AndAlso Not tblEvent.ChangeTracker.ChangeTrackingEnabled Then
                    tblEvent.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblEventCancelReason(ByVal previousValue As tblEventCancelReason, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            ' This follows the same steps as FixuptblEvent for the cancel reason and its
            ' tblEventSchedules collection.
            If previousValue IsNot Nothing AndAlso previousValue.tblEventSchedules.Contains(Me) Then
                previousValue.tblEventSchedules.Remove(Me)
            End If

            If tblEventCancelReason IsNot Nothing Then
                If Not tblEventCancelReason.tblEventSchedules.Contains(Me) Then
                    tblEventCancelReason.tblEventSchedules.Add(Me)
                End If

                EventCancelReasonID = tblEventCancelReason.EventCancelReasonID
            ElseIf Not skipKeys Then
                EventCancelReasonID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblEventCancelReason") _
                    AndAlso ChangeTracker.OriginalValues("tblEventCancelReason") Is tblEventCancelReason Then
                    ChangeTracker.OriginalValues.Remove("tblEventCancelReason")
                Else
                    ChangeTracker.RecordOriginalValue("tblEventCancelReason", previousValue)
                End If
                If tblEventCancelReason IsNot Nothing AndAlso Not tblEventCancelReason.ChangeTracker.ChangeTrackingEnabled Then
                    tblEventCancelReason.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' This follows the same steps as FixuptblEvent for the venue contact. ContactID is copied
        ''' into VenueID, and clearing the contact leaves VenueID unchanged.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblEventSchedules.Contains(Me) Then
                previousValue.tblEventSchedules.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                If Not tblContact.tblEventSchedules.Contains(Me) Then
                    tblContact.tblEventSchedules.Add(Me)
                End If

                VenueID = tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                    AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblEventAddOns(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            ' This handles CollectionChanged for tblEventAddOns. It is skipped while deserializing
            ' so the graph as read is not rewritten.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblEventAddOn In e.NewItems
                    ' Pointing the child at this schedule keeps the child side of the link
                    ' consistent with the collection it was added to.
                    item.tblEventSchedule = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked child is started before the addition is recorded, so its
                        ' own later edits are captured too.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventAddOns", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEventAddOn In e.OldItems
                    ' The child's parent is cleared only if it still points here. If the child was
                    ' already moved to another schedule, clearing it would undo that move.
                    If ReferenceEquals(item.tblEventSchedule, Me) Then
                        item.tblEventSchedule = Nothing
                    End If

                    ' Removals are recorded whether or not the back-reference was cleared above.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventAddOns", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This gives the same handling as FixuptblEventAddOns for delegates, recorded under
        ''' 'tblEventDelegates'.
        ''' </summary>
        Private Sub FixuptblEventDelegates(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            ' An event that carries neither NewItems nor OldItems, such as a Reset, changes
            ' nothing in this handler.
            If e.NewItems IsNot Nothing Then
                For Each item As tblEventDelegate In e.NewItems
                    item.tblEventSchedule = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegates", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEventDelegate In e.OldItems
                    ' Only a delegate still pointing at this schedule has its back-reference
                    ' cleared.
                    If ReferenceEquals(item.tblEventSchedule, Me) Then
                        item.tblEventSchedule = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' This gives the same handling as FixuptblEventAddOns for group bookings, recorded under
        ''' 'tblEventGroupBookings'.
        ''' </summary>
        Private Sub FixuptblEventGroupBookings(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblEventGroupBooking In e.NewItems
                    item.tblEventSchedule = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventGroupBookings", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEventGroupBooking In e.OldItems
                    ' A booking already reassigned elsewhere keeps its new schedule; only one
                    ' still pointing here is cleared.
                    If ReferenceEquals(item.tblEventSchedule, Me) Then
                        item.tblEventSchedule = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventGroupBookings", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This gives the same handling as FixuptblEventAddOns for teacher assignments, recorded
        ''' under 'tblEventScheduleTeachers'.
        ''' </summary>
        Private Sub FixuptblEventScheduleTeachers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblEventScheduleTeacher In e.NewItems
                    item.tblEventSchedule = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked teacher assignment is started before its addition is
                        ' recorded.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventScheduleTeachers", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEventScheduleTeacher In e.OldItems
                    If ReferenceEquals(item.tblEventSchedule, Me) Then
                        item.tblEventSchedule = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventScheduleTeachers", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This gives the same handling as FixuptblEventAddOns for online application lines,
        ''' recorded under 'tblOnlineApplicationLines'.
        ''' </summary>
        Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.NewItems
                    item.tblEventSchedule = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.OldItems
                    ' Only a line still pointing at this schedule is detached; the removal is
                    ' recorded either way when tracking is on.
                    If ReferenceEquals(item.tblEventSchedule, Me) Then
                        item.tblEventSchedule = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
        End Sub

#End Region
    End Class

End Namespace
