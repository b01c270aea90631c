' Holds one diary event row as a change-tracked entity that can be carried through DataContract
' serialization. Each scalar setter ignores an equal value. Otherwise it records the old value
' with the ObjectChangeTracker, stores the new one and calls OnPropertyChanged, which marks the
' object Modified unless it is Added or Deleted. Two child collections, of tblDiary and
' tblDiaryEventActivity, are created lazily and wired to fixup handlers that set each child's
' back-reference and report additions and removals to the tracker. The deserialization callbacks
' pause that fixup while the serializer fills the object and switch tracking on when it finishes,
' and Clone relies on this too.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization

Namespace Models
   ''' <summary>
   ''' IsReference keeps shared object identity when the graph is serialized, so a child that points
   ''' back to this event does not cause it to be written again. The KnownType entries let the
   ''' serializer accept the two child types held in the navigation collections.
   ''' </summary>
   <Serializable()> _
   <DataContract(IsReference:=true)> _
   <KnownType(GetType(tblDiary))> _
   <KnownType(GetType(tblDiaryEventActivity))> _
   Public Class tblDiaryEvent
       Implements IObjectWithChangeTracker, INotifyPropertyChanged
   
       ''' <summary>
       ''' Every assignment goes through its property setter, so the first one creates the
       ''' ChangeTracker, and each real change records an original value and raises PropertyChanged.
       ''' Assignments equal to the field default are skipped by the setters' equality test: OwnerID
       ''' = Guid.Empty, DiaryEventType = 0, PreventConflict = False, RecurrenceStartDate =
       ''' Date.MinValue, RecurrenceEndDate = Nothing and the byte fields at 0 change nothing.
       ''' Subject, RecurrenceEndType and RecurrenceType = "" differ from a Nothing string, and
       ''' Guid.Empty differs from an empty Nullable, so those are stored. DataContractSerializer
       ''' does not run this constructor.
       ''' </summary>
       Public Sub New()
           DiaryEventID = Guid.NewGuid()
           ParentDiaryEventID = Guid.Empty
           OwnerID = Guid.Empty
           DiaryEventType = 0
           Subject = ""
           PreventConflict = False
           RecurrenceStartDate = Date.MinValue
           RecurrenceEndType = ""
           RecurrenceEndDate = Nothing
           RecurrenceType = ""
           RecurrencePeriod = 0
           RecurrenceDayPattern = 0
           RecurrenceDay = 0
           RecurrenceRepeat = 0
       End Sub
   
   #Region "Primitive Properties"
   
       ''' <summary>
       ''' The key may change only while tracking is off or the object is Added; otherwise the
       ''' setter throws before the field is touched. Unlike the other scalars, no original value is
       ''' recorded for it.
       ''' </summary>
       <DataMember()> _
       Public Property DiaryEventID() As Guid
           Get
               Return _diaryEventID
           End Get
           Set(value As Guid)
               If (Not Object.Equals(_diaryEventID, value)) Then
                   If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                       Throw New InvalidOperationException("The property 'DiaryEventID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                   End If
                   _diaryEventID = value
                   OnPropertyChanged("DiaryEventID")
               End If
           End Set
       End Property
       Private _diaryEventID As Guid
   
       ''' <summary>
       ''' Every non-key scalar below follows this pattern. Assigning an equal value does nothing,
       ''' so it neither records an original value nor changes the state. A different value records
       ''' the previous one under the property name before overwriting it, and then
       ''' OnPropertyChanged runs.
       ''' </summary>
       <DataMember()> _
       Public Property DiaryEventType() As Byte
           Get
               Return _diaryEventType
           End Get
           Set(value As Byte)
               If (Not Object.Equals(_diaryEventType, value)) Then
                   ChangeTracker.RecordOriginalValue("DiaryEventType", _diaryEventType)
                   _diaryEventType = value
                   OnPropertyChanged("DiaryEventType")
               End If
           End Set
       End Property
       Private _diaryEventType As byte
   
       ''' <summary>
       ''' Object.Equals compares boxed values, and a Nullable with no value boxes to Nothing, so
       ''' Guid.Empty and Nothing count as different values here.
       ''' </summary>
       <DataMember()> _
       Public Property ParentDiaryEventID() As Nullable(Of Guid)
           Get
               Return _parentDiaryEventID
           End Get
           Set(value As Nullable(Of Guid))
               If (Not Object.Equals(_parentDiaryEventID, value)) Then
                   ChangeTracker.RecordOriginalValue("ParentDiaryEventID", _parentDiaryEventID)
                   _parentDiaryEventID = value
                   OnPropertyChanged("ParentDiaryEventID")
               End If
           End Set
       End Property
       Private _parentDiaryEventID As Nullable(Of Guid)
   
       <DataMember()> _
       Public Property Subject() As String
           Get
               Return _subject
           End Get
           Set(value As String)
               If (Not Object.Equals(_subject, value)) Then
                   ChangeTracker.RecordOriginalValue("Subject", _subject)
                   _subject = value
                   OnPropertyChanged("Subject")
               End If
           End Set
       End Property
       Private _subject As String
   
       <DataMember()> _
       Public Property OwnerID() As Guid
           Get
               Return _ownerID
           End Get
           Set(value As Guid)
               If (Not Object.Equals(_ownerID, value)) Then
                   ChangeTracker.RecordOriginalValue("OwnerID", _ownerID)
                   _ownerID = value
                   OnPropertyChanged("OwnerID")
               End If
           End Set
       End Property
       Private _ownerID As Guid
   
       <DataMember()> _
       Public Property PreventConflict() As Boolean
           Get
               Return _preventConflict
           End Get
           Set(value As Boolean)
               If (Not Object.Equals(_preventConflict, value)) Then
                   ChangeTracker.RecordOriginalValue("PreventConflict", _preventConflict)
                   _preventConflict = value
                   OnPropertyChanged("PreventConflict")
               End If
           End Set
       End Property
       Private _preventConflict As Boolean
   
       ''' <summary>
       ''' The constructor's Date.MinValue equals the field default, so a new event starts with it
       ''' and no change is recorded.
       ''' </summary>
       <DataMember()> _
       Public Property RecurrenceStartDate() As Date
           Get
               Return _recurrenceStartDate
           End Get
           Set(value As Date)
               If (Not Object.Equals(_recurrenceStartDate, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceStartDate", _recurrenceStartDate)
                   _recurrenceStartDate = value
                   OnPropertyChanged("RecurrenceStartDate")
               End If
           End Set
       End Property
       Private _recurrenceStartDate As Date
   
       <DataMember()> _
       Public Property RecurrenceEndType() As String
           Get
               Return _recurrenceEndType
           End Get
           Set(value As String)
               If (Not Object.Equals(_recurrenceEndType, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceEndType", _recurrenceEndType)
                   _recurrenceEndType = value
                   OnPropertyChanged("RecurrenceEndType")
               End If
           End Set
       End Property
       Private _recurrenceEndType As String
   
       <DataMember()> _
       Public Property RecurrenceEndDate() As Nullable(Of Date)
           Get
               Return _recurrenceEndDate
           End Get
           Set(value As Nullable(Of Date))
               If (Not Object.Equals(_recurrenceEndDate, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceEndDate", _recurrenceEndDate)
                   _recurrenceEndDate = value
                   OnPropertyChanged("RecurrenceEndDate")
               End If
           End Set
       End Property
       Private _recurrenceEndDate As Nullable(Of Date)
   
       <DataMember()> _
       Public Property RecurrenceType() As String
           Get
               Return _recurrenceType
           End Get
           Set(value As String)
               If (Not Object.Equals(_recurrenceType, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceType", _recurrenceType)
                   _recurrenceType = value
                   OnPropertyChanged("RecurrenceType")
               End If
           End Set
       End Property
       Private _recurrenceType As String
   
       <DataMember()> _
       Public Property RecurrencePeriod() As Byte
           Get
               Return _recurrencePeriod
           End Get
           Set(value As Byte)
               If (Not Object.Equals(_recurrencePeriod, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrencePeriod", _recurrencePeriod)
                   _recurrencePeriod = value
                   OnPropertyChanged("RecurrencePeriod")
               End If
           End Set
       End Property
       Private _recurrencePeriod As byte
   
       <DataMember()> _
       Public Property RecurrenceDayPattern() As Byte
           Get
               Return _recurrenceDayPattern
           End Get
           Set(value As Byte)
               If (Not Object.Equals(_recurrenceDayPattern, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceDayPattern", _recurrenceDayPattern)
                   _recurrenceDayPattern = value
                   OnPropertyChanged("RecurrenceDayPattern")
               End If
           End Set
       End Property
       Private _recurrenceDayPattern As byte
   
       <DataMember()> _
       Public Property RecurrenceDay() As Byte
           Get
               Return _recurrenceDay
           End Get
           Set(value As Byte)
               If (Not Object.Equals(_recurrenceDay, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceDay", _recurrenceDay)
                   _recurrenceDay = value
                   OnPropertyChanged("RecurrenceDay")
               End If
           End Set
       End Property
       Private _recurrenceDay As byte
   
       <DataMember()> _
       Public Property RecurrenceRepeat() As Byte
           Get
               Return _recurrenceRepeat
           End Get
           Set(value As Byte)
               If (Not Object.Equals(_recurrenceRepeat, value)) Then
                   ChangeTracker.RecordOriginalValue("RecurrenceRepeat", _recurrenceRepeat)
                   _recurrenceRepeat = value
                   OnPropertyChanged("RecurrenceRepeat")
               End If
           End Set
       End Property
       Private _recurrenceRepeat As byte
       
   #End Region
   #Region "Navigation Properties"
   
       ''' <summary>
       ''' The getter creates the collection on first read and attaches FixuptblDiaries, so callers
       ''' never get Nothing and changes raised by the collection reach the fixup. The setter works
       ''' only while tracking is off, as during deserialization before OnDeserializedMethod enables
       ''' it. It moves the handler from the old collection to the new one, so the old collection
       ''' stops updating this object, and it notifies listeners without changing the tracked state.
       ''' </summary>
       <DataMember()> _
       Public Property tblDiaries() As TrackableCollection(Of tblDiary)
           Get
               If _tblDiaries Is Nothing Then
                   _tblDiaries = New TrackableCollection(Of tblDiary)()
                   AddHandler _tblDiaries.CollectionChanged, AddressOf FixuptblDiaries
               End If
               Return _tblDiaries
           End Get
           Set(value As TrackableCollection(Of tblDiary))
               If Not Object.ReferenceEquals(_tblDiaries, value) Then
                   If ChangeTracker.ChangeTrackingEnabled Then
                       Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                   End If
                   If _tblDiaries IsNot Nothing Then
                       RemoveHandler _tblDiaries.CollectionChanged, AddressOf FixuptblDiaries
                   End If
                   _tblDiaries = value
                   If _tblDiaries IsNot Nothing Then
                       AddHandler _tblDiaries.CollectionChanged, AddressOf FixuptblDiaries
                   End If
                   OnNavigationPropertyChanged("tblDiaries")
               End If
           End Set
       End Property
       Private _tblDiaries As TrackableCollection(Of tblDiary)
   
       ''' <summary>
       ''' Uses the same lazy creation and handler swap as tblDiaries, with
       ''' FixuptblDiaryEventActivities as the handler.
       ''' </summary>
       <DataMember()> _
       Public Property tblDiaryEventActivities() As TrackableCollection(Of tblDiaryEventActivity)
           Get
               If _tblDiaryEventActivities Is Nothing Then
                   _tblDiaryEventActivities = New TrackableCollection(Of tblDiaryEventActivity)()
                   AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
               End If
               Return _tblDiaryEventActivities
           End Get
           Set(value As TrackableCollection(Of tblDiaryEventActivity))
               If Not Object.ReferenceEquals(_tblDiaryEventActivities, value) Then
                   If ChangeTracker.ChangeTrackingEnabled Then
                       Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                   End If
                   If _tblDiaryEventActivities IsNot Nothing Then
                       RemoveHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                   End If
                   _tblDiaryEventActivities = value
                   If _tblDiaryEventActivities IsNot Nothing Then
                       AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                   End If
                   OnNavigationPropertyChanged("tblDiaryEventActivities")
               End If
           End Set
       End Property
       Private _tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
   
   #End Region
   #Region "ChangeTracking"
   
       ''' <summary>
       ''' A scalar change moves the object to Modified unless it is Added or Deleted. Those two
       ''' states are kept so that an Added event is still inserted and a Deleted one is still
       ''' removed. The event is raised after the state update, so listeners already see the new
       ''' state.
       ''' </summary>
       Protected Overridable Sub OnPropertyChanged(propertyName As String)
           If ( _
                   (ChangeTracker.State <> ObjectState.Added) _
                   AndAlso (ChangeTracker.State <> ObjectState.Deleted) _
               ) Then
               ChangeTracker.State = ObjectState.Modified
           End If
           RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
       End Sub
   
       ''' <summary>
       ''' Navigation changes only notify listeners; the collection contents are tracked separately
       ''' by the fixup handlers.
       ''' </summary>
       Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
           RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
       End Sub
   
       ''' <summary>
       ''' The event is declared Private, so listeners subscribe through the INotifyPropertyChanged
       ''' interface.
       ''' </summary>
       Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
   
       ''' <summary>
       ''' The tracker is created on first access with the state-changing handler attached. The
       ''' setter moves that handler from the old tracker to the new one, so only the current
       ''' tracker can trigger ClearNavigationProperties. The backing field is NonSerialized, but
       ''' this property is a DataMember, so DataContract serialization still carries the tracker.
       ''' </summary>
       <DataMember()> _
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
       <NonSerialized()>
       Private _changeTracker As ObjectChangeTracker
   
       ''' <summary>
       ''' When the object is about to become Deleted, both child collections are emptied, so a
       ''' deleted event no longer holds its diaries and activities.
       ''' </summary>
       Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
           If e.NewState = ObjectState.Deleted Then
               ClearNavigationProperties()
           End If
       End Sub
   
   #End Region
   #Region "Deserialization Methods"
   
       ''' <summary>
       ''' Only the two serializer callbacks below set this flag. The fixup handlers read it so they
       ''' can ignore collection changes made while the serializer rebuilds the object.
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
   
       ''' <summary>
       ''' Runs before members are read from the stream, so children the serializer puts into the
       ''' collections do not reset back-references and are not recorded as new additions.
       ''' </summary>
       <OnDeserializing()> _
       Public Sub OnDeserializingMethod(context As StreamingContext)
           IsDeserializing = true
       End Sub
   
       ''' <summary>
       ''' Runs after all members are set. Fixup resumes and tracking is switched on, so a
       ''' deserialized or cloned event records changes from then on. After this, collections can no
       ''' longer be replaced and the key can change only in the Added state.
       ''' </summary>
       <OnDeserialized()> _
       Public Sub OnDeserializedMethod(context As StreamingContext)
           IsDeserializing = false
           ChangeTracker.ChangeTrackingEnabled = true
       End Sub
   
       ''' <summary>
       ''' Reading through the getters creates any collection that was never read before it is
       ''' cleared.
       ''' </summary>
       Protected Overridable Sub ClearNavigationProperties()
           tblDiaries.Clear()
           tblDiaryEventActivities.Clear()
       End Sub
       
   #End Region
   #Region "Parent Property Fixup"
   
       ''' <summary>
       ''' For each added diary, sets the child's back-reference to this event. When this event is
       ''' tracked, it also starts tracking an untracked child and records the addition under
       ''' tblDiaries. For each removed diary, clears the back-reference only if it still points
       ''' here, so a diary already moved to another event keeps its new parent, and then records
       ''' the removal. A Replace fills both lists and is handled as an addition followed by a
       ''' removal. CType throws if an item is not a tblDiary.
       ''' </summary>
       Private Sub FixuptblDiaries(sender As Object, e As NotifyCollectionChangedEventArgs)
           If IsDeserializing Then Return
           If e.NewItems IsNot Nothing Then
               For Each item As Object In e.NewItems
                   Dim rItems As tblDiary = CType(item, tblDiary)
                   rItems.tblDiaryEvent = Me
   
                   If ChangeTracker.ChangeTrackingEnabled Then
                       If Not (rItems.ChangeTracker.ChangeTrackingEnabled) Then
                           rItems.StartTracking()
                       End If
                       ChangeTracker.RecordAdditionToCollectionProperties("tblDiaries", rItems)
                   End If
               Next
           End If
           If e.OldItems IsNot Nothing Then
               For Each item As Object In e.OldItems
                   Dim rItems As tblDiary = CType(item, tblDiary)
                   If ReferenceEquals(rItems.tblDiaryEvent, Me) Then
                       rItems.tblDiaryEvent = Nothing
                   End If
                   If ChangeTracker.ChangeTrackingEnabled Then
                       ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaries", rItems)
                   End If
               Next
           End If
       End Sub
   
       ''' <summary>
       ''' Follows the same steps as FixuptblDiaries for activities, recording them under
       ''' tblDiaryEventActivities.
       ''' </summary>
       Private Sub FixuptblDiaryEventActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
           If IsDeserializing Then Return
           If e.NewItems IsNot Nothing Then
               For Each item As Object In e.NewItems
                   Dim rItems As tblDiaryEventActivity = CType(item, tblDiaryEventActivity)
                   rItems.tblDiaryEvent = Me
   
                   If ChangeTracker.ChangeTrackingEnabled Then
                       If Not (rItems.ChangeTracker.ChangeTrackingEnabled) Then
                           rItems.StartTracking()
                       End If
                       ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivities", rItems)
                   End If
               Next
           End If
           If e.OldItems IsNot Nothing Then
               For Each item As Object In e.OldItems
                   Dim rItems As tblDiaryEventActivity = CType(item, tblDiaryEventActivity)
                   If ReferenceEquals(rItems.tblDiaryEvent, Me) Then
                       rItems.tblDiaryEvent = Nothing
                   End If
                   If ChangeTracker.ChangeTrackingEnabled Then
                       ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivities", rItems)
                   End If
               Next
           End If
       End Sub
   
   #End Region
   #Region "Public Methods"
   
       ''' <summary>
       ''' Returns the field directly, so reading the key never runs the setter's tracking checks.
       ''' </summary>
       Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
           Return _diaryEventID
       End Function
   
       ''' <summary>
       ''' Returns a fixed label that is the same for every instance.
       ''' </summary>
       Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
           Return "Diary Event"
       End Function
   
       ''' <summary>
       ''' Builds a new list on each call, so a caller may change it freely. The list names the 13
       ''' scalar properties and leaves out the key DiaryEventID and both navigation collections.
       ''' </summary>
       Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
           Dim Properties As List(Of String) = New List(Of String)
           Properties.Add("DiaryEventType")
           Properties.Add("ParentDiaryEventID")
           Properties.Add("Subject")
           Properties.Add("OwnerID")
           Properties.Add("PreventConflict")
           Properties.Add("RecurrenceStartDate")
           Properties.Add("RecurrenceEndType")
           Properties.Add("RecurrenceEndDate")
           Properties.Add("RecurrenceType")
           Properties.Add("RecurrencePeriod")
           Properties.Add("RecurrenceDayPattern")
           Properties.Add("RecurrenceDay")
           Properties.Add("RecurrenceRepeat")
   
           Return Properties
       End Function
   
       ''' <summary>
       ''' Returns Nothing for every name. A Nothing argument throws on ToLower before the return is
       ''' reached.
       ''' </summary>
       Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
           Dim ChildProperty As String
           ChildProperty = ForeignKeyPropertyName.ToLower
           Return Nothing
       End Function
   
       Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
           Return ""
       End Function
   
       ''' <summary>
       ''' Dispatches on the exact runtime type, so a subclass of either child type, or any other
       ''' type, gives False. A Nothing argument throws on GetType. Adding goes through the
       ''' collection, so the fixup sets the back-reference and records the addition.
       ''' </summary>
       Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
           Dim ObjectType As Type = Entity.GetType()
           If ObjectType Is GetType(tblDiary) Then
               tblDiaries.Add(CType(Entity, tblDiary))
               Return True
           ElseIf ObjectType Is GetType(tblDiaryEventActivity) Then
               tblDiaryEventActivities.Add(CType(Entity, tblDiaryEventActivity))
               Return True
           End If
           Return False
       End Function
   
       ''' <summary>
       ''' Returns True whenever the type matches, whether or not the item was in the collection,
       ''' because the result of Remove is not used. An actual removal runs the fixup, which clears
       ''' the back-reference if it points here.
       ''' </summary>
       Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
           Dim ObjectType As Type = Entity.GetType()
           If ObjectType Is GetType(tblDiary) Then
               tblDiaries.Remove(CType(Entity, tblDiary))
               Return True
           ElseIf ObjectType Is GetType(tblDiaryEventActivity) Then
               tblDiaryEventActivities.Remove(CType(Entity, tblDiaryEventActivity))
               Return True
           End If
           Return False
       End Function
   
       ''' <summary>
       ''' Copies the event by writing it to memory with a DataContractSerializer and reading it
       ''' back, which gives a separate graph that includes the child collections. IsReference keeps
       ''' shared references within the graph shared. The read runs OnDeserializedMethod, so the
       ''' copy comes back with tracking enabled whatever the source's setting. Position must be
       ''' reset to 0 first, or ReadObject would start at the end of the written data.
       ''' </summary>
       Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
           Dim ser As DataContractSerializer = New DataContractSerializer(GetType(tblDiaryEvent))
           Using ms As IO.MemoryStream = New IO.MemoryStream()
               ser.WriteObject(ms, Me)
               ms.Position = 0
               Dim obj As Object = ser.ReadObject(ms)
               Return CType(obj, tblDiaryEvent)
           End Using
       End Function
   
   #End Region
   
   End Class
End Namespace
