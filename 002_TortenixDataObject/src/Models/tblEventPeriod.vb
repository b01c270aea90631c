' Self-tracking entity for an event period: a Guid key, a description, an archive flag and a
' collection of tblEvent children. The scalar setters record original values in the
' ObjectChangeTracker and, through OnPropertyChanged, move the state to Modified. The key setter
' refuses changes while tracking is on unless the object is Added. FixuptblEvents keeps each
' child's back reference in step with the collection and logs additions and removals when tracking
' is enabled. Deserialization suppresses that fixup until it finishes and then enables tracking,
' and Clone reuses the same round trip.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Collections

Namespace Models

    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblEvent))>
    Public Class tblEventPeriod
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The defaults go through the property setters, so their rules apply. For example, the
        ''' description changes from Nothing to "", so Nothing is recorded as its original value.
        ''' Archive stays False equal to False, so it records nothing and raises no event.
        ''' </summary>
        Sub New()
            Me.EventPeriod = Guid.NewGuid()
            Me.EventPeriodDsc = ""
            Me.Archive = False
        End Sub

#Region "Primitive Properties"

        ''' <summary>
        ''' The name of the 'IRecordCard' listing that should be used for this object
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                ' Lets a generic record listing show this entity by its description.
                Return Me.EventPeriodDsc
            End Get
        End Property

        ''' <summary>
        ''' The ID (or Guid) value of the 'IRecordCard' that should be used for this object
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.EventPeriod
            End Get
        End Property

        ''' <summary>
        ''' The table column name that the 'RecordCardID' represents
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' Must stay equal to the name of the key property that RecordCardID returns.
                Return "EventPeriod"
            End Get
        End Property

        ''' <summary>
        ''' Set Archive Status
        ''' </summary>
        ''' <param name="Archive">Archive</param>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            ' Uses the Archive setter rather than the field, so the old value is recorded and the
            ' state can become Modified.
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Get Archive Status
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        Public Sub Delete() Implements IRecordCard.Delete
            ' Deletion is left to MarkAsDeleted. If that moves the tracker to Deleted,
            ' HandleObjectStateChanging empties tblEvents.
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the backing field, which holds the same value as EventPeriod and RecordCardID.
            Return _eventPeriod
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Event Period"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Only these two scalar properties are listed, so the key and the tblEvents collection
            ' are never offered for binding.
            Dim properties As New List(Of String)
            properties.Add("EventPeriodDsc")
            properties.Add("Archive")
            Return properties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The entity has no parent foreign keys, so the result is Nothing for any name. A
            ' Nothing argument throws from ToLower.
            Dim foreignKey As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            ' Compares the exact runtime type, so a subclass of tblEvent returns False. A Nothing
            ' entity throws at GetType.
            If entityType Is GetType(tblEvent) Then
                ' The add raises CollectionChanged, so FixuptblEvents sets the child's back
                ' reference and records the addition.
                tblEvents.Add(DirectCast(Entity, tblEvent))
                Return True
            Else
                Return False
            End If
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            If entityType Is GetType(tblEvent) Then
                ' Returns True even when the item was not in the collection. Fixup only runs for
                ' what the collection actually reports as removed.
                tblEvents.Remove(DirectCast(Entity, tblEvent))
                Return True
            Else
                Return False
            End If
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Makes a deep copy through a DataContract round trip. IsReference keeps shared
            ' references shared inside the copied graph. ChangeTracker is a DataMember, so its
            ' state travels with the copy, and OnDeserializedMethod then turns tracking on for the
            ' clone.
            Dim serializer As New DataContractSerializer(GetType(tblEventPeriod))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' The stream has to be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblEventPeriod)
            End Using
        End Function

#End Region

#Region "Data Properties"

        <DataMember()>
        Public Property EventPeriod As Guid
            Get
                Return _eventPeriod
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_eventPeriod, value) Then
                    ' The key may change only while tracking is off or the object is still Added,
                    ' such as just after construction.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'EventPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Unlike the other setters, no original value is recorded for the key.
                    _eventPeriod = value
                    OnPropertyChanged("EventPeriod")
                End If
            End Set
        End Property
        Private _eventPeriod As Guid

        <DataMember()>
        Public Property EventPeriodDsc As String
            Get
                Return _eventPeriodDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_eventPeriodDsc, value) Then
                    ' The old value is handed to the tracker before it is overwritten.
                    ChangeTracker.RecordOriginalValue("EventPeriodDsc", _eventPeriodDsc)
                    _eventPeriodDsc = value
                    OnPropertyChanged("EventPeriodDsc")
                End If
            End Set
        End Property
        Private _eventPeriodDsc As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblEvents() As TrackableCollection(Of tblEvent)
            Get
                ' The collection is created on first read, and the fixup handler is attached at
                ' once, so even a lazily created collection keeps children linked.
                If _tblEvents Is Nothing Then
                    _tblEvents = New TrackableCollection(Of tblEvent)()
                    AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                End If
                Return _tblEvents
            End Get
            Set(ByVal value As TrackableCollection(Of tblEvent))
                If Not Object.ReferenceEquals(_tblEvents, value) Then
                    ' Replacing the whole collection is allowed only while tracking is off, as
                    ' during deserialization before OnDeserializedMethod enables it.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblEvents IsNot Nothing Then
                        ' Unhooks the old collection so its later edits no longer touch this
                        ' entity.
                        RemoveHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                    End If
                    _tblEvents = value
                    If _tblEvents IsNot Nothing Then
                        AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                    End If
                    ' Raises PropertyChanged without marking the entity Modified.
                    OnNavigationPropertyChanged("tblEvents")
                End If
            End Set
        End Property
        Private _tblEvents As TrackableCollection(Of tblEvent)

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted states are kept as they are, so an unsaved insert is never
            ' downgraded to an update. Any other state becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private and is reached only through INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first use with its state-change handler attached. The setter below
                ' keeps that subscription on whichever tracker is current.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

                _changeTracker = value

                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Entering Deleted empties tblEvents, and the fixup then detaches each child from this
            ' period.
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

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' While this flag is set, FixuptblEvents returns at once. The serializer fills the
            ' collection, and the children's back references already come from the data.
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on only after the whole object is read, so filling the
            ' properties during reading records no changes.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clears out the Navigation Properties on the Detached object.  This is often needed when a detached disconnected graph
        ''' is being merged into an existing context so that any stale data does not hang around or if a detached graph is being Deleted and you
        ''' want to bypass the referential constraint tests when SaveChanges is called.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' Relies on the collection's change notification from Clear to run FixuptblEvents for
            ' the removed children.
            Me.tblEvents.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblEvents(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
            ' Skipped during deserialization so that rebuilding the graph is not logged as user
            ' edits.
            If IsDeserializing Then Return

            If e.NewItems IsNot Nothing Then
                For Each item As tblEvent In e.NewItems
                    ' Points each new child at this period, keeping both sides of the association
                    ' in step.
                    item.tblEventPeriod = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' An untracked child starts tracking when it joins a tracked parent,
                            ' so its own changes are recorded too.
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEvents", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblEvent In e.OldItems
                    ' The back reference is cleared only if it still points here, so a child
                    ' already moved to another period keeps its new parent.
                    If ReferenceEquals(item.tblEventPeriod, Me) Then
                        item.tblEventPeriod = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Removals are logged only while tracking is on, matching the rule for
                        ' additions above.
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEvents", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
