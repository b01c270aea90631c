' A serializable self-tracking entity for one genre record: a Guid key, a description, an archive
' flag and a position, plus a collection of related tblGroup items. Property setters report to an
' ObjectChangeTracker, which records original values and moves the state to Modified; the key may
' change only while tracking is off or the object is Added. Items added to or removed from
' tblGroups raise CollectionChanged, and the fixup handler then sets or clears each item's
' back-reference and records the change when tracking is on. Cloning round-trips through
' DataContractSerializer, and the deserialization callbacks suspend fixup while reading and switch
' tracking on afterwards.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized

Namespace Models

    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblGroup))>
    Public Class tblGenre
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _genre As Guid
        Private _genreDsc As String
        Private _archive As Boolean
        Private _position As Short

        <DataMember()>
        Public Property Genre As Guid
            Get
                Return _genre
            End Get
            Set(value As Guid)
                ' An equal value leaves the object untouched, so reassigning the same key neither
                ' raises PropertyChanged nor changes the tracker state.
                If Not Object.Equals(_genre, value) Then
                    ' The key is guarded instead of recorded: no original value is stored for it,
                    ' so it can only be edited before tracking starts or while the object is still
                    ' Added.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso Not ChangeTracker.State = ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Genre' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _genre = value
                    OnPropertyChanged("Genre")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property GenreDsc As String
            Get
                Return _genreDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_genreDsc, value) Then
                    ' The old value is recorded before the field is overwritten; swapping these
                    ' two lines would store the new value as the original.
                    ChangeTracker.RecordOriginalValue("GenreDsc", _genreDsc)
                    _genreDsc = value
                    OnPropertyChanged("GenreDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Position As Short
            Get
                Return _position
            End Get
            Set(value As Short)
                ' Object.Equals boxes both Short values and compares them by value, so setting 5
                ' over 5 is skipped and does not mark the object Modified.
                If Not Object.Equals(_position, value) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
#End Region

#Region "Navigation Properties"

        Private _tblGroups As TrackableCollection(Of tblGroup)

        <DataMember()>
        Public Property tblGroups As TrackableCollection(Of tblGroup)
            Get
                ' The collection is created on first read, and the handler is attached at once so
                ' that items added to a fresh collection still go through fixup.
                If _tblGroups Is Nothing Then
                    _tblGroups = New TrackableCollection(Of tblGroup)
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                Return _tblGroups
            End Get
            Set(value As TrackableCollection(Of tblGroup))
                If Not ReferenceEquals(_tblGroups, value) Then
                    ' Replacing the whole collection while tracking is on is refused, because the
                    ' swap would bypass the per-item addition and removal records made in
                    ' FixuptblGroups.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler is detached from the old collection so that later edits to it no
                    ' longer rewrite this object's groups.
                    If _tblGroups IsNot Nothing Then
                        RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    _tblGroups = value
                    If _tblGroups IsNot Nothing Then
                        AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    ' Navigation changes raise PropertyChanged but, unlike OnPropertyChanged,
                    ' leave the tracker state alone.
                    OnNavigationPropertyChanged("tblGroups")
                End If
            End Set
        End Property
#End Region

#Region "Constructors and default values"
        Public Sub New()
            ' These assignments go through the setters and the tracking logic. Position = 0
            ' matches the field's default and is skipped, while GenreDsc = "" differs from Nothing
            ' and is stored, so a new instance never holds a Nothing description.
            Genre = Guid.NewGuid
            GenreDsc = ""
            Position = 0
        End Sub

#End Region

#Region "IRecordCard Members"
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return GenreDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Genre
            End Get
        End Property


        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                '
                ' The value returned here must match the name of the ID column ins the database
                '
                Return "Genre"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Returns the backing field directly, the same value that RecordCardID exposes through the
        ''' Genre property.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _genre
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Genre"
        End Function

        ''' <summary>
        ''' A new list is built on each call; it names the editable scalar properties and leaves out
        ''' the key and the tblGroups collection.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ModelPropertiesCollection As New List(Of String)
            ModelPropertiesCollection.Add("GenreDsc")
            ModelPropertiesCollection.Add("Archive")
            ModelPropertiesCollection.Add("Position")
            Return ModelPropertiesCollection
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim FKPropertyName As String
            ' Every name falls through to Case Else and yields Nothing, but a Nothing argument
            ' still fails at ToLower before the Select is reached.
            FKPropertyName = ForeignKeyPropertyName.ToLower
            Select Case FKPropertyName 'Dummy select statement used to fill the Select area 
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function


        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Matching is on the exact runtime type, so only a tblGroup instance itself returns
            ' True; anything else returns False and changes nothing.
            Dim EntityType As Type = Entity.GetType
            Select Case EntityType
                Case GetType(tblGroup)
                    ' Adding through tblGroups raises CollectionChanged, so FixuptblGroups sets
                    ' the item's back-reference and records the addition.
                    Me.tblGroups.Add(DirectCast(Entity, tblGroup))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType
            Select Case EntityType
                Case GetType(tblGroup)
                    ' The result of Remove is ignored, so True is returned even when the item was
                    ' not in the collection.
                    Me.tblGroups.Remove(DirectCast(Entity, tblGroup))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

#End Region

#Region "IObjectWithChangeTracker Members"

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Every DataMember is serialized, including tblGroups and ChangeTracker, and
            ' IsReference keeps shared references shared inside the copied graph.
            Dim xs As New DataContractSerializer(GetType(tblGenre))

            Using memoryStream As New System.IO.MemoryStream()
                ' DataContractSerializer serializes/deserizlizes based on property types and DataMemberAttributes
                ' It does not use getters and setters 
                xs.WriteObject(memoryStream, Me)
                ' The stream is rewound after writing, otherwise ReadObject would start at the end
                ' and find nothing to read.
                memoryStream.Position = 0
                ' Note that Deserialize does NOT call the parameterless constructor for the class.
                Return DirectCast(xs.ReadObject(memoryStream), tblGenre)
            End Using
        End Function

#End Region

#Region "INotifyPropertyChanged Members"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Unchanged or Modified objects become Modified, while Added and Deleted objects keep
            ' their state so they are still inserted or deleted rather than updated.
            If ChangeTracker.State <> ObjectState.Added AndAlso Not ChangeTracker.State = ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' DataContract serialization carries the tracker through the DataMember property; the
        ''' attribute only affects serializers that work on fields.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first access and subscribed at once, so
                ' HandleObjectStateChanging is wired up even when no tracker was assigned.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' When a tracker is swapped, the subscription moves with it, so only the current
                ' tracker's state changes can clear navigation properties.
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
            ' Deleting a genre empties tblGroups; through fixup this clears each group's
            ' back-reference and, with tracking on, records each removal.
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Deserialization Methods"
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
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set before members are read, so filling tblGroups during deserialization skips fixup
            ' and does not record the loaded groups as new additions.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Deserialized copies, including those from Clone, come back with tracking switched
            ' on.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub


#End Region


#Region "Navigation Fixup"

        Protected Overridable Sub ClearNavigationProperties()
            tblGroups.Clear()
        End Sub

        Private Sub FixuptblGroups(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' While reading, the items already carry their serialized references and tracker data,
            ' so fixup must not run again.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                ' Each added item is cast to tblGroup; the handler is only attached to a
                ' TrackableCollection(Of tblGroup).
                For Each item As tblGroup In e.NewItems
                    item.tblGenre = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' An untracked group joining a tracked genre starts tracking so that
                            ' its later edits are recorded as well.
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGroup In e.OldItems
                    ' The back-reference is cleared only while it still points here, so a group
                    ' that has already moved to another genre keeps its new owner.
                    If ReferenceEquals(item.tblGenre, Me) Then
                        item.tblGenre = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
