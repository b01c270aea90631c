' Represents one diary entry as a change-tracked entity with one parent event and a collection of
' child activities, keeping both links consistent from either end. Scalar setters hand old values
' to the ChangeTracker and move the state to Modified. Setting tblDiaryEvent runs a fixup that
' moves this entry between events' tblDiaries and copies the event's key into DiaryEventID. Adding
' to or removing from tblDiaryActivities sets or clears each activity's tblDiary and records the
' change with the tracker. While deserializing, all fixups are skipped, and tracking is enabled
' afterwards. A move to Deleted detaches the event and empties the activities.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

   ''' <summary>
   ''' The KnownType attributes let the event and activity types appear in the serialized graph.
   ''' IsReference:=True keeps the diary and activity back references as references, so they
   ''' round-trip without recursion.
   ''' </summary>
   <KnownType(GetType(tblDiaryEvent))>
   <KnownType(GetType(tblDiaryActivity))>
   <DataContract(IsReference:=True)>
   <Serializable()>
   Public Class tblDiary
      Implements IObjectWithChangeTracker
      Implements INotifyPropertyChanged

      ''' <summary>
      ''' Primary key. Once tracking is on, it can change only while the state is Added. Assigning
      ''' the current value never throws.
      ''' </summary>
      <DataMember()>
      Public Property DiaryID As System.Guid
         Get
            Return _diaryID
         End Get
         Set(value As System.Guid)
            If Not Object.Equals(_diaryID, value) Then
               If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                  Throw New InvalidOperationException("The property 'DiaryID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
               End If
               _diaryID = value
               OnPropertyChanged("DiaryID")
            End If
         End Set
      End Property
      Private _diaryID As System.Guid

      <DataMember()>
      Public Property DiaryEventID As System.Guid
         Get
            Return _diaryEventID
         End Get
         Set(value As System.Guid)
            ' A loaded tblDiaryEvent whose DiaryEventID differs from the new value is dropped
            ' before the value is stored, which runs FixuptblDiaryEvent and removes this entry
            ' from that event's tblDiaries. An event with a matching key is kept. The check is
            ' skipped during deserialization.
            If Not Object.Equals(_diaryEventID, value) Then
               ChangeTracker.RecordOriginalValue("DiaryEventID", _diaryEventID)
               If Not IsDeserializing Then
                  If tblDiaryEvent IsNot Nothing AndAlso tblDiaryEvent.DiaryEventID <> value Then
                     tblDiaryEvent = Nothing
                  End If
               End If
               _diaryEventID = value
               OnPropertyChanged("DiaryEventID")
            End If
         End Set
      End Property
      Private _diaryEventID As System.Guid

      ''' <summary>
      ''' Stored as a Byte, so only 0 through 255 fit. It uses the same record-then-notify steps as
      ''' the other scalars.
      ''' </summary>
      <DataMember()>
      Public Property SessionNo As System.Byte
         Get
            Return _sessionNo
         End Get
         Set(value As System.Byte)
            If Not Object.Equals(_sessionNo, value) Then
               ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
               _sessionNo = value
               OnPropertyChanged("SessionNo")
            End If
         End Set
      End Property
      Private _sessionNo As System.Byte

      <DataMember()>
      Public Property StartDateTime As System.DateTime
         Get
            Return _startDateTime
         End Get
         Set(value As System.DateTime)
            If Not Object.Equals(_startDateTime, value) Then
               ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
               _startDateTime = value
               OnPropertyChanged("StartDateTime")
            End If
         End Set
      End Property
      Private _startDateTime As System.DateTime

      <DataMember()>
      Public Property Duration As System.Int16
         Get
            Return _duration
         End Get
         Set(value As System.Int16)
            If Not Object.Equals(_duration, value) Then
               ChangeTracker.RecordOriginalValue("Duration", _duration)
               _duration = value
               OnPropertyChanged("Duration")
            End If
         End Set
      End Property
      Private _duration As System.Int16

      <DataMember()>
      Public Property Description As System.String
         Get
            Return _description
         End Get
         Set(value As System.String)
            If Not Object.Equals(_description, value) Then
               ChangeTracker.RecordOriginalValue("Description", _description)
               _description = value
               OnPropertyChanged("Description")
            End If
         End Set
      End Property
      Private _description As System.String

      <DataMember()>
      Public Property Reminder As System.Int16
         Get
            Return _reminder
         End Get
         Set(value As System.Int16)
            If Not Object.Equals(_reminder, value) Then
               ChangeTracker.RecordOriginalValue("Reminder", _reminder)
               _reminder = value
               OnPropertyChanged("Reminder")
            End If
         End Set
      End Property
      Private _reminder As System.Int16

      <DataMember()>
      Public Property tblDiaryEvent As tblDiaryEvent
         Get
            Return _tblDiaryEvent
         End Get
         Set(value As tblDiaryEvent)
            ' The field is stored before FixuptblDiaryEvent runs, so the fixup sees the new event
            ' through the property and the old one as previousValue. This raises PropertyChanged
            ' but does not set Modified by itself.
            If Not ReferenceEquals(_tblDiaryEvent, value) Then
               Dim previousValue As tblDiaryEvent = _tblDiaryEvent
               _tblDiaryEvent = value
               FixuptblDiaryEvent(previousValue)
               OnNavigationPropertyChanged("tblDiaryEvent")
            End If
         End Set
      End Property
      Private _tblDiaryEvent As tblDiaryEvent

      <DataMember()>
      Public Property tblDiaryActivities As TrackableCollection(Of tblDiaryActivity)
         Get
            ' Created on first read with the CollectionChanged handler attached, so any Add or
            ' Remove through this getter runs FixuptblDiaryActivities.
            If _tblDiaryActivities Is Nothing Then
               _tblDiaryActivities = New TrackableCollection(Of tblDiaryActivity)
               AddHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
            End If
            Return _tblDiaryActivities
         End Get
         Set(value As TrackableCollection(Of tblDiaryActivity))
            ' Replacing the whole collection is allowed only while tracking is off. The handler
            ' moves from the old collection to the new one, but items already in the new
            ' collection are not passed through the fixup by this setter.
            If Not ReferenceEquals(_tblDiaryActivities, value) Then
               If ChangeTracker.ChangeTrackingEnabled Then
                  Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
               End If
               If _tblDiaryActivities IsNot Nothing Then
                  RemoveHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
               End If
               _tblDiaryActivities = value
               If _tblDiaryActivities IsNot Nothing Then
                  AddHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
               End If
               OnNavigationPropertyChanged("tblDiaryActivities")
            End If
         End Set
      End Property
      Private _tblDiaryActivities As TrackableCollection(Of tblDiaryActivity)

      ''' <summary>
      ''' Added and Deleted are kept, and any other state becomes Modified, whatever
      ''' ChangeTrackingEnabled is.
      ''' </summary>
      Protected Overridable Sub OnPropertyChanged(propertyName As String)
         If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
         End If
         RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
      End Sub

      Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
         RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
      End Sub

      Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


      ''' <summary>
      ''' Excluded from binary serialization, while the DataMember property below still carries the
      ''' tracker through DataContractSerializer.
      ''' </summary>
      <NonSerialized()>
      Private _changeTracker As ObjectChangeTracker

      <DataMember()>
      Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
         Get
            ' The tracker is created lazily with the state-changing handler attached, and the
            ' setter moves that handler to any replacement tracker.
            If _changeTracker Is Nothing Then
               _changeTracker = New ObjectChangeTracker
               AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
         End Get
         Set
            If Not _changeTracker Is Nothing Then
               RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If Not _changeTracker Is Nothing Then
               AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
         End Set
      End Property

      ''' <summary>
      ''' A move to Deleted detaches this entry from its event and empties its activities.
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
      ''' Between these two callbacks, fixups and foreign-key clearing are bypassed. Afterwards
      ''' tracking is enabled, so deserialized or cloned diaries start out tracked.
      ''' </summary>
      <OnDeserializing()>
      Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
         IsDeserializing = True
      End Sub

      <OnDeserialized()>
      Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
         IsDeserializing = False
         ChangeTracker.ChangeTrackingEnabled = True
      End Sub

      ''' <summary>
      ''' The activities are emptied in place rather than replaced, since the collection setter
      ''' throws while tracking is on.
      ''' </summary>
      Protected Overridable Sub ClearNavigationProperties()
         tblDiaryEvent = Nothing
         tblDiaryActivities.Clear()
      End Sub

      ''' <summary>
      ''' Moves this entry from previousValue's tblDiaries to the new event's list, then copies the
      ''' event key through the DiaryEventID setter, which keeps the event because the keys match.
      ''' Setting the event to Nothing leaves DiaryEventID as it was.
      ''' </summary>
      Private Sub FixuptblDiaryEvent(previousValue As tblDiaryEvent)
         If IsDeserializing Then Return
         If previousValue IsNot Nothing AndAlso previousValue.tblDiaries.Contains(Me) Then
            previousValue.tblDiaries.Remove(Me)
         End If
         If tblDiaryEvent IsNot Nothing Then
            If Not tblDiaryEvent.tblDiaries.Contains(Me) Then
               tblDiaryEvent.tblDiaries.Add(Me)
            End If
            DiaryEventID = tblDiaryEvent.DiaryEventID
         End If
         ' Setting the event back to the one recorded as original removes that entry, so A to B to
         ' A leaves no pending change. Otherwise previousValue goes to the tracker, and an
         ' untracked new event gets StartTracking.
         If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDiaryEvent") AndAlso ChangeTracker.OriginalValues("tblDiaryEvent") Is tblDiaryEvent Then
               ChangeTracker.OriginalValues.Remove("tblDiaryEvent")
            Else
               ChangeTracker.RecordOriginalValue("tblDiaryEvent", previousValue)
            End If
            If tblDiaryEvent IsNot Nothing AndAlso Not tblDiaryEvent.ChangeTracker.ChangeTrackingEnabled Then
               tblDiaryEvent.StartTracking()
            End If
         End If
      End Sub

      ''' <summary>
      ''' Keeps each activity's back reference in step with membership. Either item list may be
      ''' Nothing, so each is checked on its own.
      ''' </summary>
      Private Sub FixuptblDiaryActivities(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
         If IsDeserializing Then Return
         If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryActivity In e.NewItems
               ' Added items point back to this diary. When tracking is on, an untracked item is
               ' started and the addition is recorded under tblDiaryActivities.
               item.tblDiary = Me
               If ChangeTracker.ChangeTrackingEnabled Then
                  If Not item.ChangeTracker.ChangeTrackingEnabled Then
                     item.StartTracking()
                  End If
                  ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryActivities", item)
               End If
            Next
         End If
         If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryActivity In e.OldItems
               ' The back reference is cleared only if it still points here, so an activity
               ' already moved to another diary keeps its new parent.
               If ReferenceEquals(item.tblDiary, Me) Then
                  item.tblDiary = Nothing
               End If
               If ChangeTracker.ChangeTrackingEnabled Then
                  ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryActivities", item)
               End If
            Next
         End If
      End Sub

      ''' <summary>
      ''' Returns the key field directly, without creating a ChangeTracker.
      ''' </summary>
      Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
         Return Me._diaryID
      End Function

      Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
         Return "Diary"
      End Function

      ''' <summary>
      ''' Lists the bindable scalar columns, without the DiaryID key or the navigation members. A
      ''' new list is built per call.
      ''' </summary>
      Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
         Dim o As New List(Of String)

         o.Add("DiaryEventID")
         o.Add("SessionNo")
         o.Add("StartDateTime")
         o.Add("Duration")
         o.Add("Description")
         o.Add("Reminder")

         Return o
      End Function

      ''' <summary>
      ''' Case-insensitive through ToLower, so "DiaryEventID" returns tblDiaryEvent. Any other name
      ''' returns Nothing, and Nothing as the argument throws at ToLower.
      ''' </summary>
      Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
         Select Case ForeignKeyPropertyName.ToLower()
            Case "diaryeventid" : Return GetType(tblDiaryEvent)
         End Select

         Return Nothing
      End Function

      Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
         Return "tblDiaries"
      End Function

      Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
         Dim o = Entity.GetType

         ' The runtime type must equal tblDiaryActivity exactly, so a derived type is not matched.
         ' The Add goes through the collection and runs the activity fixup.
         If o = GetType(tblDiaryActivity) Then
            Me.tblDiaryActivities.Add(DirectCast(Entity, tblDiaryActivity))
            Return True
         End If

         Return False
      End Function
      Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
         Dim o = Entity.GetType

         ' True reports only that the type matched. The result of Remove is not passed on, so True
         ' also comes back when the item was not in the collection.
         If o = GetType(tblDiaryActivity) Then
            Me.tblDiaryActivities.Remove(DirectCast(Entity, tblDiaryActivity))
            Return True
         End If

         Return False
      End Function

      ''' <summary>
      ''' Makes a deep copy by a DataContractSerializer round trip through memory. The event and
      ''' activities reachable through DataMember properties are copied too, and the copy returns
      ''' tracked via OnDeserializedMethod.
      ''' </summary>
      Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
         Dim ds As New DataContractSerializer(GetType(tblDiary))

         Using memoryStream As New MemoryStream
            ds.WriteObject(memoryStream, Me)
            memoryStream.Position = 0

            Return CType(ds.ReadObject(memoryStream), tblDiary)
         End Using
      End Function
   End Class

End Namespace
