' Models a meeting record with a title, a start time, a duration in minutes and a location. It is
' tied to one school by a Guid key and an optional tblSchool reference, and it owns a trackable
' collection of attendee records. Scalar setters record old values and mark the object Modified.
' Setting the school reference runs FixuptblSchool, which moves the meeting between schools'
' tblGovMeetings and copies SchoolID. Changes to the attendee collection reach
' FixuptblGovMeetingAttendees through CollectionChanged, which points each attendee back at this
' meeting and logs the addition or removal. IsDeserializing turns that wiring off while a
' serializer fills fields, and tracking starts once deserialization ends.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject


Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblGovMeetingAttendee))>
<KnownType(GetType(tblSchool))>
Public Class tblGovMeeting
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Plain auto-property: it is serialized, but it is not tracked, raises no change event and is
    ''' absent from GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property SchoolName As String

    Private _govMeeting As Guid
    Private _schoolID As Guid
    Private _title As String
    Private _startDateTime As Date
    ''' <summary>
    ''' Minutes; EndDateTime and DurationString both read it that way.
    ''' </summary>
    Private _duration As Short
    Private _location As String
    ''' <summary>
    ''' Created on first read with its CollectionChanged event wired to FixuptblGovMeetingAttendees.
    ''' </summary>
    Private _tblGovMeetingAttendees As TrackableCollection(Of tblGovMeetingAttendee)
    Private _tblSchool As tblSchool
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Defaults to a 60-minute meeting at 09:00 today, with empty strings rather than Nothing for
    ''' Title and Location. The first setter call creates the change tracker.
    ''' </summary>
    Public Sub New()
        Me.Duration = 60
        Me.GovMeeting = Guid.NewGuid()
        Me.Location = ""
        Me.SchoolID = New System.Guid()
        Dim startTime As DateTime = Now.Date().AddHours(9)
        Me.StartDateTime = startTime
        Me.Title = ""
    End Sub

    ''' <summary>
    ''' Computed on every read and not stored: a 09:00 start with Duration 60 ends at 10:00. It
    ''' raises no change event when StartDateTime or Duration changes.
    ''' </summary>
    Public ReadOnly Property EndDateTime() As DateTime
        Get
            Return Me.StartDateTime.AddMinutes(Me.Duration)
        End Get
    End Property

    ''' <summary>
    ''' Integer division gives the hours and Mod gives the minutes, so 90 gives "01:30" and 0 gives
    ''' "00:00". Hours above 99 widen the field, so 6000 gives "100:00". A negative duration gives
    ''' "".
    ''' </summary>
    Public ReadOnly Property DurationString() As String
        Get
            If (Me.Duration >= 0) Then
                Return String.Format("{0}:{1}", Format((Me.Duration \ 60), "00"), Format((Me.Duration Mod 60), "00"))
            End If
            Return ""
        End Get
    End Property

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._govMeeting
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Gov Meeting"
    End Function

    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As System.Collections.Generic.List(Of String) = New List(Of String)
        properties.Add("SchoolID")
        properties.Add("Title")
        properties.Add("StartDateTime")
        properties.Add("Duration")
        properties.Add("Location")
        Return properties
    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "schoolid"
                Return GetType(tblSchool)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovMeetings"
    End Function

    ''' <summary>
    ''' Only the exact tblGovMeetingAttendee type is accepted, because GetType is compared with Is.
    ''' The add goes through the collection, so the fixup handler links the attendee back to this
    ''' meeting.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType Is GetType(tblGovMeetingAttendee) Then
            Me.tblGovMeetingAttendees.Add(CType(Entity, tblGovMeetingAttendee))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True for any tblGovMeetingAttendee, even one that was not in the collection, because
    ''' the result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType Is GetType(tblGovMeetingAttendee) Then
            Me.tblGovMeetingAttendees.Remove(CType(Entity, tblGovMeetingAttendee))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same in-memory DataContract round trip as the other tracked models. The school and the
    ''' attendees are copied along, and the copy comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(tblGovMeeting))
        Using stream As System.IO.MemoryStream = New System.IO.MemoryStream
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblGovMeeting)
        End Using
    End Function

    <DataMember()>
    Public Property GovMeeting As Guid
        Get
            Return _govMeeting
        End Get
        Set(value As Guid)
            ' The key can be changed only while tracking is off or the object is Added; otherwise
            ' it throws, and no original value is recorded.
            If Not Object.Equals(_govMeeting, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'GovMeeting' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._govMeeting = value
                Me.OnPropertyChanged("GovMeeting")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SchoolID As Guid
        Get
            Return _schoolID
        End Get
        Set(value As Guid)
            ' Records the old Guid, then drops a loaded school whose key no longer matches, which
            ' removes this meeting from that school's tblGovMeetings. While deserializing, the
            ' reference is left alone because it may be filled in either order relative to this
            ' Guid.
            If Not Object.Equals(_schoolID, value) Then
                Me.ChangeTracker.RecordOriginalValue("SchoolID", Me._schoolID)
                If Not Me.IsDeserializing Then
                    If (Not Me.tblSchool Is Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value)) Then
                        Me.tblSchool = Nothing
                    End If
                End If
                Me._schoolID = value
                Me.OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            ' String.Equals compares text, so assigning the same title does not mark the object
            ' Modified.
            If Not Object.Equals(_title, value) Then
                Me.ChangeTracker.RecordOriginalValue("Title", Me._title)
                Me._title = value
                Me.OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property StartDateTime As Date
        Get
            Return _startDateTime
        End Get
        Set(value As Date)
            If Not Object.Equals(_startDateTime, value) Then
                Me.ChangeTracker.RecordOriginalValue("StartDateTime", Me._startDateTime)
                Me._startDateTime = value
                Me.OnPropertyChanged("StartDateTime")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Duration As Short
        Get
            Return _duration
        End Get
        Set(value As Short)
            ' Boxed Short values are compared, so writing the value already held records nothing.
            If Not Object.Equals(_duration, value) Then
                Me.ChangeTracker.RecordOriginalValue("Duration", Me._duration)
                Me._duration = value
                Me.OnPropertyChanged("Duration")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Location As String
        Get
            Return _location
        End Get
        Set(value As String)
            If Not Object.Equals(_location, value) Then
                Me.ChangeTracker.RecordOriginalValue("Location", Me._location)
                Me._location = value
                Me.OnPropertyChanged("Location")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblGovMeetingAttendees() As TrackableCollection(Of tblGovMeetingAttendee)
        Get
            If (Me._tblGovMeetingAttendees Is Nothing) Then
                Me._tblGovMeetingAttendees = New TrackableCollection(Of tblGovMeetingAttendee)
                AddHandler Me._tblGovMeetingAttendees.CollectionChanged, AddressOf Me.FixuptblGovMeetingAttendees
            End If
            Return Me._tblGovMeetingAttendees
        End Get
        Set(value As TrackableCollection(Of tblGovMeetingAttendee))
            ' The whole collection can be replaced only while tracking is off, such as while a
            ' serializer fills the object. The handler moves to the new collection, but no fixup
            ' runs for the items it already holds.
            If Not (Object.ReferenceEquals(Me._tblGovMeetingAttendees, value) = True) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If (Not Me._tblGovMeetingAttendees Is Nothing) Then
                    RemoveHandler Me._tblGovMeetingAttendees.CollectionChanged, AddressOf Me.FixuptblGovMeetingAttendees
                End If
                Me._tblGovMeetingAttendees = value
                If (Not Me._tblGovMeetingAttendees Is Nothing) Then
                    AddHandler Me._tblGovMeetingAttendees.CollectionChanged, AddressOf Me.FixuptblGovMeetingAttendees
                End If
                Me.OnNavigationPropertyChanged("tblGovMeetingAttendees")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblSchool() As tblSchool
        Get
            Return Me._tblSchool
        End Get
        Set(value As tblSchool)
            ' Identity comparison: a different instance with the same key still runs
            ' FixuptblSchool.
            If Not (Me._tblSchool Is value) Then
                Dim previousValue As tblSchool = Me._tblSchool
                Me._tblSchool = value
                Me.FixuptblSchool(previousValue)
                Me.OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Added and Deleted are kept and any other state becomes Modified, so inserts and deletes are
    ''' not downgraded into updates.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies listeners; tracked state changes come through the key setter that the fixups
    ''' call.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazy creation means callers always get a tracker, and wiring ObjectStateChanging
            ' here lets a move to Deleted clear the relations.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Only the current tracker may drive HandleObjectStateChanging, so the handler is
            ' detached from the old one before being attached to the new one.
            If Not Me._changeTracker Is Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If Not Me._changeTracker Is Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' When the meeting is marked Deleted, it empties its attendee list and detaches from its
        ' school.
        If e.NewState = ObjectState.Deleted Then
            Me.ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' Every deserialized instance, Clone results included, starts with tracking enabled.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblGovMeetingAttendees.Clear()
        Me.tblSchool = Nothing
    End Sub

    ''' <summary>
    ''' Skipped while deserializing. Otherwise it removes the meeting from the old school's
    ''' tblGovMeetings, adds it once to the new school's collection and copies SchoolID. With
    ''' tracking on, setting the reference back to the recorded original removes that entry, so
    ''' school A then B then A leaves no change. A newly referenced school also starts tracking.
    ''' </summary>
    Private Sub FixuptblSchool(ByVal previousValue As tblSchool)
        If Me.IsDeserializing Then
            Return
        End If
        If Not previousValue Is Nothing AndAlso previousValue.tblGovMeetings.Contains(Me) Then
            previousValue.tblGovMeetings.Remove(Me)
        End If
        If Not Me.tblSchool Is Nothing Then
            If Not Me.tblSchool.tblGovMeetings.Contains(Me) Then
                Me.tblSchool.tblGovMeetings.Add(Me)
            End If
            Me.SchoolID = Me.tblSchool.SchoolID
        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso (Me.ChangeTracker.OriginalValues("tblSchool") Is Me.tblSchool) Then
                Me.ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If (Not Me.tblSchool Is Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblSchool.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped during deserialization. An event that carries neither NewItems nor OldItems changes
    ''' nothing here.
    ''' </summary>
    Private Sub FixuptblGovMeetingAttendees(sender As Object, e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If
        If Not e.NewItems Is Nothing Then
            For Each item As tblGovMeetingAttendee In e.NewItems
                ' Each added attendee is pointed back at this meeting. With tracking on, it also
                ' starts tracking and its addition is logged on this meeting's tracker.
                item.tblGovMeeting = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGovMeetingAttendees", item)
                End If
            Next
        End If
        If Not e.OldItems Is Nothing Then
            For Each item As tblGovMeetingAttendee In e.OldItems
                ' The back-reference is cleared only if it still names this meeting, so an
                ' attendee already moved to another meeting keeps that link.
                If ReferenceEquals(item.tblGovMeeting, Me) Then
                    item.tblGovMeeting = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGovMeetingAttendees", item)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
