' A serializable, change-tracked record of one session: its numbers, start time, duration, room,
' task result, schedule, provision, activity plan and day of week, with Org counterparts for
' start, duration, room and day. Each property setter ignores a value equal to the current one by
' Object.Equals. Otherwise it hands the old value to the shared ObjectChangeTracker, stores the
' new one and calls OnPropertyChanged, which moves the tracker state to Modified and raises
' PropertyChanged. The tracker is created on first access and wired so that a move to Deleted runs
' ClearNavigationProperties. Clone and the deserialization hooks rely on DataContractSerializer
' and the same tracker property.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models

''' <summary>
''' IsReference makes DataContractSerializer write object identities, so one instance reached twice
''' in a graph comes back as one object and cycles can be serialized.
''' </summary>
<DataContract([IsReference]:=True)>
<Serializable> _
Public Class vwSession
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Interface Method"
    ''' <summary>
    ''' The key is the DiaryVenueId backing field, so changing DiaryVenueId changes the key this
    ''' object reports.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _diaryVenueId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' A new list is built on each call, so a caller may change the returned list without affecting
    ''' later calls. It holds eleven names; DayOfWeek, OrgDayOfWeek and the non-nullable fields are
    ''' not among them.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim List As New List(Of String)
        List.Add("VenueRoom")
        List.Add("VenueRoomDsc")
        List.Add("OrgVenueRoom")
        List.Add("OrgVenueRoomDsc")
        List.Add("DiaryVenueTaskResult")
        List.Add("DiaryVenueTaskResultDsc")
        List.Add("Schedule")
        List.Add("Provision")
        List.Add("ActivityPlan")
        List.Add("DayOfWeekNo")
        List.Add("OrgDayOfWeekNo")
        Return List
    End Function


    ''' <summary>
    ''' Whatever name is passed, the result is Nothing. Calling ToLower on a Nothing argument throws
    ''' NullReferenceException before the return.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim S As String = ForeignKeyPropertyName.ToLower
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Nothing is added and the result is False for every entity; a Nothing argument throws at
    ''' GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Like AddEntityToCollection, this removes nothing and returns False, and it throws on a
    ''' Nothing argument.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to an in-memory stream and reading it back as a new
    ''' vwSession. The ChangeTracker is a data member, so the copy carries the tracker's serialized
    ''' contents, and OnDeserializedMethod runs on the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New System.Runtime.Serialization.DataContractSerializer(GetType(vwSession))
        Using ms As New MemoryStream()
            ser.WriteObject(ms, Me)
            ' The stream is rewound after writing; reading from the end position would find no
            ' data and ReadObject would fail.
            ms.Position = 0
            Return DirectCast(ser.ReadObject(ms), vwSession)
        End Using
    End Function
#End Region
    Private _diaryVenueId As Guid
    <DataMember()>
    Public Property DiaryVenueId As Guid
        Get
            Return _diaryVenueId
        End Get
        Set(value As Guid)
            ' Object.Equals boxes both values, so the same pattern works for value types,
            ' nullables and strings. For example, a value of 3 set again to 3 records nothing and
            ' raises no event, while setting it to 4 records 3 as the original value first.
            If Not (Object.Equals(_diaryVenueId, value)) Then
                ' The old value has to be recorded before the assignment below overwrites the
                ' field. Reading ChangeTracker here creates the tracker if none exists yet.
                ChangeTracker.RecordOriginalValue("DiaryVenueId", _diaryVenueId)
                _diaryVenueId = value
                OnPropertyChanged("DiaryVenueId")
            End If
        End Set
    End Property

    Private _sessionNo As Short
    <DataMember()>
    Public Property SessionNo As Short
        Get
            Return _sessionNo
        End Get
        Set(value As Short)
            If Not (Object.Equals(_sessionNo, value)) Then
                ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
                _sessionNo = value
                OnPropertyChanged("SessionNo")
            End If
        End Set
    End Property

    Private _sessionMakeUpNo As Short
    <DataMember()>
    Public Property SessionMakeUpNo As Short
        Get
            Return _sessionMakeUpNo
        End Get
        Set(value As Short)
            If Not (Object.Equals(_sessionMakeUpNo, value)) Then
                ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)
                _sessionMakeUpNo = value
                OnPropertyChanged("SessionMakeUpNo")
            End If
        End Set
    End Property

    Private _extraSession As Boolean
    <DataMember()>
    Public Property ExtraSession As Boolean
        Get
            Return _extraSession
        End Get
        Set(value As Boolean)
            If Not (Object.Equals(_extraSession, value)) Then
                ChangeTracker.RecordOriginalValue("ExtraSession", _extraSession)
                _extraSession = value
                OnPropertyChanged("ExtraSession")
            End If
        End Set
    End Property

    Private _startDateTime As Date
    <DataMember()>
    Public Property StartDateTime As Date
        Get
            Return _startDateTime
        End Get
        Set(value As Date)
            If Not (Object.Equals(_startDateTime, value)) Then
                ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
                _startDateTime = value
                OnPropertyChanged("StartDateTime")
            End If
        End Set
    End Property

    Private _duration As Short
    <DataMember()>
    Public Property Duration As Short
        Get
            Return _duration
        End Get
        Set(value As Short)
            If Not (Object.Equals(_duration, value)) Then
                ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property

    Private _venueRoom As Nullable(Of Guid)
    <DataMember()>
    Public Property VenueRoom As Nullable(Of Guid)
        Get
            Return _venueRoom
        End Get
        Set(value As Nullable(Of Guid))
            ' For nullables, two Nothing values are equal here, so clearing an already empty room
            ' is a no-op. Going from Nothing to a Guid records Nothing as the original value.
            If Not (Object.Equals(_venueRoom, value)) Then
                ChangeTracker.RecordOriginalValue("VenueRoom", _venueRoom)
                _venueRoom = value
                OnPropertyChanged("VenueRoom")
            End If
        End Set
    End Property

    Private _venueRoomDsc As String
    <DataMember()>
    Public Property VenueRoomDsc As String
        Get
            Return _venueRoomDsc
        End Get
        Set(value As String)
            ' String comparison is ordinal and case-sensitive through String.Equals, so "Room A"
            ' and "room a" count as a change.
            If Not (Object.Equals(_venueRoomDsc, value)) Then
                ChangeTracker.RecordOriginalValue("VenueRoomDsc", _venueRoomDsc)
                _venueRoomDsc = value
                OnPropertyChanged("VenueRoomDsc")
            End If
        End Set
    End Property

    Private _modified As Boolean
    <DataMember()>
    Public Property Modified As Boolean
        Get
            Return _modified
        End Get
        Set(value As Boolean)
            If Not (Object.Equals(_modified, value)) Then
                ' Modified is an ordinary tracked data member. Setting it also goes through
                ' OnPropertyChanged and changes the tracker state; it is separate from the
                ' tracker's Modified state.
                ChangeTracker.RecordOriginalValue("Modified", _modified)
                _modified = value
                OnPropertyChanged("Modified")
            End If
        End Set
    End Property

    Private _orgStartDateTime As Date
    <DataMember()>
    Public Property OrgStartDateTime As Date
        Get
            Return _orgStartDateTime
        End Get
        Set(value As Date)
            If Not (Object.Equals(_orgStartDateTime, value)) Then
                ChangeTracker.RecordOriginalValue("OrgStartDateTime", _orgStartDateTime)
                _orgStartDateTime = value
                OnPropertyChanged("OrgStartDateTime")
            End If
        End Set
    End Property

    Private _orgDuration As Short
    <DataMember()>
    Public Property OrgDuration As Short
        Get
            Return _orgDuration
        End Get
        Set(value As Short)
            If Not (Object.Equals(_orgDuration, value)) Then
                ChangeTracker.RecordOriginalValue("OrgDuration", _orgDuration)
                _orgDuration = value
                OnPropertyChanged("OrgDuration")
            End If
        End Set
    End Property

    Private _orgVenueRoom As Nullable(Of Guid)
    <DataMember()>
    Public Property OrgVenueRoom As Nullable(Of Guid)
        Get
            Return _orgVenueRoom
        End Get
        Set(value As Nullable(Of Guid))
            If Not (Object.Equals(_orgVenueRoom, value)) Then
                ChangeTracker.RecordOriginalValue("OrgVenueRoom", _orgVenueRoom)
                _orgVenueRoom = value
                OnPropertyChanged("OrgVenueRoom")
            End If
        End Set
    End Property

    Private _orgVenueRoomDsc As String
    <DataMember()>
    Public Property OrgVenueRoomDsc As String
        Get
            Return _orgVenueRoomDsc
        End Get
        Set(value As String)
            If Not (Object.Equals(_orgVenueRoomDsc, value)) Then
                ChangeTracker.RecordOriginalValue("OrgVenueRoomDsc", _orgVenueRoomDsc)
                _orgVenueRoomDsc = value
                OnPropertyChanged("OrgVenueRoomDsc")
            End If
        End Set
    End Property

    Private _diaryVenueTaskResult As Nullable(Of Guid)
    <DataMember()>
    Public Property DiaryVenueTaskResult As Nullable(Of Guid)
        Get
            Return _diaryVenueTaskResult
        End Get
        Set(value As Nullable(Of Guid))
            If Not (Object.Equals(_diaryVenueTaskResult, value)) Then
                ChangeTracker.RecordOriginalValue("DiaryVenueTaskResult", _diaryVenueTaskResult)
                _diaryVenueTaskResult = value
                OnPropertyChanged("DiaryVenueTaskResult")
            End If
        End Set
    End Property

    Private _diaryVenueTaskResultDsc As String
    <DataMember()>
    Public Property DiaryVenueTaskResultDsc As String
        Get
            Return _diaryVenueTaskResultDsc
        End Get
        Set(value As String)
            If Not (Object.Equals(_diaryVenueTaskResultDsc, value)) Then
                ChangeTracker.RecordOriginalValue("DiaryVenueTaskResultDsc", _diaryVenueTaskResultDsc)
                _diaryVenueTaskResultDsc = value
                OnPropertyChanged("DiaryVenueTaskResultDsc")
            End If
        End Set
    End Property

    Private _schedule As Nullable(Of Guid)
    <DataMember()>
    Public Property Schedule As Nullable(Of Guid)
        Get
            Return _schedule
        End Get
        Set(value As Nullable(Of Guid))
            If Not (Object.Equals(_schedule, value)) Then
                ChangeTracker.RecordOriginalValue("Schedule", _schedule)
                _schedule = value
                OnPropertyChanged("Schedule")
            End If
        End Set
    End Property

    Private _provision As Nullable(Of Guid)
    <DataMember()>
    Public Property Provision As Nullable(Of Guid)
        Get
            Return _provision
        End Get
        Set(value As Nullable(Of Guid))
            If Not (Object.Equals(_provision, value)) Then
                ChangeTracker.RecordOriginalValue("Provision", _provision)
                _provision = value
                OnPropertyChanged("Provision")
            End If
        End Set
    End Property

    Private _activityPlan As Nullable(Of Guid)
    <DataMember()>
    Public Property ActivityPlan As Nullable(Of Guid)
        Get
            Return _activityPlan
        End Get
        Set(value As Nullable(Of Guid))
            If Not (Object.Equals(_activityPlan, value)) Then
                ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                _activityPlan = value
                OnPropertyChanged("ActivityPlan")
            End If
        End Set
    End Property

    Private _dayOfWeekNo As Nullable(Of Integer)
    <DataMember()>
    Public Property DayOfWeekNo As Nullable(Of Integer)
        Get
            Return _dayOfWeekNo
        End Get
        Set(value As Nullable(Of Integer))
            If Not (Object.Equals(_dayOfWeekNo, value)) Then
                ChangeTracker.RecordOriginalValue("DayOfWeekNo", _dayOfWeekNo)
                _dayOfWeekNo = value
                OnPropertyChanged("DayOfWeekNo")
            End If
        End Set
    End Property

    Private _dayOfWeek As String
    <DataMember()>
    Public Property DayOfWeek As String
        Get
            Return _dayOfWeek
        End Get
        Set(value As String)
            If Not (Object.Equals(_dayOfWeek, value)) Then
                ChangeTracker.RecordOriginalValue("DayOfWeek", _dayOfWeek)
                _dayOfWeek = value
                OnPropertyChanged("DayOfWeek")
            End If
        End Set
    End Property

    Private _orgDayOfWeekNo As Nullable(Of Integer)
    <DataMember()>
    Public Property OrgDayOfWeekNo As Nullable(Of Integer)
        Get
            Return _orgDayOfWeekNo
        End Get
        Set(value As Nullable(Of Integer))
            If Not (Object.Equals(_orgDayOfWeekNo, value)) Then
                ChangeTracker.RecordOriginalValue("OrgDayOfWeekNo", _orgDayOfWeekNo)
                _orgDayOfWeekNo = value
                OnPropertyChanged("OrgDayOfWeekNo")
            End If
        End Set
    End Property

    Private _orgDayOfWeek As String
    <DataMember()>
    Public Property OrgDayOfWeek As String
        Get
            Return _orgDayOfWeek
        End Get
        Set(value As String)
            If Not (Object.Equals(_orgDayOfWeek, value)) Then
                ChangeTracker.RecordOriginalValue("OrgDayOfWeek", _orgDayOfWeek)
                _orgDayOfWeek = value
                OnPropertyChanged("OrgDayOfWeek")
            End If
        End Set
    End Property


    ''' <summary>
    ''' The event is private, so outside code can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' An Added or Deleted object keeps its state, so editing a new or deleted record does not turn
    ''' it into Modified. Any other state becomes Modified before listeners are told, so a handler
    ''' reading the state already sees the change.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' Raises the notification without touching the tracker state, so navigation changes do not by
    ''' themselves mark the object Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' NonSerialized keeps the field out of binary serialization of this Serializable class.
    ''' DataContractSerializer still carries the tracker through the DataMember property below.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazy creation means the getter never returns Nothing. Each new tracker is subscribed
            ' once, here or in the setter.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is detached from the outgoing tracker first. Otherwise a state change on
            ' the old tracker would still reach this object and could clear its navigation
            ' properties.
            If (Not (_changeTracker Is Nothing)) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' Assigning Nothing leaves no handler attached. The next read of ChangeTracker then
            ' creates a fresh tracker.
            _changeTracker = value
            If (Not (_changeTracker Is Nothing)) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property


    ''' <summary>
    ''' Runs before the state actually changes, so navigation properties are cleared as the object
    ''' becomes Deleted. Other new states are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As [Object], e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Only the two serialization hooks below can change this flag. Derived classes can read it to
    ''' tell deserialization apart from ordinary edits.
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
    ''' The serializer calls this before any data member is set, so the flag is already True while
    ''' the property setters run during deserialization.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are set. It clears the flag and turns tracking on, whatever the
    ''' serialized tracker held.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' The base version does nothing. A derived class overrides it to drop its navigation
    ''' references when the object moves to Deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub
End Class
End Namespace
