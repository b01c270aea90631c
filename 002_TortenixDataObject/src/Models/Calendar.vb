' Two serializable entity classes keep their own change records: each tracked property setter
' passes the old value to the attached ObjectChangeTracker, then OnPropertyChanged moves the
' object to Modified and raises PropertyChanged. Navigation members are kept consistent in both
' directions: a CollectionChanged handler sets or clears the back reference on child items, and
' the tblCommittee setter updates the committee's collection and copies its key into CommitteeID.
' While the serializer is reading, the IsDeserializing flag makes the fixup handlers return early,
' and OnDeserializedMethod then turns tracking on. When the tracker reports a change to Deleted,
' ClearNavigationProperties detaches related objects. Clone copies an object by writing it to
' memory and reading it back.
Imports System.CodeDom
Imports System.Runtime.Serialization

Namespace Models

  ''' <summary>
  ''' IsReference:=True makes the serializer keep object identity, so the loop between a reason and
  ''' its schedules is written once. KnownType lets tblEventSchedule instances in the collection be
  ''' read back.
  ''' </summary>
  <DataContract(IsReference:=True)>
  <Serializable>
  <KnownType(GetType(tblEventSchedule))>
  Public Class tblEventCancelReason
    Implements IRecordCard
    Implements ComponentModel.INotifyPropertyChanged
    Implements IObjectWithChangeTracker

#Region "Primitive Properties"

    <DataMember()>
    Public Property EventCancelReasonID As Guid
      Get
        Return _eventCancelReasonID
      End Get
      Set(ByVal value As Guid)
        ' The key may change while tracking is off, or while the object is in the Added state. The
        ' constructor's assignment also goes through this check.
        If Not Equals(_eventCancelReasonID, value) Then
          If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then

            Throw New InvalidOperationException("The property 'EventCancelReasonID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
          End If
          ' Unlike the other setters, a key change records no original value.
          _eventCancelReasonID = value
          OnPropertyChanged("EventCancelReasonID")
        End If
      End Set
    End Property
    Private _eventCancelReasonID As Guid

    <DataMember()>
    Public Property ReasonDsc As String
      Get
        Return _reasonDsc
      End Get
      Set(ByVal value As String)
        If Not Equals(_reasonDsc, value) Then
          ' The old value is handed to the tracker before it is overwritten, so the tracker sees
          ' the value as it was before this edit.
          ChangeTracker.RecordOriginalValue("ReasonDsc", _reasonDsc)
          _reasonDsc = value
          OnPropertyChanged("ReasonDsc")
        End If
      End Set
    End Property
    Private _reasonDsc As String

    ''' <summary>
    ''' The defaults go through the tracked setters. ReasonDsc = "" differs from the initial
    ''' Nothing, so it raises PropertyChanged. Archive = False equals the field default, so that
    ''' setter does nothing.
    ''' </summary>
    Public Sub New()
      EventCancelReasonID = Guid.NewGuid()
      ReasonDsc = ""
      Archive = False
    End Sub

    ''' <summary>
    ''' The IRecordCard members expose the description and key. RecordCardIDColumnName is a literal,
    ''' so it must be kept in step if the key property is renamed.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
      Get
        Return ReasonDsc
      End Get
    End Property


    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
      Get
        Return EventCancelReasonID
      End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName

      Get
        Return "EventCancelReasonID"
      End Get
    End Property

    ''' <summary>
    ''' Me is needed because the parameter shadows the property. Going through the property setter
    ''' means archiving is tracked like any other edit.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
      Me.Archive = Archive
    End Sub
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
      Return Me.Archive
    End Function

    ''' <summary>
    ''' Deleting goes through MarkAsDeleted. If the tracker then raises ObjectStateChanging with
    ''' NewState Deleted, HandleObjectStateChanging empties tblEventSchedules.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
      Me.MarkAsDeleted()
    End Sub

    Private _archive As Boolean
    <DataMember()>
    Public Property Archive As Boolean
      Get
        Return _archive
      End Get
      Set(value As Boolean)
        If Not Equals(_archive, value) Then
          ChangeTracker.RecordOriginalValue("Archive", _archive)
          _archive = value
          OnPropertyChanged("Archive")
        End If
      End Set
    End Property

#End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
      Return _eventCancelReasonID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

      Return "Event Cancel Reason"

    End Function
    ''' <summary>
    ''' Only ReasonDsc and Archive are listed. The key and the tblEventSchedules collection are left
    ''' out.
    ''' </summary>
    Public Function GetDataboundProperties() As Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

      Dim l As New List(Of String)
      l.Add("ReasonDsc")
      l.Add("Archive")
      Return l

    End Function


    ''' <summary>
    ''' This type has no foreign keys, so every name falls through to Nothing. Calling ToLower on a
    ''' Nothing argument throws.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
      Select Case ForeignKeyPropertyName.ToLower
        Case Else
      End Select
      Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
      Return ""
    End Function

    ''' <summary>
    ''' Select Case compares exact runtime types, so only tblEventSchedule itself is accepted and
    ''' any other type returns False. Adding fires CollectionChanged, which runs
    ''' FixuptblEventSchedules.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection


      Select Case Entity.GetType
        Case GetType(tblEventSchedule)
          Me.tblEventSchedules.Add(Entity)
          Return True
        Case Else
          Return False
      End Select

    End Function

    ''' <summary>
    ''' True is returned for a tblEventSchedule even if it was not in the collection, because the
    ''' result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection


      Select Case Entity.GetType
        Case GetType(tblEventSchedule)
          tblEventSchedules.Remove(Entity)
          Return True
        Case Else
          Return False
      End Select

    End Function


    ''' <summary>
    ''' The stream must be rewound to 0 before ReadObject, or the reader starts at the end. Every
    ''' DataMember is copied, including the tracker and the schedules reachable from this object.
    ''' OnDeserializedMethod then enables tracking on the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
      Dim s As New Runtime.Serialization.DataContractSerializer(GetType(tblEventCancelReason))
      Using ms As New IO.MemoryStream()
        s.WriteObject(ms, Me)
        ms.Position = 0
        Return DirectCast(s.ReadObject(ms), tblEventCancelReason)
      End Using
    End Function

#Region " Change Tracking "


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A state other than Added or Deleted becomes Modified. An Added object stays Added, so it is
    ''' still treated as new, and a Deleted one stays Deleted.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
      If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
        ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners. They leave the tracker state as it is.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' NonSerialized affects only the Serializable path. Data contract serialization reads and
    ''' writes the tracker through the ChangeTracker DataMember property.
    ''' </summary>
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker

      Get
        ' The tracker is created on first use, so setters and the constructor can call
        ' ChangeTracker without a null check.
        If (_changeTracker Is Nothing) Then
          _changeTracker = New ObjectChangeTracker()
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        Return _changeTracker
      End Get
      Set(value As ObjectChangeTracker)
        ' The handler is moved from the old tracker to the new one, so a replaced tracker can no
        ' longer clear this object's navigation properties.
        If (Not _changeTracker Is Nothing) Then
          RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        _changeTracker = value
        If (Not _changeTracker Is Nothing) Then
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
      End Set
    End Property

    ''' <summary>
    ''' A change to Deleted detaches related objects. Any other state change is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
      If e.NewState = ObjectState.Deleted Then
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
    ''' <summary>
    ''' The serializer sets this flag before reading members, so the fixup handlers skip relinking
    ''' and change recording while the stream fills collections and references.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
      IsDeserializing = True
    End Sub
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
      ' Tracking is switched on only after every member has been read. Any edit after that point
      ' is recorded.
      IsDeserializing = False
      ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
      tblEventSchedules.Clear()
    End Sub
#End Region

#Region " Associations "
    ''' <summary>
    ''' The collection is created lazily and its CollectionChanged event is wired to the fixup
    ''' handler.
    ''' </summary>
    <DataMember()>
    Public Property tblEventSchedules() As TrackableCollection(Of tblEventSchedule)
      Get
        If _tblEventSchedules Is Nothing Then
          _tblEventSchedules = New TrackableCollection(Of tblEventSchedule)()
          AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
        End If
        Return _tblEventSchedules
      End Get
      Set
        ' Replacing the collection is refused while tracking is on. Otherwise the handler is moved
        ' to the new collection so fixup keeps working.
        If Not ReferenceEquals(_tblEventSchedules, value) Then
          If ChangeTracker.ChangeTrackingEnabled Then
            Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")

          End If
          If _tblEventSchedules IsNot Nothing Then
            RemoveHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
          End If
          _tblEventSchedules = value
          If _tblEventSchedules IsNot Nothing Then
            AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
          End If
          OnNavigationPropertyChanged("tblEventSchedules")
        End If
      End Set
    End Property
    Private _tblEventSchedules As TrackableCollection(Of tblEventSchedule)

    ''' <summary>
    ''' Each added schedule gets its back reference set to this reason. If this object is tracked,
    ''' the item's tracking is started and the addition is recorded.
    ''' </summary>
    Private Sub FixuptblEventSchedules(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
      If IsDeserializing Then
        Return
      End If

      If e.NewItems IsNot Nothing Then
        For Each item As tblEventSchedule In e.NewItems
          item.tblEventCancelReason = Me

          If ChangeTracker.ChangeTrackingEnabled Then
            If Not item.ChangeTracker.ChangeTrackingEnabled Then
              item.StartTracking()
            End If

            ChangeTracker.RecordAdditionToCollectionProperties("tblEventSchedules", item)
          End If
        Next
      End If

      If e.OldItems IsNot Nothing Then
        For Each item As tblEventSchedule In e.OldItems
          ' The back reference is cleared only if it still points here. A schedule already moved
          ' to another reason keeps its new owner.
          If ReferenceEquals(item.tblEventCancelReason, Me) Then
            item.tblEventCancelReason = Nothing
          End If

          If ChangeTracker.ChangeTrackingEnabled Then
            ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSchedules", item)
          End If
        Next
      End If
    End Sub
#End Region


  End Class
  ''' <summary>
  ''' A meeting links to one committee through tblCommittee and CommitteeID, and to many attendees
  ''' through tblCommitteeMeetingAttendees.
  ''' </summary>
  <DataContract(IsReference:=True)>
  <Serializable>
  <KnownType(GetType(tblCommitteeMeetingAttendee))>
  <KnownType(GetType(tblCommittee))>
  Public Class tblCommitteeMeeting
    Implements IObjectWithChangeTracker
    Implements ComponentModel.INotifyPropertyChanged


#Region "Primitive Properties"


    ''' <summary>
    ''' Duration is in minutes. For example, a start of 09:00 with a Duration of 90 ends at 10:30.
    ''' This value is computed and is not serialized.
    ''' </summary>
    Public ReadOnly Property EndDateTime As DateTime
      Get
        Return StartDateTime.AddMinutes(Duration)
      End Get
    End Property
    Public ReadOnly Property DurationString As String
      Get
        ' Integer division and Mod split the minutes. 135 gives "02:15" and 0 gives "00:00". 1500
        ' gives "25:00" because hours are not capped at 24. A negative duration gives "".
        If Duration >= 0 Then
          Return String.Format("{0}:{1}", Format(Duration \ 60, "00"), Format(Duration Mod 60, "00"))
        End If
        Return ""
      End Get
    End Property

    ''' <summary>
    ''' This is an auto-property, so it is serialized but not tracked. It raises no PropertyChanged
    ''' and is not in GetDataboundProperties.
    ''' </summary>
    <DataMember()> Public Property CommitteeDsc As String

    <DataMember()>
    Public Property CommitteeMeetingID() As Guid
      Get
        Return _committeeMeetingID
      End Get
      Set(ByVal value As Guid)
        If Not Equals(_committeeMeetingID, value) Then
          If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then

            Throw New InvalidOperationException("The property 'CommitteeMeetingID' is part of the object's key and cannot be changed. " _
                                                & "Changes to key properties can only be made when the object is not being tracked or is in the Added state.")

          End If
          _committeeMeetingID = value
          OnPropertyChanged("CommitteeMeetingID")
        End If
      End Set
    End Property
    Private _committeeMeetingID As Guid

    <DataMember()>
    Public Property CommitteeID() As Guid
      Get
        Return _committeeID
      End Get
      Set(ByVal value As Guid)
        If Not Equals(_committeeID, value) Then
          ChangeTracker.RecordOriginalValue("CommitteeID", _committeeID)
          ' A new ID that differs from the attached committee's ID detaches the committee. This is
          ' skipped while deserializing, so values read from the stream do not break the
          ' reference.
          If Not IsDeserializing Then
            ' When FixuptblCommittee copies tblCommittee.CommitteeID back into this setter, the
            ' IDs match and nothing is detached.
            If Me.tblCommittee IsNot Nothing AndAlso Not Equals(Me.tblCommittee.CommitteeID, value) Then
              Me.tblCommittee = Nothing
            End If
          End If
          _committeeID = value
          OnPropertyChanged("CommitteeID")
        End If
      End Set
    End Property
    Private _committeeID As Guid

    <DataMember()>
    Public Property Title() As String
      Get
        Return _title
      End Get
      Set(ByVal value As String)
        If Not Equals(_title, value) Then
          ChangeTracker.RecordOriginalValue("Title", _title)
          _title = value
          OnPropertyChanged("Title")
        End If
      End Set
    End Property
    Private _title As String

    <DataMember()>
    Public Property StartDateTime() As Date
      Get
        Return _startDateTime
      End Get
      Set(ByVal value As Date)
        If Not Equals(_startDateTime, value) Then
          ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
          _startDateTime = value
          OnPropertyChanged("StartDateTime")
        End If
      End Set
    End Property
    Private _startDateTime As Date

    <DataMember()>
    Public Property Duration() As Integer
      Get
        Return _duration
      End Get
      Set(ByVal value As Integer)
        If Not Equals(_duration, value) Then
          ChangeTracker.RecordOriginalValue("Duration", _duration)
          _duration = value
          OnPropertyChanged("Duration")
        End If
      End Set
    End Property
    Private _duration As Integer

    <DataMember()>
    Public Property Location() As String
      Get
        Return _location
      End Get
      Set(ByVal value As String)
        If Not Equals(_location, value) Then
          ChangeTracker.RecordOriginalValue("Location", _location)
          _location = value
          OnPropertyChanged("Location")
        End If
      End Set
    End Property
    Private _location As String

    ''' <summary>
    ''' The defaults go through the tracked setters: a 60-minute meeting starting at 09:00 today.
    ''' CommitteeID = Nothing gives Guid.Empty, which equals the field default, so that setter does
    ''' nothing.
    ''' </summary>
    Public Sub New()
      Duration = 60
      CommitteeMeetingID = Guid.NewGuid()
      Location = ""
      CommitteeID = Nothing
      StartDateTime = Now.Date.AddHours(9)
      Title = ""
    End Sub

#End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
      Return _committeeMeetingID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

      Return "Committee Meeting"

    End Function
    Public Function GetDataboundProperties() As Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

      Dim l As New List(Of String)

      l.Add("CommitteeID")
      l.Add("Title")
      l.Add("StartDateTime")
      l.Add("Duration")
      l.Add("Location")

      Return l

    End Function

    ''' <summary>
    ''' Matching is case-insensitive, so "CommitteeID" and "committeeid" both return tblCommittee.
    ''' Any other name returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
      Select Case ForeignKeyPropertyName.ToLower
        Case "committeeid"
          Return GetType(tblCommittee)
        Case Else
      End Select
      Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
      Return "tblCommitteeMeetings"
    End Function

    ''' <summary>
    ''' Only exact tblCommitteeMeetingAttendee instances are added. The add fires CollectionChanged,
    ''' which runs FixuptblCommitteeMeetingAttendees.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection


      Select Case Entity.GetType
        Case GetType(tblCommitteeMeetingAttendee)
          Me.tblCommitteeMeetingAttendees.Add(Entity)
          Return True
        Case Else
          Return False
      End Select

    End Function

    ''' <summary>
    ''' True is returned for an attendee even if it was not present, because the result of Remove is
    ''' ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection


      Select Case Entity.GetType
        Case GetType(tblCommitteeMeetingAttendee)
          tblCommitteeMeetingAttendees.Remove(Entity)
          Return True
        Case Else
          Return False
      End Select

    End Function


    ''' <summary>
    ''' The referenced tblCommittee and everything reachable from it are serialized too, so the copy
    ''' brings its own copy of that graph.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
      Dim s As New Runtime.Serialization.DataContractSerializer(GetType(tblCommitteeMeeting))
      Using ms As New IO.MemoryStream()
        s.WriteObject(ms, Me)
        ms.Position = 0
        Return DirectCast(s.ReadObject(ms), tblCommitteeMeeting)
      End Using
    End Function


#Region " Change Tracking "

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
      If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
        ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    <NonSerialized()> Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker

      Get
        If (_changeTracker Is Nothing) Then
          _changeTracker = New ObjectChangeTracker()
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        Return _changeTracker
      End Get
      Set(value As ObjectChangeTracker)
        If (Not _changeTracker Is Nothing) Then
          RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        _changeTracker = value
        If (Not _changeTracker Is Nothing) Then
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
      End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
      If e.NewState = ObjectState.Deleted Then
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
    <OnDeserializing>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
      IsDeserializing = True
    End Sub
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
      IsDeserializing = False
      ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Setting tblCommittee to Nothing runs FixuptblCommittee, which removes this meeting from the
    ''' committee's collection.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
      tblCommitteeMeetingAttendees.Clear()
      Me.tblCommittee = Nothing
    End Sub
#End Region

#Region " Associations "
    <DataMember()>
    Public Property tblCommitteeMeetingAttendees() As TrackableCollection(Of tblCommitteeMeetingAttendee)
      Get
        If _tblCommitteeMeetingAttendees Is Nothing Then
          _tblCommitteeMeetingAttendees = New TrackableCollection(Of tblCommitteeMeetingAttendee)()
          AddHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
        End If
        Return _tblCommitteeMeetingAttendees
      End Get
      Set
        If Not ReferenceEquals(_tblCommitteeMeetingAttendees, value) Then
          If ChangeTracker.ChangeTrackingEnabled Then
            Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")

          End If
          If _tblCommitteeMeetingAttendees IsNot Nothing Then
            RemoveHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
          End If
          _tblCommitteeMeetingAttendees = value
          If _tblCommitteeMeetingAttendees IsNot Nothing Then
            AddHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
          End If
          OnNavigationPropertyChanged("tblCommitteeMeetingAttendees")
        End If
      End Set
    End Property
    Private _tblCommitteeMeetingAttendees As TrackableCollection(Of tblCommitteeMeetingAttendee)

    <DataMember()>
    Public Property tblCommittee() As tblCommittee
      Get
        Return _tblCommittee
      End Get
      Set
        If Not ReferenceEquals(_tblCommittee, value) Then
          Dim previousValue = _tblCommittee
          ' The field is assigned before the fixup runs, because FixuptblCommittee reads
          ' tblCommittee as the new value and receives the old one as a parameter.
          _tblCommittee = value
          FixuptblCommittee(previousValue)
          OnNavigationPropertyChanged("tblCommittee")
        End If
      End Set
    End Property
    Private _tblCommittee As tblCommittee

    ''' <summary>
    ''' Example: moving from committee A to committee B removes this meeting from A's list, adds it
    ''' to B's list if it is absent, and copies B's key into CommitteeID. Setting the committee to
    ''' Nothing leaves CommitteeID unchanged.
    ''' </summary>
    Private Sub FixuptblCommittee(previousValue As tblCommittee)
      If IsDeserializing Then
        Return
      End If

      ' The Contains checks stop this meeting from being added twice, and skip removing it when it
      ' is not present.
      If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMeetings.Contains(Me) Then
        previousValue.tblCommitteeMeetings.Remove(Me)
      End If

      If tblCommittee IsNot Nothing Then
        If Not tblCommittee.tblCommitteeMeetings.Contains(Me) Then
          tblCommittee.tblCommitteeMeetings.Add(Me)
        End If
        CommitteeID = tblCommittee.CommitteeID
      End If

      ' Changing A to B records A as the original value. Changing back to A finds A stored as the
      ' original and removes the entry, because the reference has returned to its recorded value.
      If ChangeTracker.ChangeTrackingEnabled Then
        If ChangeTracker.OriginalValues.ContainsKey("tblCommittee") AndAlso
          ChangeTracker.OriginalValues("tblCommittee") Is tblCommittee Then

          ChangeTracker.OriginalValues.Remove("tblCommittee")
        Else
          ChangeTracker.RecordOriginalValue("tblCommittee", previousValue)
        End If
        ' A newly attached committee has its tracking started, so later changes to it are recorded
        ' as well.
        If tblCommittee IsNot Nothing AndAlso
          Not tblCommittee.ChangeTracker.ChangeTrackingEnabled Then

          tblCommittee.StartTracking()
        End If
      End If
    End Sub

    ''' <summary>
    ''' This handler works like the schedule fixup. New attendees point back to this meeting and are
    ''' recorded as additions when tracking is on.
    ''' </summary>
    Private Sub FixuptblCommitteeMeetingAttendees(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs)
      If IsDeserializing Then
        Return
      End If

      If e.NewItems IsNot Nothing Then
        For Each item As tblCommitteeMeetingAttendee In e.NewItems
          item.tblCommitteeMeeting = Me

          If ChangeTracker.ChangeTrackingEnabled Then
            If Not item.ChangeTracker.ChangeTrackingEnabled Then
              item.StartTracking()
            End If

            ChangeTracker.RecordAdditionToCollectionProperties("tblCommitteeMeetingAttendees", item)
          End If
        Next
      End If

      If e.OldItems IsNot Nothing Then
        For Each item As tblCommitteeMeetingAttendee In e.OldItems
          ' The reference is cleared only if the attendee still points here. An attendee moved to
          ' another meeting is left alone.
          If ReferenceEquals(item.tblCommitteeMeeting, Me) Then
            item.tblCommitteeMeeting = Nothing
          End If

          If ChangeTracker.ChangeTrackingEnabled Then
            ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMeetingAttendees", item)
          End If
        Next
      End If
    End Sub
#End Region

  End Class

End Namespace
