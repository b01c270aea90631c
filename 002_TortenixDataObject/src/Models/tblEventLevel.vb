' Represents an event level record that serves both as a record card and as a self-tracking
' entity, holding a Guid key, a description, an archive flag and a collection of tblEvent
' children. Scalar setters pass the old value to the ChangeTracker and then call
' OnPropertyChanged, which marks the record Modified unless it is Added or Deleted, and raises
' PropertyChanged. The tblEvents collection is created lazily and wired to FixuptblEvents, which
' keeps each child's tblEventLevel back-reference and the tracker's collection records in step.
' Deserialization sets IsDeserializing so that fixup is suppressed while the graph is rebuilt, and
' then switches tracking on.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblEvent))>
    Public Class tblEventLevel
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The values are assigned through the properties, so the setters run and create the
        ''' ChangeTracker on first access, and RecordCardDsc returns an empty description rather
        ''' than Nothing for a new record.
        ''' </summary>
        Public Sub New()
            EventLevel = Guid.NewGuid()
            EventLevelDsc = ""

        End Sub

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return EventLevelDsc
            End Get
        End Property
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return EventLevel
            End Get
        End Property
        ''' <summary>
        ''' The column name matches the key property EventLevel, which RecordCardID reads.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "EventLevel"
            End Get
        End Property

        ''' <summary>
        ''' The flag goes through the Archive property, so the change is recorded and raises
        ''' PropertyChanged like any other edit.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub
        ''' <summary>
        ''' This reads the backing field directly and gives the same value as EventLevel and
        ''' RecordCardID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _eventLevel
        End Function


#Region "Expanded Properties"
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Event Level"
        End Function

        ''' <summary>
        ''' Only the description and the archive flag are listed; the EventLevel key and the
        ''' tblEvents navigation collection are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Properties As New List(Of String)

            Properties.Add("EventLevelDsc")
            Properties.Add("Archive")

            Return Properties
        End Function

        ''' <summary>
        ''' No foreign key maps to a parent type here, so a non-null name always yields Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim ForeignKeyPropertyName_Lower = ForeignKeyPropertyName.ToLower

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The test matches the exact runtime type, so only a tblEvent is added. Adding goes
        ''' through tblEvents and so triggers FixuptblEvents, which sets the child's back-reference;
        ''' any other type leaves the collection untouched and returns False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim EntityType As Type = Entity.GetType
            If EntityType Is GetType(tblEvent) Then
                Me.tblEvents.Add(Entity)
                Return True
            End If

            Return False

        End Function
        ''' <summary>
        ''' This uses the same exact-type test as AddEntityToCollection. True means the type
        ''' matched, not that the entity was found, because the result of Remove is ignored.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim EntityType As Type = Entity.GetType
            If EntityType Is GetType(tblEvent) Then
                Me.tblEvents.Remove(Entity)
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' This makes a deep copy by writing the object to memory and reading it back. IsReference
        ''' keeps shared references shared within the copied graph, and OnDeserializedMethod turns
        ''' tracking on in the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim ser As DataContractSerializer = New DataContractSerializer(GetType(tblEventLevel))
            Using stream As System.IO.MemoryStream = New System.IO.MemoryStream()
                ser.WriteObject(stream, Me)
                ' The stream is rewound so that ReadObject starts at the beginning of what
                ' WriteObject just wrote.
                stream.Position = 0
                Return CType(ser.ReadObject(stream), tblEventLevel)
            End Using

        End Function

#End Region

        Private _eventLevel As System.Guid
        <DataMember()>
        Public Property EventLevel As System.Guid
            Get
                Return _eventLevel
            End Get
            Set(value As System.Guid)
                ' This is the key guard. For example, a tracked Unchanged record throws here,
                ' while an untracked record or a tracked one in the Added state accepts the new
                ' Guid.
                If Not Object.Equals(_eventLevel, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'EventLevel' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _eventLevel = value
                    Me.OnPropertyChanged("EventLevel")
                End If
            End Set
        End Property
        Private _eventLevelDsc As String
        <DataMember()>
        Public Property EventLevelDsc As String
            Get
                Return _eventLevelDsc
            End Get
            Set(value As String)
                ' Equal values skip everything, so assigning the same text neither records an
                ' original value nor marks the record Modified.
                If Not Object.Equals(_eventLevelDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EventLevelDsc", _eventLevelDsc)
                    _eventLevelDsc = value
                    Me.OnPropertyChanged("EventLevelDsc")
                End If
            End Set
        End Property
        Private _archive As Boolean
        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    Me.OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Creating the collection in the getter means callers never see Nothing, and the fixup
        ''' handler is attached once per collection instance.
        ''' </summary>
        Private _tblEvents As TrackableCollection(Of tblEvent)
        <DataMember()>
        Public Property tblEvents As TrackableCollection(Of tblEvent)
            Get
                If _tblEvents Is Nothing Then
                    _tblEvents = New TrackableCollection(Of tblEvent)()
                    AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                End If
                Return _tblEvents
            End Get
            Set(value As TrackableCollection(Of tblEvent))
                ' The collection can be replaced only while tracking is off. The handler moves
                ' from the old instance to the new one, so only the current collection drives
                ' fixup. Assigning Nothing detaches it, and the next get creates a fresh
                ' collection.
                If Not Object.ReferenceEquals(_tblEvents, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblEvents IsNot Nothing Then
                        RemoveHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                    End If
                    _tblEvents = value
                    If _tblEvents IsNot Nothing Then
                        AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                    End If
                    ' Navigation changes raise PropertyChanged without touching the object state.
                    OnNavigationPropertyChanged("tblEvents")
                End If
            End Set
        End Property

        ''' <summary>
        ''' For example, an Unchanged record becomes Modified, while Added and Deleted are kept, so
        ''' a new record is not downgraded and a deleted one is not revived.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#Region "NotifyPropertyChanged"
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Because the event is Private, listeners can subscribe only through the
        ''' INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "ChangeTracking"
        ''' <summary>
        ''' Binary formatting skips this field and the getter recreates the tracker on first use;
        ''' DataContract serialization carries the tracker through the DataMember property instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creating the tracker on demand keeps the ObjectStateChanging handler attached to
                ' whichever tracker is current.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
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
        ''' This runs as the state is about to change; a move to Deleted empties tblEvents so the
        ''' record stops holding its children.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = True
        End Sub
        ''' <summary>
        ''' After a round trip, fixup is active again and tracking is on.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
        Protected Overridable Sub ClearNavigationProperties()
            tblEvents.Clear()
        End Sub
        ''' <summary>
        ''' Fixup is skipped during deserialization, so rebuilding the collection neither overwrites
        ''' back-references nor records additions that already existed.
        ''' </summary>
        Private Sub FixuptblEvents(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (e.NewItems IsNot Nothing) Then
                For Each item As tblEvent In e.NewItems
                    ' Each added event points back at this level. If this level is tracking, the
                    ' event starts tracking too before the addition is recorded.
                    item.tblEventLevel = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (item.ChangeTracker.ChangeTrackingEnabled)) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblEvents", item)
                    End If
                Next item
            End If
            If (e.OldItems IsNot Nothing) Then
                For Each item As tblEvent In e.OldItems
                    ' The back-reference is cleared only if it still points here, so an event
                    ' already moved to another level keeps its new parent.
                    If ReferenceEquals(item.tblEventLevel, Me) Then
                        item.tblEventLevel = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblEvents", item)
                    End If
                Next item
            End If
        End Sub
#End Region


    End Class
End Namespace
