' Holds one teacher activity row as a self-tracking entity that can be serialized with
' DataContract and records its own edits. Each scalar setter compares the new value with the
' stored one, saves the old value in the shared ObjectChangeTracker and raises PropertyChanged,
' which also moves the tracker to Modified. The venue, task result and contract line detail links
' are kept in step with their Guid keys by the Fixup methods, which also maintain the parent's
' inverse collection. The breaks collection is kept in step by its CollectionChanged handler.
' While IsDeserializing is set, all of this fixup is suspended, and tracking is switched on once
' deserialization finishes.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference lets the serializer write each object once and preserve identity, so the cycles
''' between this activity, its parents and its breaks round-trip. The KnownType entries admit the
''' related entity types that appear in the graph.
''' </summary>
<Serializable(), DataContract(IsReference:=True), KnownType(GetType(tblDiaryVenue)), KnownType(GetType(tblTaskResult)), KnownType(GetType(tblTeacherContractLineDetail)), KnownType(GetType(tblDiaryTeacherActivityBreak))>
Public Class tblDiaryTeacherActivity
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment here except the ID stores the type's default value, which the field already
    ''' holds, so the equality check in those setters skips them: nothing is recorded and no event
    ''' is raised. Only the fresh Guid passes through a setter body. OrgDuration and
    ''' OrgStartDateTime simply keep their defaults.
    ''' </summary>
    Public Sub New()
        DiaryTeacherActivityID = Guid.NewGuid()
        StartDateTime = Date.MinValue
        EndDateTime = Date.MinValue
        Duration = 0
        TravelTime = 0
        TravelMileage = 0
        TeacherContractLineDetail = Nothing
        TaskResult = Nothing
        Confirmed = Date.MinValue
        PayAuthorizedBy = Nothing
        PayAuthorizedDate = Nothing
        PayClaimProcessed = Nothing
        SessionNo = 0
        SessionMakeUpNo = 0
        Modified = False
    End Sub

#Region "Primitive Properties"

    <DataMember()>
    Public Overloads Property DiaryTeacherActivityID As Guid
        Get
            Return _diaryTeacherActivityID
        End Get
        Set(value As Guid)
            ' Assigning the same key again is a no-op and never throws. A different key is refused
            ' only while tracking is on and the entity is not Added, so a new or untracked
            ' activity can still be re-keyed.
            If (Not Object.Equals(_diaryTeacherActivityID, value)) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'DiaryTeacherActivityID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _diaryTeacherActivityID = value
                OnPropertyChanged("DiaryTeacherActivityID")
            End If
        End Set
    End Property
    Private _diaryTeacherActivityID As Guid
    <DataMember()>
    Public Overloads Property StartDateTime As Date
        Get
            Return _startDateTime
        End Get
        Set(value As Date)
            If (Not Object.Equals(_startDateTime, value)) Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker holds the value the property had before this edit.
                ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
                _startDateTime = value
                OnPropertyChanged("StartDateTime")
            End If
        End Set
    End Property
    Private _startDateTime As Date
    <DataMember()>
    Public Overloads Property EndDateTime As Date
        Get
            Return _endDateTime
        End Get
        Set(value As Date)
            If (Not Object.Equals(_endDateTime, value)) Then
                ChangeTracker.RecordOriginalValue("EndDateTime", _endDateTime)
                _endDateTime = value
                OnPropertyChanged("EndDateTime")
            End If
        End Set
    End Property
    Private _endDateTime As Date
    <DataMember()>
    Public Overloads Property Duration As Short
        Get
            Return _duration
        End Get
        Set(value As Short)
            If (Not Object.Equals(_duration, value)) Then
                ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property
    Private _duration As Short
    <DataMember()>
    Public Overloads Property TravelTime As Short
        Get
            Return _travelTime
        End Get
        Set(value As Short)
            If (Not Object.Equals(_travelTime, value)) Then
                ChangeTracker.RecordOriginalValue("TravelTime", _travelTime)
                _travelTime = value
                OnPropertyChanged("TravelTime")
            End If
        End Set
    End Property
    Private _travelTime As Short
    <DataMember()>
    Public Overloads Property TravelMileage As Single
        Get
            Return _travelMileage
        End Get
        Set(value As Single)
            If (Not Object.Equals(_travelMileage, value)) Then
                ChangeTracker.RecordOriginalValue("TravelMileage", _travelMileage)
                _travelMileage = value
                OnPropertyChanged("TravelMileage")
            End If
        End Set
    End Property
    Private _travelMileage As Single
    <DataMember()>
    Public Overloads Property TeacherContractLineDetail As Guid
        Get
            Return _teacherContractLineDetail
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_teacherContractLineDetail, value)) Then
                ChangeTracker.RecordOriginalValue("TeacherContractLineDetail", _teacherContractLineDetail)
                ' If the loaded contract line detail carries a different key, the link is dropped
                ' so the object and the Guid cannot disagree. Clearing it runs the fixup, which
                ' removes this activity from that detail's collection. This is skipped during
                ' deserialization, where members arrive in serializer order and the links are
                ' restored as they stand.
                If (Not IsDeserializing) Then
                    If (Me.tblTeacherContractLineDetail IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacherContractLineDetail.TeacherContractLineDetail, value)) Then
                        Me.tblTeacherContractLineDetail = Nothing
                    End If
                End If
                _teacherContractLineDetail = value
                OnPropertyChanged("TeacherContractLineDetail")
            End If
        End Set
    End Property
    Private _teacherContractLineDetail As Guid
    <DataMember()>
    Public Overloads Property TaskResult As Nullable(Of Guid)
        Get
            Return _taskResult
        End Get
        Set(value As Nullable(Of Guid))
            ' Object.Equals boxes both Nullable values, and an empty Nullable boxes to Nothing, so
            ' Nothing compared with Nothing counts as equal and is skipped.
            If (Not Object.Equals(_taskResult, value)) Then
                ChangeTracker.RecordOriginalValue("TaskResult", _taskResult)
                If (Not IsDeserializing) Then
                    ' Trace for a loaded task result whose key differs from the new value X.
                    ' Clearing tblTaskResult runs FixuptblTaskResult with skipKeys False, which
                    ' sets TaskResult to Nothing through this same setter. That nested call finds
                    ' no navigation and stores Nothing. Back in this call, _taskResult becomes X,
                    ' so PropertyChanged for TaskResult fires twice.
                    If (Me.tblTaskResult IsNot Nothing AndAlso Not Object.Equals(Me.tblTaskResult.TaskResult, value)) Then
                        Me.tblTaskResult = Nothing
                    End If
                End If
                _taskResult = value
                OnPropertyChanged("TaskResult")
            End If
        End Set
    End Property
    Private _taskResult As Nullable(Of Guid)
    <DataMember()>
    Public Overloads Property Modified As Boolean
        Get
            Return _modified
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_modified, value)) Then
                ChangeTracker.RecordOriginalValue("Modified", _modified)
                _modified = value
                OnPropertyChanged("Modified")
            End If
        End Set
    End Property
    Private _modified As Boolean
    <DataMember()>
    Public Overloads Property Confirmed As Date
        Get
            Return _confirmed
        End Get
        Set(value As Date)
            If (Not Object.Equals(_confirmed, value)) Then
                ChangeTracker.RecordOriginalValue("Confirmed", _confirmed)
                _confirmed = value
                OnPropertyChanged("Confirmed")
            End If
        End Set
    End Property
    Private _confirmed As Date
    <DataMember()>
    Public Overloads Property PayAuthorizedBy As Guid
        Get
            Return _payAuthorizedBy
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_payAuthorizedBy, value)) Then
                ChangeTracker.RecordOriginalValue("PayAuthorizedBy", _payAuthorizedBy)
                _payAuthorizedBy = value
                OnPropertyChanged("PayAuthorizedBy")
            End If
        End Set
    End Property
    Private _payAuthorizedBy As Guid
    <DataMember()>
    Public Overloads Property PayAuthorizedDate As Nullable(Of Date)
        Get
            Return _payAuthorizedDate
        End Get
        Set(value As Nullable(Of Date))
            If (Not Object.Equals(_payAuthorizedDate, value)) Then
                ChangeTracker.RecordOriginalValue("PayAuthorizedDate", _payAuthorizedDate)
                _payAuthorizedDate = value
                OnPropertyChanged("PayAuthorizedDate")
            End If
        End Set
    End Property
    Private _payAuthorizedDate As Nullable(Of Date)
    <DataMember()>
    Public Overloads Property PayClaimProcessed As Nullable(Of Date)
        Get
            Return _payClaimProcessed
        End Get
        Set(value As Nullable(Of Date))
            If (Not Object.Equals(_payClaimProcessed, value)) Then
                ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)
                _payClaimProcessed = value
                OnPropertyChanged("PayClaimProcessed")
            End If
        End Set
    End Property
    Private _payClaimProcessed As Nullable(Of Date)
    <DataMember()>
    Public Overloads Property SessionNo As Short
        Get
            Return _sessionNo
        End Get
        Set(value As Short)
            If (Not Object.Equals(_sessionNo, value)) Then
                ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
                _sessionNo = value
                OnPropertyChanged("SessionNo")
            End If
        End Set
    End Property
    Private _sessionNo As Short
    <DataMember()>
    Public Overloads Property SessionMakeUpNo As Short
        Get
            Return _sessionMakeUpNo
        End Get
        Set(value As Short)
            If (Not Object.Equals(_sessionMakeUpNo, value)) Then
                ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)
                _sessionMakeUpNo = value
                OnPropertyChanged("SessionMakeUpNo")
            End If
        End Set
    End Property
    Private _sessionMakeUpNo As Short
    <DataMember()>
    Public Overloads Property OrgDuration As Short
        Get
            Return _orgDuration
        End Get
        Set(value As Short)
            If (Not Object.Equals(_orgDuration, value)) Then
                ChangeTracker.RecordOriginalValue("OrgDuration", _orgDuration)
                _orgDuration = value
                OnPropertyChanged("OrgDuration")
            End If
        End Set
    End Property
    Private _orgDuration As Short
    <DataMember()>
    Public Overloads Property OrgStartDateTime As Nullable(Of Date)
        Get
            Return _orgStartDateTime
        End Get
        Set(value As Nullable(Of Date))
            If (Not Object.Equals(_orgStartDateTime, value)) Then
                ChangeTracker.RecordOriginalValue("OrgStartDateTime", _orgStartDateTime)
                _orgStartDateTime = value
                OnPropertyChanged("OrgStartDateTime")
            End If
        End Set
    End Property
    Private _orgStartDateTime As Nullable(Of Date)
    <DataMember()>
    Public Overloads Property DiaryVenueId As Guid
        Get
            Return _diaryVenueId
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_diaryVenueId, value)) Then
                ChangeTracker.RecordOriginalValue("DiaryVenueId", _diaryVenueId)
                If (Not IsDeserializing) Then
                    ' This works like the contract line check. Clearing the venue here leaves
                    ' DiaryVenueId untouched, because the venue fixup copies a key only when a
                    ' venue is present.
                    If (Me.tblDiaryVenue IsNot Nothing AndAlso Not Object.Equals(Me.tblDiaryVenue.DiaryVenueId, value)) Then
                        Me.tblDiaryVenue = Nothing
                    End If
                End If
                _diaryVenueId = value
                OnPropertyChanged("DiaryVenueId")
            End If
        End Set
    End Property
    Private _diaryVenueId As Guid

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Overloads Property tblDiaryVenue As tblDiaryVenue
        Get
            Return _tblDiaryVenue
        End Get
        Set(value As tblDiaryVenue)
            ' Navigation setters compare references, so assigning a different instance with the
            ' same key still runs the fixup and rewires the collections.
            If (Not ReferenceEquals(_tblDiaryVenue, value)) Then
                ' The outgoing parent is kept so the fixup can take this activity out of that
                ' parent's collection.
                Dim previousValue As tblDiaryVenue = _tblDiaryVenue
                _tblDiaryVenue = value
                FixuptblDiaryVenue(previousValue)
                ' The event is raised without touching the tracker state. Any key the fixup copied
                ' has already marked the entity Modified through its scalar setter.
                OnNavigationPropertyChanged("tblDiaryVenue")
            End If
        End Set
    End Property
    Private _tblDiaryVenue As tblDiaryVenue
    <DataMember()>
    Public Overloads Property tblTaskResult As tblTaskResult
        Get
            Return _tblTaskResult
        End Get
        Set(value As tblTaskResult)
            If (Not ReferenceEquals(_tblTaskResult, value)) Then
                Dim previousValue As tblTaskResult = _tblTaskResult
                _tblTaskResult = value
                FixuptblTaskResult(previousValue)
                OnNavigationPropertyChanged("tblTaskResult")
            End If
        End Set
    End Property
    Private _tblTaskResult As tblTaskResult
    <DataMember()>
    Public Overloads Property tblTeacherContractLineDetail As tblTeacherContractLineDetail
        Get
            Return _tblTeacherContractLineDetail
        End Get
        Set(value As tblTeacherContractLineDetail)
            If (Not ReferenceEquals(_tblTeacherContractLineDetail, value)) Then
                Dim previousValue As tblTeacherContractLineDetail = _tblTeacherContractLineDetail
                _tblTeacherContractLineDetail = value
                FixuptblTeacherContractLineDetail(previousValue)
                OnNavigationPropertyChanged("tblTeacherContractLineDetail")
            End If
        End Set
    End Property
    Private _tblTeacherContractLineDetail As tblTeacherContractLineDetail
    <DataMember()>
    Public Overloads Property tblDiaryTeacherActivityBreaks As TrackableCollection(Of tblDiaryTeacherActivityBreak)
        Get
            ' The getter never returns Nothing. The first read creates the collection and attaches
            ' the fixup handler, so adds and removes made through this property always update the
            ' back-references.
            If _tblDiaryTeacherActivityBreaks Is Nothing Then
                _tblDiaryTeacherActivityBreaks = New TrackableCollection(Of tblDiaryTeacherActivityBreak)()
                AddHandler _tblDiaryTeacherActivityBreaks.CollectionChanged, AddressOf FixuptblDiaryTeacherActivityBreaks
            End If
            Return _tblDiaryTeacherActivityBreaks
        End Get
        Set(value As TrackableCollection(Of tblDiaryTeacherActivityBreak))
            If Not Object.ReferenceEquals(_tblDiaryTeacherActivityBreaks, value) Then
                ' A replacement is allowed only when tracking is off. Swapping the instance raises
                ' no CollectionChanged, so none of its items would be recorded as added or
                ' removed.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is moved from the old collection to the new one, so only the current
                ' collection drives fixup for this entity.
                If _tblDiaryTeacherActivityBreaks IsNot Nothing Then
                    RemoveHandler _tblDiaryTeacherActivityBreaks.CollectionChanged, AddressOf FixuptblDiaryTeacherActivityBreaks
                End If
                _tblDiaryTeacherActivityBreaks = value
                If _tblDiaryTeacherActivityBreaks IsNot Nothing Then
                    AddHandler _tblDiaryTeacherActivityBreaks.CollectionChanged, AddressOf FixuptblDiaryTeacherActivityBreaks
                End If
                OnNavigationPropertyChanged("tblDiaryTeacherActivityBreaks")
            End If
        End Set
    End Property
    Private _tblDiaryTeacherActivityBreaks As TrackableCollection(Of tblDiaryTeacherActivityBreak)

#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are left as they are, so any property edit on a new or deleted entity
        ' leaves its pending insert or delete state in place.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners. Their effect on state comes through the key
    ''' properties the fixups assign.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and exposed only through INotifyPropertyChanged, so listeners subscribe
    ''' via that interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first use, so every setter can reach ChangeTracker without
            ' a null check, and the Deleted handler is wired at that moment.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The state handler moves with the tracker. This also covers the tracker assigned by
            ' DataContract deserialization through this property, since the field itself is
            ' skipped by binary serialization.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' When the entity is about to become Deleted, every link is cut. The parents drop it from
        ' their collections, and the breaks collection is emptied.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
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
        ' This flag stops the key setters from clearing navigation and makes every Fixup method
        ' return early while the serializer fills members.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' A deserialized activity, and so any Clone result, records edits at once. From then on,
        ' changing its key throws unless its state is Added.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its navigation setter, so the matching fixup detaches this
    ''' activity from that parent. The breaks collection is emptied through its own Clear.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDiaryVenue = Nothing
        Me.tblTaskResult = Nothing
        Me.tblTeacherContractLineDetail = Nothing
        tblDiaryTeacherActivityBreaks.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblDiaryVenue(previousValue As tblDiaryVenue)
        If IsDeserializing Then
            Return
        End If

        ' The Contains check means a previous parent that no longer lists this activity is left
        ' alone.
        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeacherActivities.Contains(Me) Then
            previousValue.tblDiaryTeacherActivities.Remove(Me)
        End If

        If Me.tblDiaryVenue IsNot Nothing Then
            ' The Contains check keeps this activity from appearing twice in the venue's
            ' collection when both ends are wired in the same operation.
            If Not Me.tblDiaryVenue.tblDiaryTeacherActivities.Contains(Me) Then
                Me.tblDiaryVenue.tblDiaryTeacherActivities.Add(Me)
            End If
            ' By this point the navigation already points at this venue with the same key, so the
            ' DiaryVenueId setter keeps the link and only stores the Guid.
            DiaryVenueId = Me.tblDiaryVenue.DiaryVenueId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the relation returns to the reference recorded as original, the entry is removed
            ' and the relation no longer counts as changed. Example: changing venue A to B records
            ' A, and changing it back to A then deletes that record. Otherwise the outgoing value
            ' is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblDiaryVenue") AndAlso ChangeTracker.OriginalValues("tblDiaryVenue") Is Me.tblDiaryVenue Then
                ChangeTracker.OriginalValues.Remove("tblDiaryVenue")
            Else
                ChangeTracker.RecordOriginalValue("tblDiaryVenue", previousValue)
            End If
            ' A venue attached to a tracked activity starts tracking too, so edits across the
            ' linked graph are recorded consistently.
            If Me.tblDiaryVenue IsNot Nothing AndAlso Not Me.tblDiaryVenue.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDiaryVenue.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every call in this class passes the default skipKeys False. Clearing the task result
    ''' therefore also sets TaskResult to Nothing, unlike the venue and contract line fixups, which
    ''' leave their Guid as it was.
    ''' </summary>
    Private Sub FixuptblTaskResult(previousValue As tblTaskResult, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeacherActivities.Contains(Me) Then
            previousValue.tblDiaryTeacherActivities.Remove(Me)
        End If

        If Me.tblTaskResult IsNot Nothing Then
            If Not Me.tblTaskResult.tblDiaryTeacherActivities.Contains(Me) Then
                Me.tblTaskResult.tblDiaryTeacherActivities.Add(Me)
            End If
            TaskResult = Me.tblTaskResult.TaskResult
        ElseIf Not skipKeys Then
            TaskResult = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTaskResult") AndAlso ChangeTracker.OriginalValues("tblTaskResult") Is Me.tblTaskResult Then
                ChangeTracker.OriginalValues.Remove("tblTaskResult")
            Else
                ChangeTracker.RecordOriginalValue("tblTaskResult", previousValue)
            End If
            If Me.tblTaskResult IsNot Nothing AndAlso Not Me.tblTaskResult.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblTaskResult.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This follows the venue fixup. Detaching leaves the TeacherContractLineDetail Guid unchanged,
    ''' and attaching copies the detail's key into it.
    ''' </summary>
    Private Sub FixuptblTeacherContractLineDetail(previousValue As tblTeacherContractLineDetail)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeacherActivities.Contains(Me) Then
            previousValue.tblDiaryTeacherActivities.Remove(Me)
        End If

        If Me.tblTeacherContractLineDetail IsNot Nothing Then
            If Not Me.tblTeacherContractLineDetail.tblDiaryTeacherActivities.Contains(Me) Then
                Me.tblTeacherContractLineDetail.tblDiaryTeacherActivities.Add(Me)
            End If
            TeacherContractLineDetail = Me.tblTeacherContractLineDetail.TeacherContractLineDetail
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' This applies the same revert rule as the venue: returning to the originally recorded
            ' detail deletes its entry, and any other change records the outgoing detail.
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacherContractLineDetail") AndAlso ChangeTracker.OriginalValues("tblTeacherContractLineDetail") Is Me.tblTeacherContractLineDetail Then
                ChangeTracker.OriginalValues.Remove("tblTeacherContractLineDetail")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacherContractLineDetail", previousValue)
            End If
            If Me.tblTeacherContractLineDetail IsNot Nothing AndAlso Not Me.tblTeacherContractLineDetail.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblTeacherContractLineDetail.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler runs for every add or remove on the breaks collection except during
    ''' deserialization, where the serialized back-references are kept as read.
    ''' </summary>
    Private Sub FixuptblDiaryTeacherActivityBreaks(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryTeacherActivityBreak In e.NewItems
                ' Assigning the back-reference makes this activity the break's parent, so the
                ' break's own fixup can update its side of the link.
                item.tblDiaryTeacherActivity = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Tracking is started on the break before its addition is recorded, so the
                    ' break records its own later edits as well.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeacherActivityBreaks", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryTeacherActivityBreak In e.OldItems
                ' The back-reference is cleared only if it still points here, so a break already
                ' moved to another activity keeps its new parent.
                If ReferenceEquals(item.tblDiaryTeacherActivity, Me) Then
                    item.tblDiaryTeacherActivity = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Removals are recorded only while tracking is on. Edits made before tracking
                    ' starts leave no trace in the tracker.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeacherActivityBreaks", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "IEntityWithKey"

    ''' <summary>
    ''' This reads the field directly, so it returns the current key without any tracker access.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _diaryTeacherActivityID
    End Function

#End Region

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' Every instance returns the same fixed label, so it names the entity kind rather than a
        ' single row.
        Return "Diary Teacher Activity"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new list is built on each call with the seventeen scalar properties. The key and all
        ' navigation properties are left out.
        Dim list As New List(Of String)
        list.Add("StartDateTime")
        list.Add("EndDateTime")
        list.Add("Duration")
        list.Add("TravelTime")
        list.Add("TravelMileage")
        list.Add("TeacherContractLineDetail")
        list.Add("TaskResult")
        list.Add("Modified")
        list.Add("Confirmed")
        list.Add("PayAuthorizedBy")
        list.Add("PayAuthorizedDate")
        list.Add("PayClaimProcessed")
        list.Add("SessionNo")
        list.Add("SessionMakeUpNo")
        list.Add("OrgDuration")
        list.Add("OrgStartDateTime")
        list.Add("DiaryVenueId")
        Return list
    End Function

#Region "Foreign Keys"
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' Matching is done on the lowercased name, so callers may use any casing. A name outside
        ' the three keys returns Nothing, and a Nothing name throws before any match is tried.
        Select Case ForeignKeyPropertyName.ToLower
            Case "diaryvenueid"
                Return GetType(tblDiaryVenue)
            Case "taskresult"
                Return GetType(tblTaskResult)
            Case "teachercontractlinedetail"
                Return GetType(tblTeacherContractLineDetail)
        End Select

        Return Nothing
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDiaryTeacherActivities"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        ' The Is comparison needs the exact runtime type. A subclass of the break type, or any
        ' other entity, returns False and leaves the collection unchanged.
        If (entityType Is GetType(tblDiaryTeacherActivityBreak)) Then
            Me.tblDiaryTeacherActivityBreaks.Add(CType(Entity, tblDiaryTeacherActivityBreak))
            Return True
        End If
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If (entityType Is GetType(tblDiaryTeacherActivityBreak)) Then
            ' True is returned whenever the type matches, even if the break was not in the
            ' collection, because the result of Remove is ignored.
            Me.tblDiaryTeacherActivityBreaks.Remove(CType(Entity, tblDiaryTeacherActivityBreak))
            Return True
        End If
        Return False
    End Function
#End Region

#Region "ICloneable"
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' A DataContractSerializer round trip produces a deep copy of everything reachable through
        ' DataMember properties, including the linked parents, the breaks and the tracker.
        ' OnDeserialized runs on the copy, so it comes back with tracking enabled, and fixup stays
        ' suspended while it is read.
        Dim DTO As New Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblDiaryTeacherActivity))
        Using ms As New IO.MemoryStream
            DTO.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(DTO.ReadObject(ms), Tortenix.DataObject.Models.tblDiaryTeacherActivity)
        End Using
    End Function

#End Region

End Class
End Namespace
