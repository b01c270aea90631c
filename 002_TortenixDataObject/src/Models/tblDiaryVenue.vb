' Holds one timed diary entry (start time, duration in minutes, session numbers, billing and note
' text, and keys to a schedule, a task result and two venue rooms) as a change-tracked entity that
' can pass through DataContractSerializer. Each scalar setter records the old value with the
' ObjectChangeTracker, stores the new one and raises PropertyChanged, which also moves the entry
' to Modified. Reference setters and CollectionChanged handlers run Fixup methods that keep both
' ends of each relation and the matching key property in step. During deserialization
' IsDeserializing makes the fixups stand aside, and afterwards tracking is switched on. CreateCopy
' builds a copy by copying fields, and Clone builds one by a serializer round trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' Serializable and DataContract with IsReference make the serializer keep object identity, so
    ''' an object reached from several places, or linked back from its children, is written once and
    ''' restored as one instance. The KnownType list names the related entity types that can appear
    ''' in the graph.
    ''' </summary>
    <System.Serializable()>
    <DataContract(IsReference:=True)>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblDiaryTeacherActivity))>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblDiaryUser))>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblSchedule))>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblTaskResult))>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblVenueRoom))>
    <System.Runtime.Serialization.KnownType(GetType(Models.tblPupilAttendance))>
    Public Class tblDiaryVenue
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


        ''' <summary>
        ''' Backing store for ConflictingDiaryVenueList. It has no DataMember, so serialization (and
        ''' therefore Clone) does not carry it, and CopyValuesTo does not copy it either.
        ''' </summary>
        Dim m_ConflictingDiaryVenueList As List(Of tblDiaryVenue)

        ''' <summary>
        ''' Created on first read, so callers get a list they can add to rather than Nothing.
        ''' </summary>
        Public ReadOnly Property ConflictingDiaryVenueList As List(Of tblDiaryVenue)
            Get
                If m_ConflictingDiaryVenueList Is Nothing Then m_ConflictingDiaryVenueList = New List(Of tblDiaryVenue)
                Return m_ConflictingDiaryVenueList
            End Get
        End Property

        ''' <summary>
        ''' Only assignments that differ from the field's current value go through tracking and
        ''' raise PropertyChanged. DiaryVenueId, BillingStatus and Notes change here. The MinValue,
        ''' zero, False, Guid.Empty and Nothing assignments equal the fields' defaults, so they are
        ''' no-ops.
        ''' </summary>
        Sub New()
            ' Each instance gets its own random key; CopyValuesTo overwrites it when the instance
            ' is used as a copy target.
            Me.DiaryVenueId = System.Guid.NewGuid()
            Me.StartDateTime = System.DateTime.MinValue
            Me.Duration = 0
            Me.SessionNo = 0
            Me.SessionMakeUpNo = 0
            Me.ExtraSession = False
            Me.BillingStatus = ""
            ' New Guid is Guid.Empty, so a new entry refers to no schedule until one is assigned.
            Me.Schedule = New Guid
            Me.TaskResult = Nothing
            Me.VenueRoom = Nothing
            Me.OrgVenueRoom = Nothing
            Me.OrgDuration = 0
            Me.OrgStartDateTime = System.DateTime.MinValue
            Me.Modified = False
            Me.Notes = ""
        End Sub

        ''' <summary>
        ''' The end is the start plus Duration minutes: a start of 09:00 with Duration 90 gives
        ''' 10:30. With the constructor's MinValue start, a negative Duration makes AddMinutes throw
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public ReadOnly Property EndDateTime() As Date
            Get
                Return Me.StartDateTime.AddMinutes(Me.Duration)
            End Get
        End Property

        ''' <summary>
        ''' Builds a copy that keeps this entry's DiaryVenueId and Schedule key and holds new
        ''' copies, made by their own CreateCopy, of each diary user and pupil attendance. Adding
        ''' each copied child runs the copy's collection fixup, which points the child's
        ''' tblDiaryVenue at the copy rather than at this entry. Teacher activities, navigation
        ''' references, the Org values, Notes and the conflict list are not carried over.
        ''' </summary>
        Public Function CreateCopy() As tblDiaryVenue

            Dim DiaryVenueCopy As New tblDiaryVenue
            CopyValuesTo(DiaryVenueCopy, True)
            ' Reading the collection here also creates it if it was Nothing; the Count check only
            ' skips an empty loop.
            If Me.tblDiaryUsers.Count > 0 Then
                For Each item As tblDiaryUser In Me.tblDiaryUsers
                    DiaryVenueCopy.tblDiaryUsers.Add(item.CreateCopy)
                Next
            End If

            If Me.tblPupilAttendances.Count > 0 Then
                For Each item As tblPupilAttendance In Me.tblPupilAttendances
                    DiaryVenueCopy.tblPupilAttendances.Add(item.CreateCopy)
                Next
            End If
            Return DiaryVenueCopy
        End Function

        ''' <summary>
        ''' Copies the scalar fields and the TaskResult and VenueRoom keys onto the target,
        ''' including DiaryVenueId, which the target's key setter rejects if that target is tracked
        ''' and not Added. Passing False for CopyScheduleForeignKeys leaves the target's own
        ''' Schedule key in place. OrgDuration, OrgStartDateTime, OrgVenueRoom and Notes are not
        ''' copied.
        ''' </summary>
        Public Sub CopyValuesTo(tblDiaryvenue As tblDiaryVenue, CopyScheduleForeignKeys As Boolean)
            tblDiaryvenue.DiaryVenueId = Me.DiaryVenueId
            tblDiaryvenue.StartDateTime = Me.StartDateTime
            tblDiaryvenue.Duration = Me.Duration
            tblDiaryvenue.SessionNo = Me.SessionNo
            tblDiaryvenue.SessionMakeUpNo = Me.SessionMakeUpNo
            tblDiaryvenue.ExtraSession = Me.ExtraSession
            tblDiaryvenue.BillingStatus = Me.BillingStatus
            ' Only keys are copied. The target's setters drop a navigation reference that no
            ' longer matches the new key, but no new reference is attached.
            tblDiaryvenue.TaskResult = Me.TaskResult
            tblDiaryvenue.VenueRoom = Me.VenueRoom
            tblDiaryvenue.Modified = Me.Modified

            If CopyScheduleForeignKeys Then
                tblDiaryvenue.Schedule = Me.Schedule
            End If


        End Sub

        ''' <summary>
        ''' The tracker identifies this entry by DiaryVenueId, read straight from its backing field.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _diaryVenueId
        End Function

        ''' <summary>
        ''' A fixed label, the same for every instance.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Diary Venue"
        End Function

        ''' <summary>
        ''' Returns a new list on each call with the 14 persisted scalar and key property names.
        ''' DiaryVenueId, the navigation properties and ConflictingDiaryVenueList are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim CurrentFields As New List(Of String)
            CurrentFields.Add("StartDateTime")
            CurrentFields.Add("Duration")
            CurrentFields.Add("SessionNo")
            CurrentFields.Add("SessionMakeUpNo")
            CurrentFields.Add("BillingStatus")
            CurrentFields.Add("Schedule")
            CurrentFields.Add("TaskResult")
            CurrentFields.Add("VenueRoom")
            CurrentFields.Add("ExtraSession")
            CurrentFields.Add("Modified")
            CurrentFields.Add("OrgDuration")
            CurrentFields.Add("OrgStartDateTime")
            CurrentFields.Add("OrgVenueRoom")
            CurrentFields.Add("Notes")
            Return CurrentFields
        End Function

        ''' <summary>
        ''' Maps a key property name to the entity type it points at, matching case-insensitively
        ''' through ToLower, so "VenueRoom" and "venueroom" both give tblVenueRoom. VenueRoom and
        ''' OrgVenueRoom both lead to tblVenueRoom. Any other name, including DiaryVenueId, gives
        ''' Nothing, and a Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "schedule"
                    Return GetType(tblSchedule)
                Case "taskresult"
                    Return GetType(tblTaskResult)
                Case "venueroom"
                    Return GetType(tblVenueRoom)
                Case "orgvenueroom"
                    Return GetType(tblVenueRoom)
                Case Else
                    Return Nothing
            End Select

        End Function

        ''' <summary>
        ''' A fixed plural name, the same for every instance.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDiaryVenues"

        End Function

        ''' <summary>
        ''' Puts a child entity into the matching child collection by exact runtime type, so a
        ''' subclass of one of these types falls through and returns False. Adding runs that
        ''' collection's fixup handler, which sets the child's tblDiaryVenue to this entry.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            If Entity.GetType Is GetType(tblDiaryTeacherActivity) Then
                Me.tblDiaryTeacherActivities.Add(Entity)
                Return True
            End If

            If Entity.GetType Is GetType(tblDiaryUser) Then
                Me.tblDiaryUsers.Add(Entity)
                Return True
            End If

            If Entity.GetType Is GetType(tblPupilAttendance) Then
                Me.tblPupilAttendances.Add(Entity)
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection. It returns True for a matching type even when the entity
        ''' was not in the collection, because the result of Remove is not checked. Removing runs
        ''' the fixup, which clears the child's back-reference if it pointed here.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            If Entity.GetType Is GetType(tblDiaryTeacherActivity) Then
                Me.tblDiaryTeacherActivities.Remove(Entity)
                Return True
            End If

            If Entity.GetType Is GetType(tblDiaryUser) Then
                Me.tblDiaryUsers.Remove(Entity)
                Return True
            End If

            If Entity.GetType Is GetType(tblPupilAttendance) Then
                Me.tblPupilAttendances.Remove(Entity)
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Deep-copies the whole graph reachable from this entry by writing it to a memory stream
        ''' and reading it back. IsReference keeps shared and circular references as single objects
        ''' in the copy. The copy passes through OnDeserializedMethod, so it comes back with change
        ''' tracking enabled, and members without DataMember, such as ConflictingDiaryVenueList,
        ''' start empty.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs = New Runtime.Serialization.DataContractSerializer(GetType(tblDiaryVenue))

            Using memstm = New System.IO.MemoryStream()
                dcs.WriteObject(memstm, Me)
                ' Rewind so ReadObject starts at the beginning of what was just written.
                memstm.Position = 0
                Return CType(dcs.ReadObject(memstm), tblDiaryVenue)
            End Using

        End Function


        ''' <summary>
        ''' Key property. While tracking is enabled the key may change only in the Added state;
        ''' otherwise the setter throws. Unlike the other scalar setters it records no original
        ''' value.
        ''' </summary>
        <DataMember()>
        Public Property DiaryVenueId() As System.Guid
            Get
                Return _diaryVenueId
            End Get
            Set(value As System.Guid)
                If (Not _diaryVenueId = value) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'DiaryVenueId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _diaryVenueId = value
                    OnPropertyChanged("DiaryVenueId")
                End If
            End Set
        End Property
        Private _diaryVenueId As System.Guid

        ''' <summary>
        ''' Every scalar setter below follows the same order: compare, record the old value with the
        ''' tracker, store, then raise PropertyChanged. Recording must come before the store, or the
        ''' tracker would be handed the new value as the original.
        ''' </summary>
        <DataMember()>
        Public Property StartDateTime() As System.DateTime
            Get
                Return _startDateTime
            End Get
            Set(value As System.DateTime)
                If _startDateTime <> value Then
                    ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
                    _startDateTime = value
                    OnPropertyChanged("StartDateTime")
                End If
            End Set
        End Property
        Private _startDateTime As System.DateTime

        ''' <summary>
        ''' Length of the entry in minutes, as EndDateTime uses it. As a Short it is at most 32767.
        ''' </summary>
        <DataMember()>
        Public Property Duration() As Short
            Get
                Return _duration
            End Get
            Set(value As Short)
                If _duration <> value Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property
        Private _duration As Short

        <DataMember()>
        Public Property SessionNo() As Short
            Get
                Return _sessionNo
            End Get
            Set(value As Short)
                If _sessionNo <> value Then
                    ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
                    _sessionNo = value
                    OnPropertyChanged("SessionNo")
                End If
            End Set
        End Property
        Private _sessionNo As Short

        <DataMember()>
        Public Property SessionMakeUpNo() As Short
            Get
                Return _sessionMakeUpNo
            End Get
            Set(value As Short)
                If _sessionMakeUpNo <> value Then
                    ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)
                    _sessionMakeUpNo = value
                    OnPropertyChanged("SessionMakeUpNo")
                End If
            End Set
        End Property
        Private _sessionMakeUpNo As Short

        ''' <summary>
        ''' Object.Equals treats two Nothing values as equal and compares strings by content, so
        ''' assigning the same text again is a no-op.
        ''' </summary>
        <DataMember()>
        Public Property BillingStatus() As String
            Get
                Return _billingStatus
            End Get
            Set(value As String)
                If Not Object.Equals(_billingStatus, value) Then
                    ChangeTracker.RecordOriginalValue("BillingStatus", _billingStatus)
                    _billingStatus = value
                    OnPropertyChanged("BillingStatus")
                End If
            End Set
        End Property
        Private _billingStatus As String

        ''' <summary>
        ''' Key of the parent schedule. Outside deserialization, a tblSchedule reference whose own
        ''' Schedule key differs from the new value is dropped, so the reference and the key never
        ''' disagree. During deserialization both are restored independently and the check is
        ''' skipped.
        ''' </summary>
        <DataMember()>
        Public Property Schedule() As System.Guid
            Get
                Return _schedule
            End Get
            Set(value As System.Guid)
                If _schedule <> value Then
                    ChangeTracker.RecordOriginalValue("Schedule", _schedule)
                    If Not IsDeserializing Then
                        ' Assigning Nothing runs FixuptblSchedule, which takes this entry out of
                        ' the old schedule's tblDiaryVenues. Because the reference is then
                        ' Nothing, that fixup leaves the Schedule key alone.
                        If tblSchedule IsNot Nothing AndAlso tblSchedule.Schedule <> value Then
                            tblSchedule = Nothing
                        End If
                    End If
                    _schedule = value
                    OnPropertyChanged("Schedule")
                End If
            End Set
        End Property
        Private _schedule As System.Guid

        ''' <summary>
        ''' Nullable key. Object.Equals sees an empty Nullable as Nothing, so Nothing to Nothing is
        ''' not a change.
        ''' </summary>
        <DataMember()>
        Public Property TaskResult() As System.Nullable(Of System.Guid)
            Get
                Return _taskResult
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_taskResult, value) Then
                    ChangeTracker.RecordOriginalValue("TaskResult", _taskResult)
                    If Not IsDeserializing Then
                        ' Dropping the reference runs FixuptblTaskResult, which sets TaskResult to
                        ' Nothing through this same property before the outer setter stores value.
                        ' The final key is value, but listeners see TaskResult change to Nothing
                        ' first and then to value.
                        If tblTaskResult IsNot Nothing AndAlso Not Object.Equals(tblTaskResult.TaskResult, value) Then
                            tblTaskResult = Nothing
                        End If
                    End If
                    _taskResult = value
                    OnPropertyChanged("TaskResult")
                End If
            End Set
        End Property
        Private _taskResult As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' Same pattern as TaskResult, checked against the VenueRoom key of
        ''' tblVenueRoomByVenueRoom. Clearing that reference likewise passes through Nothing before
        ''' value is stored.
        ''' </summary>
        <DataMember()>
        Public Property VenueRoom() As System.Nullable(Of System.Guid)
            Get
                Return _venueRoom
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_venueRoom, value) Then
                    ChangeTracker.RecordOriginalValue("VenueRoom", _venueRoom)
                    If Not IsDeserializing Then
                        If tblVenueRoomByVenueRoom IsNot Nothing AndAlso Not Object.Equals(tblVenueRoomByVenueRoom.VenueRoom, value) Then
                            tblVenueRoomByVenueRoom = Nothing
                        End If
                    End If
                    _venueRoom = value
                    OnPropertyChanged("VenueRoom")
                End If
            End Set
        End Property
        Private _venueRoom As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property ExtraSession() As Boolean
            Get
                Return _extraSession
            End Get
            Set(value As Boolean)
                If _extraSession <> value Then
                    ChangeTracker.RecordOriginalValue("ExtraSession", _extraSession)
                    _extraSession = value
                    OnPropertyChanged("ExtraSession")
                End If
            End Set
        End Property
        Private _extraSession As Boolean

        ''' <summary>
        ''' A stored flag, separate from ChangeTracker.State. Setting it is itself a tracked change
        ''' and moves State to Modified like any other field.
        ''' </summary>
        <DataMember()>
        Public Property Modified() As Boolean
            Get
                Return _modified
            End Get
            Set(value As Boolean)
                If _modified <> value Then
                    ChangeTracker.RecordOriginalValue("Modified", _modified)
                    _modified = value
                    OnPropertyChanged("Modified")
                End If
            End Set
        End Property
        Private _modified As Boolean

        ''' <summary>
        ''' OrgDuration, OrgStartDateTime and OrgVenueRoom are persisted fields of their own.
        ''' Nothing in this class fills them from Duration, StartDateTime or VenueRoom.
        ''' </summary>
        <DataMember()>
        Public Property OrgDuration() As Short
            Get
                Return _orgDuration
            End Get
            Set(value As Short)
                If _orgDuration <> value Then
                    ChangeTracker.RecordOriginalValue("OrgDuration", _orgDuration)
                    _orgDuration = value
                    OnPropertyChanged("OrgDuration")
                End If
            End Set
        End Property
        Private _orgDuration As Short

        <DataMember()>
        Public Property OrgStartDateTime() As System.DateTime
            Get
                Return _orgStartDateTime
            End Get
            Set(value As System.DateTime)
                If _orgStartDateTime <> value Then
                    ChangeTracker.RecordOriginalValue("OrgStartDateTime", _orgStartDateTime)
                    _orgStartDateTime = value
                    OnPropertyChanged("OrgStartDateTime")
                End If
            End Set
        End Property
        Private _orgStartDateTime As System.DateTime

        ''' <summary>
        ''' Second key into tblVenueRoom, kept in step with tblVenueRoomByOrgVenueRoom the same way
        ''' VenueRoom is kept in step with tblVenueRoomByVenueRoom.
        ''' </summary>
        <DataMember()>
        Public Property OrgVenueRoom() As System.Nullable(Of System.Guid)
            Get
                Return _orgVenueRoom
            End Get
            Set(value As System.Nullable(Of System.Guid))
                If Not Object.Equals(_orgVenueRoom, value) Then
                    ChangeTracker.RecordOriginalValue("OrgVenueRoom", _orgVenueRoom)
                    If Not IsDeserializing Then
                        If tblVenueRoomByOrgVenueRoom IsNot Nothing AndAlso Not Object.Equals(tblVenueRoomByOrgVenueRoom.VenueRoom, value) Then
                            tblVenueRoomByOrgVenueRoom = Nothing
                        End If
                    End If
                    _orgVenueRoom = value
                    OnPropertyChanged("OrgVenueRoom")
                End If
            End Set
        End Property
        Private _orgVenueRoom As System.Nullable(Of System.Guid)


        <DataMember()>
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Object.Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As String


        ''' <summary>
        ''' Child collection created on first read with its fixup handler attached, so each Add or
        ''' Remove on it updates the child's back-reference. Replacing the whole collection is
        ''' allowed only while tracking is off. The setter moves the handler from the old collection
        ''' to the new one, so the old collection stops fixing up this entry.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryTeacherActivities() As TrackableCollection(Of tblDiaryTeacherActivity)
            Get
                If _tblDiaryTeacherActivities Is Nothing Then
                    _tblDiaryTeacherActivities = New TrackableCollection(Of tblDiaryTeacherActivity)()
                    AddHandler _tblDiaryTeacherActivities.CollectionChanged, New Specialized.NotifyCollectionChangedEventHandler(AddressOf FixuptblDiaryTeacherActivities)
                End If
                Return _tblDiaryTeacherActivities
            End Get
            Set(value As TrackableCollection(Of tblDiaryTeacherActivity))
                If Not Object.ReferenceEquals(_tblDiaryTeacherActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDiaryTeacherActivities IsNot Nothing Then
                        RemoveHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                    End If
                    _tblDiaryTeacherActivities = value
                    If _tblDiaryTeacherActivities IsNot Nothing Then
                        AddHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                    End If
                    ' Navigation changes raise PropertyChanged without moving ChangeTracker.State
                    ' to Modified.
                    OnNavigationPropertyChanged("tblDiaryTeacherActivities")
                End If
            End Set
        End Property
        Private _tblDiaryTeacherActivities As TrackableCollection(Of tblDiaryTeacherActivity)

        ''' <summary>
        ''' Same lazy creation and replacement rules as tblDiaryTeacherActivities.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryUsers() As TrackableCollection(Of tblDiaryUser)
            Get
                If _tblDiaryUsers Is Nothing Then
                    _tblDiaryUsers = New TrackableCollection(Of tblDiaryUser)()
                    AddHandler _tblDiaryUsers.CollectionChanged, New Specialized.NotifyCollectionChangedEventHandler(AddressOf FixuptblDiaryUsers)
                End If
                Return _tblDiaryUsers
            End Get
            Set(value As TrackableCollection(Of tblDiaryUser))
                If Not Object.ReferenceEquals(_tblDiaryUsers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDiaryUsers IsNot Nothing Then
                        RemoveHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If
                    _tblDiaryUsers = value
                    If _tblDiaryUsers IsNot Nothing Then
                        AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If
                    OnNavigationPropertyChanged("tblDiaryUsers")
                End If
            End Set
        End Property
        Private _tblDiaryUsers As TrackableCollection(Of tblDiaryUser)

        ''' <summary>
        ''' Reference to the parent schedule. The field is stored before FixuptblSchedule runs, so
        ''' the fixup reads the new parent from the property and gets the old one as its argument.
        ''' Assigning the reference already held does nothing.
        ''' </summary>
        <DataMember()>
        Public Property tblSchedule() As tblSchedule
            Get
                Return _tblSchedule
            End Get
            Set(value As tblSchedule)
                If Not Object.ReferenceEquals(_tblSchedule, value) Then
                    Dim previousValue As tblSchedule = _tblSchedule
                    _tblSchedule = value
                    FixuptblSchedule(previousValue)
                    OnNavigationPropertyChanged("tblSchedule")
                End If
            End Set
        End Property
        Private _tblSchedule As tblSchedule

        ''' <summary>
        ''' Same store-then-fixup order as tblSchedule, for the task result link.
        ''' </summary>
        <DataMember()>
        Public Property tblTaskResult() As tblTaskResult
            Get
                Return _tblTaskResult
            End Get
            Set(value As tblTaskResult)
                If Not Object.ReferenceEquals(_tblTaskResult, value) Then
                    Dim previousValue As tblTaskResult = _tblTaskResult
                    _tblTaskResult = value
                    FixuptblTaskResult(previousValue)
                    OnNavigationPropertyChanged("tblTaskResult")
                End If
            End Set
        End Property
        Private _tblTaskResult As tblTaskResult

        ''' <summary>
        ''' Parent room for the VenueRoom key; the fixup keeps the room's tblDiaryVenueByVenueRoom
        ''' and the key in step.
        ''' </summary>
        <DataMember()>
        Public Property tblVenueRoomByVenueRoom() As tblVenueRoom
            Get
                Return _tblVenueRoomByVenueRoom
            End Get
            Set(value As tblVenueRoom)
                If Not Object.ReferenceEquals(_tblVenueRoomByVenueRoom, value) Then
                    Dim previousValue As tblVenueRoom = _tblVenueRoomByVenueRoom
                    _tblVenueRoomByVenueRoom = value
                    FixuptblVenueRoomByVenueRoom(previousValue)
                    OnNavigationPropertyChanged("tblVenueRoomByVenueRoom")
                End If
            End Set
        End Property
        Private _tblVenueRoomByVenueRoom As tblVenueRoom

        ''' <summary>
        ''' Parent room for the OrgVenueRoom key. It uses the room's separate
        ''' tblDiaryVenueByOrgVenueRoom collection, so one room can hold this entry under either
        ''' relation.
        ''' </summary>
        <DataMember()>
        Public Property tblVenueRoomByOrgVenueRoom() As tblVenueRoom
            Get
                Return _tblVenueRoomByOrgVenueRoom
            End Get
            Set(value As tblVenueRoom)
                If Not Object.ReferenceEquals(_tblVenueRoomByOrgVenueRoom, value) Then
                    Dim previousValue As tblVenueRoom = _tblVenueRoomByOrgVenueRoom
                    _tblVenueRoomByOrgVenueRoom = value
                    FixuptblVenueRoomByOrgVenueRoom(previousValue)
                    OnNavigationPropertyChanged("tblVenueRoomByOrgVenueRoom")
                End If
            End Set
        End Property
        Private _tblVenueRoomByOrgVenueRoom As tblVenueRoom

        ''' <summary>
        ''' Same lazy creation and replacement rules as tblDiaryTeacherActivities.
        ''' </summary>
        <DataMember()>
        Public Property tblPupilAttendances() As TrackableCollection(Of tblPupilAttendance)
            Get
                If _tblPupilAttendances Is Nothing Then
                    _tblPupilAttendances = New TrackableCollection(Of tblPupilAttendance)()
                    AddHandler _tblPupilAttendances.CollectionChanged, New Specialized.NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilAttendances)
                End If
                Return _tblPupilAttendances
            End Get
            Set(value As TrackableCollection(Of tblPupilAttendance))
                If Not Object.ReferenceEquals(_tblPupilAttendances, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPupilAttendances IsNot Nothing Then
                        RemoveHandler _tblPupilAttendances.CollectionChanged, AddressOf FixuptblPupilAttendances
                    End If
                    _tblPupilAttendances = value
                    If _tblPupilAttendances IsNot Nothing Then
                        AddHandler _tblPupilAttendances.CollectionChanged, AddressOf FixuptblPupilAttendances
                    End If
                    OnNavigationPropertyChanged("tblPupilAttendances")
                End If
            End Set
        End Property
        Private _tblPupilAttendances As TrackableCollection(Of tblPupilAttendance)

        ''' <summary>
        ''' Marks the entry Modified on any scalar change unless it is Added or Deleted, which keep
        ''' their state so an insert or delete does not turn into an update. It runs whether or not
        ''' tracking is enabled, and then notifies listeners.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, so listeners subscribe through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created on first read and wired to HandleObjectStateChanging. The setter moves that
        ''' handler from the old tracker to the new one, so a replaced tracker stops driving this
        ''' entry. As a DataMember, the tracker travels with the entity through
        ''' DataContractSerializer.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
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
        ''' NonSerialized applies to formatter-based serialization of this Serializable type. The
        ''' DataContractSerializer path reaches the tracker through the ChangeTracker property
        ''' instead.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the entry is about to become Deleted, all navigation links are cut so related
        ''' entities stop referring to it.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. Key setters and all
        ''' Fixup methods check it so that rebuilding the graph does not add, remove, clear or
        ''' record anything.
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

        <Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As Runtime.Serialization.StreamingContext)
            IsDeserializing = True
        End Sub

        <Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every deserialized entry, including the result of Clone, comes out tracked. From
            ' then on its key is fixed unless State is Added, and its collections can no longer be
            ' replaced.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Reading the collections creates them if needed. Setting each reference to Nothing runs
        ''' its fixup, which takes this entry out of the former parent's collection and clears the
        ''' matching nullable key; Schedule keeps its value.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDiaryTeacherActivities.Clear()
            Me.tblDiaryUsers.Clear()
            Me.tblSchedule = Nothing
            Me.tblTaskResult = Nothing
            Me.tblVenueRoomByVenueRoom = Nothing
            Me.tblVenueRoomByOrgVenueRoom = Nothing
            Me.tblPupilAttendances.Clear()
        End Sub


        ''' <summary>
        ''' Keeps both sides of the schedule link and the Schedule key consistent after tblSchedule
        ''' changes. It leaves the old schedule's collection, joins the new one if not already
        ''' there, and copies the new schedule's key; a Nothing parent leaves Schedule untouched.
        ''' For example, moving from schedule A to B removes this entry from A.tblDiaryVenues, adds
        ''' it to B.tblDiaryVenues and sets Schedule to B.Schedule.
        ''' </summary>
        Private Sub FixuptblSchedule(previousValue As tblSchedule)
            If Me.IsDeserializing Then
                Return
            End If

            ' The Contains checks make the step repeatable, so running the fixup when the parent
            ' collection already reflects the change causes no duplicate entry and no removal of
            ' an absent one.
            If previousValue IsNot Nothing AndAlso previousValue.tblDiaryVenues.Contains(Me) Then
                previousValue.tblDiaryVenues.Remove(Me)
            End If

            If Me.tblSchedule IsNot Nothing Then
                If Not Me.tblSchedule.tblDiaryVenues.Contains(Me) Then
                    Me.tblSchedule.tblDiaryVenues.Add(Me)
                End If

                Me.Schedule = Me.tblSchedule.Schedule
            End If

            ' Original-value bookkeeping. If the new reference is the one recorded as original,
            ' the link is back where it started and the record is dropped; otherwise the previous
            ' reference is recorded. For example, A to B records A, and going back from B to A
            ' finds A recorded and removes it.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchedule") AndAlso Me.ChangeTracker.OriginalValues("tblSchedule") Is Me.tblSchedule Then
                    Me.ChangeTracker.OriginalValues.Remove("tblSchedule")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblSchedule", previousValue)
                End If

                ' A newly attached parent is brought under tracking so that later changes on it
                ' are recorded too.
                If Me.tblSchedule IsNot Nothing AndAlso Not Me.tblSchedule.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblSchedule.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblSchedule for the task result link, except that a Nothing parent
        ''' also clears the nullable TaskResult key unless skipKeys is True. In each call shown
        ''' here, skipKeys keeps its False default.
        ''' </summary>
        Private Sub FixuptblTaskResult(previousValue As tblTaskResult, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDiaryVenues.Contains(Me) Then
                previousValue.tblDiaryVenues.Remove(Me)
            End If

            If Me.tblTaskResult IsNot Nothing Then
                If Not Me.tblTaskResult.tblDiaryVenues.Contains(Me) Then
                    Me.tblTaskResult.tblDiaryVenues.Add(Me)
                End If

                ' The key follows the parent, so attaching a task result also sets TaskResult
                ' through its tracked setter.
                Me.TaskResult = Me.tblTaskResult.TaskResult
            ElseIf Not skipKeys Then
                Me.TaskResult = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblTaskResult") AndAlso Me.ChangeTracker.OriginalValues("tblTaskResult") Is Me.tblTaskResult Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTaskResult")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTaskResult", previousValue)
                End If

                If Me.tblTaskResult IsNot Nothing AndAlso Not Me.tblTaskResult.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblTaskResult.StartTracking()
                End If
            End If
        End Sub


        ''' <summary>
        ''' Same steps for the VenueRoom relation, using the room's tblDiaryVenueByVenueRoom
        ''' collection. A Nothing room clears VenueRoom unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblVenueRoomByVenueRoom(previousValue As tblVenueRoom, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDiaryVenueByVenueRoom.Contains(Me) Then
                previousValue.tblDiaryVenueByVenueRoom.Remove(Me)
            End If

            If Me.tblVenueRoomByVenueRoom IsNot Nothing Then
                If Not Me.tblVenueRoomByVenueRoom.tblDiaryVenueByVenueRoom.Contains(Me) Then
                    Me.tblVenueRoomByVenueRoom.tblDiaryVenueByVenueRoom.Add(Me)
                End If

                Me.VenueRoom = Me.tblVenueRoomByVenueRoom.VenueRoom
            ElseIf Not skipKeys Then
                Me.VenueRoom = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblVenueRoomByVenueRoom") AndAlso Me.ChangeTracker.OriginalValues("tblVenueRoomByVenueRoom") Is Me.tblVenueRoomByVenueRoom Then
                    Me.ChangeTracker.OriginalValues.Remove("tblVenueRoomByVenueRoom")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblVenueRoomByVenueRoom", previousValue)
                End If

                If Me.tblVenueRoomByVenueRoom IsNot Nothing AndAlso Not Me.tblVenueRoomByVenueRoom.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblVenueRoomByVenueRoom.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps for the OrgVenueRoom relation, using the room's tblDiaryVenueByOrgVenueRoom
        ''' collection. The key takes the room's VenueRoom value, and a Nothing room clears
        ''' OrgVenueRoom unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblVenueRoomByOrgVenueRoom(previousValue As tblVenueRoom, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDiaryVenueByOrgVenueRoom.Contains(Me) Then
                previousValue.tblDiaryVenueByOrgVenueRoom.Remove(Me)
            End If

            If Me.tblVenueRoomByOrgVenueRoom IsNot Nothing Then
                If Not Me.tblVenueRoomByOrgVenueRoom.tblDiaryVenueByOrgVenueRoom.Contains(Me) Then
                    Me.tblVenueRoomByOrgVenueRoom.tblDiaryVenueByOrgVenueRoom.Add(Me)
                End If

                Me.OrgVenueRoom = Me.tblVenueRoomByOrgVenueRoom.VenueRoom
            ElseIf Not skipKeys Then
                Me.OrgVenueRoom = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblVenueRoomByOrgVenueRoom") AndAlso Me.ChangeTracker.OriginalValues("tblVenueRoomByOrgVenueRoom") Is Me.tblVenueRoomByOrgVenueRoom Then
                    Me.ChangeTracker.OriginalValues.Remove("tblVenueRoomByOrgVenueRoom")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblVenueRoomByOrgVenueRoom", previousValue)
                End If

                If Me.tblVenueRoomByOrgVenueRoom IsNot Nothing AndAlso Not Me.tblVenueRoomByOrgVenueRoom.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblVenueRoomByOrgVenueRoom.StartTracking()
                End If
            End If
        End Sub


        ''' <summary>
        ''' Runs on each change to tblDiaryTeacherActivities. Added items get their tblDiaryVenue
        ''' set to this entry and, under tracking, start tracking and are recorded as additions;
        ''' removed items are recorded as removals. Items in NewItems or OldItems must be
        ''' tblDiaryTeacherActivity, or the For Each cast throws.
        ''' </summary>
        Private Sub FixuptblDiaryTeacherActivities(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newItem As tblDiaryTeacherActivity In e.NewItems
                    newItem.tblDiaryVenue = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                            ' A child joining a tracked entry is tracked too, so its own later
                            ' changes are recorded.
                            newItem.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeacherActivities", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblDiaryTeacherActivity In e.OldItems
                    ' A removed item's back-reference is cleared only if it still points here, so
                    ' an item already moved to another entry keeps its new parent.
                    If Object.ReferenceEquals(oldItem.tblDiaryVenue, Me) Then
                        oldItem.tblDiaryVenue = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeacherActivities", oldItem)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as FixuptblDiaryTeacherActivities, for tblDiaryUsers.
        ''' CreateCopy relies on it to point copied users at the copy.
        ''' </summary>
        Private Sub FixuptblDiaryUsers(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newItem As tblDiaryUser In e.NewItems
                    newItem.tblDiaryVenue = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                            newItem.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryUsers", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblDiaryUser In e.OldItems
                    ' Same guard: only a user still pointing at this entry loses its
                    ' back-reference.
                    If Object.ReferenceEquals(oldItem.tblDiaryVenue, Me) Then
                        oldItem.tblDiaryVenue = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryUsers", oldItem)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove handling as FixuptblDiaryTeacherActivities, for tblPupilAttendances.
        ''' CreateCopy relies on it to point copied attendances at the copy.
        ''' </summary>
        Private Sub FixuptblPupilAttendances(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newItem As tblPupilAttendance In e.NewItems
                    newItem.tblDiaryVenue = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                            newItem.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilAttendances", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblPupilAttendance In e.OldItems
                    ' Same guard: only an attendance still pointing at this entry loses its
                    ' back-reference.
                    If Object.ReferenceEquals(oldItem.tblDiaryVenue, Me) Then
                        oldItem.tblDiaryVenue = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilAttendances", oldItem)
                    End If
                Next
            End If
        End Sub

    End Class

End Namespace
