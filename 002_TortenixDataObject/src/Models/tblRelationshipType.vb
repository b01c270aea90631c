' Defines a relationship-type record that combines an editable description, archive flag,
' online-availability flag and sort position with four child collections: pupils and online
' application lines, each split into a Parent1 and a Parent2 side. Every scalar setter reports the
' old value to the attached ObjectChangeTracker and raises PropertyChanged. Every collection
' change runs a fixup handler that sets or clears the child's back-reference and records the
' addition or removal. Marking the record Deleted empties all four collections, which in turn
' detaches the children. While DataContract deserialization is running, fixups are suppressed, and
' tracking is switched on once it finishes; Clone relies on this by serializing and reading back.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' Is a serializable, change-tracked entity that also serves as a record card. IsReference lets
''' objects that are shared or cyclic in the graph, such as a pupil that points back here, serialize
''' once and be restored as the same instance. The KnownType entries let the serializer accept the
''' two child types found in the collections.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(Tortenix.DataObject.Models.tblPupil))>
<KnownType(GetType(Tortenix.DataObject.Models.tblOnlineApplicationLine))>
Public Class tblRelationshipType
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Assigns a fresh key and a non-Nothing description through the property setters, so these
    ''' initial values pass through the same equality check, key guard and change notification as
    ''' any later assignment.
    ''' </summary>
    Public Sub New()
        RelationshipType = Guid.NewGuid()
        RelationshipTypeDsc = ""
    End Sub

    ''' <summary>
    ''' Is the entity key. It can change only while tracking is off or while the tracker state is
    ''' Added; in any other tracked state, assigning a different value throws.
    ''' </summary>
    <DataMember()>
    Public Property RelationshipType As Guid
        Get
            Return _relationshipType
        End Get
        Set
            ' Object.Equals boxes both Guids and compares their values, so assigning the current
            ' key again does nothing and cannot trigger the exception below.
            If Not Object.Equals(_relationshipType, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'RelationshipType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _relationshipType = Value
                OnPropertyChanged("RelationshipType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the key value; EntityKey reads it directly, so it returns the same value as
    ''' RelationshipType.
    ''' </summary>
    Private _relationshipType As Guid

    ''' <summary>
    ''' Holds the description text, which RecordCardDsc also exposes to record-card consumers.
    ''' </summary>
    <DataMember()>
    Public Property RelationshipTypeDsc As String
        Get
            Return _relationshipTypeDsc
        End Get
        Set
            If Not Object.Equals(_relationshipTypeDsc, value) Then
                ' The old value is handed to the tracker before it is overwritten; after the
                ' assignment the previous description would be lost. The same order is used by
                ' every scalar setter below.
                ChangeTracker.RecordOriginalValue("RelationshipTypeDsc", _relationshipTypeDsc)
                _relationshipTypeDsc = Value
                OnPropertyChanged("RelationshipTypeDsc")
            End If
        End Set
    End Property

    Private _relationshipTypeDsc As String

    ''' <summary>
    ''' Is the archive flag, read and written through GetArchive and SetArchive; a value change is
    ''' tracked like any other field.
    ''' </summary>
    <DataMember()>
    Public Property archive As Boolean
        Get
            Return _archive
        End Get
        Set
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("archive", _archive)
                _archive = Value
                OnPropertyChanged("archive")
            End If
        End Set
    End Property

    Private _archive As Boolean

    <DataMember()>
    Public Property AvailableOnline As Boolean
        Get
            Return _availableOnline
        End Get
        Set
            If Not Object.Equals(_availableOnline, value) Then
                ChangeTracker.RecordOriginalValue("AvailableOnline", _availableOnline)
                _availableOnline = Value
                OnPropertyChanged("AvailableOnline")
            End If
        End Set
    End Property

    Private _availableOnline As Boolean

    ''' <summary>
    ''' Is a Short, so values outside -32768 to 32767 cannot be stored; the equality check boxes
    ''' both sides before comparing.
    ''' </summary>
    <DataMember()>
    Public Property Position As Short
        Get
            Return _position
        End Get
        Set
            If Not Object.Equals(_position, value) Then
                ChangeTracker.RecordOriginalValue("Position", _position)
                _position = Value
                OnPropertyChanged("Position")
            End If
        End Set
    End Property

    Private _position As Short

    ''' <summary>
    ''' Each of the four collection properties creates its collection on first read and hooks its
    ''' fixup handler at once, so items added through any path update the child's back-reference. A
    ''' caller never receives Nothing from these getters, even after the setter has assigned
    ''' Nothing; the next read then replaces it with a new empty collection.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilByParent1RelationshipType As TrackableCollection(Of tblPupil)
        Get
            If _tblPupilByParent1RelationshipType Is Nothing Then
                _tblPupilByParent1RelationshipType = New TrackableCollection(Of tblPupil)()
                AddHandler _tblPupilByParent1RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent1RelationshipType
            End If
            Return _tblPupilByParent1RelationshipType
        End Get
        Set
            ' Replacing the whole collection is allowed only while tracking is off, because the
            ' tracker records individual additions and removals and cannot represent a swapped
            ' instance. The handler moves from the old collection to the new one, so the old
            ' instance no longer fixes up its items.
            If Not Object.ReferenceEquals(_tblPupilByParent1RelationshipType, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilByParent1RelationshipType IsNot Nothing Then
                    RemoveHandler _tblPupilByParent1RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent1RelationshipType
                End If
                _tblPupilByParent1RelationshipType = Value
                If _tblPupilByParent1RelationshipType IsNot Nothing Then
                    AddHandler _tblPupilByParent1RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent1RelationshipType
                End If
                ' Uses the navigation notification, which raises PropertyChanged without moving
                ' the tracker state to Modified.
                OnNavigationPropertyChanged("tblPupilByParent1RelationshipType")
            End If
        End Set
    End Property

    Private _tblPupilByParent1RelationshipType As TrackableCollection(Of tblPupil)

    <DataMember()>
    Public Property tblPupilByParent2RelationshipType As TrackableCollection(Of tblPupil)
        Get
            If _tblPupilByParent2RelationshipType Is Nothing Then
                _tblPupilByParent2RelationshipType = New TrackableCollection(Of tblPupil)()
                AddHandler _tblPupilByParent2RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent2RelationshipType
            End If
            Return _tblPupilByParent2RelationshipType
        End Get
        Set
            If Not Object.ReferenceEquals(_tblPupilByParent2RelationshipType, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilByParent2RelationshipType IsNot Nothing Then
                    RemoveHandler _tblPupilByParent2RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent2RelationshipType
                End If
                _tblPupilByParent2RelationshipType = Value
                If _tblPupilByParent2RelationshipType IsNot Nothing Then
                    AddHandler _tblPupilByParent2RelationshipType.CollectionChanged, AddressOf FixuptblPupilByParent2RelationshipType
                End If
                OnNavigationPropertyChanged("tblPupilByParent2RelationshipType")
            End If
        End Set
    End Property

    Private _tblPupilByParent2RelationshipType As TrackableCollection(Of tblPupil)

    <DataMember()>
    Public Property tblOnlineApplicationLineByParent1RelationshipType As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            If _tblOnlineApplicationLineByParent1RelationshipType Is Nothing Then
                _tblOnlineApplicationLineByParent1RelationshipType = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLineByParent1RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent1RelationshipType
            End If
            Return _tblOnlineApplicationLineByParent1RelationshipType
        End Get
        Set
            If Not Object.ReferenceEquals(_tblOnlineApplicationLineByParent1RelationshipType, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineApplicationLineByParent1RelationshipType IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLineByParent1RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent1RelationshipType
                End If
                _tblOnlineApplicationLineByParent1RelationshipType = Value
                If _tblOnlineApplicationLineByParent1RelationshipType IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLineByParent1RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent1RelationshipType
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLineByParent1RelationshipType")
            End If
        End Set
    End Property

    Private _tblOnlineApplicationLineByParent1RelationshipType As TrackableCollection(Of tblOnlineApplicationLine)

    <DataMember()>
    Public Property tblOnlineApplicationLineByParent2RelationshipType As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            If _tblOnlineApplicationLineByParent2RelationshipType Is Nothing Then
                _tblOnlineApplicationLineByParent2RelationshipType = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLineByParent2RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent2RelationshipType
            End If
            Return _tblOnlineApplicationLineByParent2RelationshipType
        End Get
        Set
            If Not Object.ReferenceEquals(_tblOnlineApplicationLineByParent2RelationshipType, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineApplicationLineByParent2RelationshipType IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLineByParent2RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent2RelationshipType
                End If
                _tblOnlineApplicationLineByParent2RelationshipType = Value
                If _tblOnlineApplicationLineByParent2RelationshipType IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLineByParent2RelationshipType.CollectionChanged, AddressOf FixuptblOnlineApplicationLineByParent2RelationshipType
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLineByParent2RelationshipType")
            End If
        End Set
    End Property

    Private _tblOnlineApplicationLineByParent2RelationshipType As TrackableCollection(Of tblOnlineApplicationLine)

    ''' <summary>
    ''' Moves the tracker to Modified only from states other than Added and Deleted. For example,
    ''' editing the description of a new record leaves it Added, and editing a deleted one leaves it
    ''' Deleted. The event is raised in every case.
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

    ''' <summary>
    ''' The event is Private but still fires for subscribers that attach through the
    ''' INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Creates the tracker lazily, so reading it never returns Nothing, and subscribes to its state
    ''' changes so deletion can clear the collections. The setter moves that subscription to the new
    ''' tracker and accepts Nothing; the next read then creates a fresh tracker.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = Value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' The NonSerialized mark affects only the binary formatter. DataContract serialization carries
    ''' the tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Runs before the state changes. Clearing the collections on the way to Deleted raises their
    ''' Remove events, so each child's back-reference to this record is cleared and each removal is
    ''' recorded.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Is true only between the OnDeserializing and OnDeserialized callbacks, and the fixup
    ''' handlers check it.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set
            _isDeserializing = Value
        End Set
    End Property

    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Is called by the serializer before members are populated, so the items it places into the
    ''' collections do not trigger back-reference writes or tracker records.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Is called after all members are read. It ends the suppression and switches tracking on, so a
    ''' deserialized record, including a Clone result, starts tracked and from then on refuses
    ''' collection replacement and key changes unless it is Added.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Reads each collection through its getter, which creates any collection that is still
    ''' Nothing, then clears it. Each Clear goes through the collection's change event, and the
    ''' fixup handlers read e.OldItems from it.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblPupilByParent1RelationshipType.Clear()
        tblPupilByParent2RelationshipType.Clear()
        tblOnlineApplicationLineByParent1RelationshipType.Clear()
        tblOnlineApplicationLineByParent2RelationshipType.Clear()

    End Sub

    ''' <summary>
    ''' Keeps each pupil's Parent1 reference in step with membership of this collection. When
    ''' tracking is on, it also makes sure that each added pupil is tracked and records the change
    ''' under the collection's property name. The other three fixup handlers follow the same pattern
    ''' for their own collection and reference.
    ''' </summary>
    Private Sub FixuptblPupilByParent1RelationshipType(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' NewItems is Nothing for changes that add nothing, such as a plain removal, so this
        ' branch is skipped for those.
        If e.NewItems IsNot Nothing Then
            For Each newItem As tblPupil In e.NewItems
                newItem.tblRelationshipTypeByParent1RelationshipType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        ' Starts tracking on the child first, so a pupil added to a tracked record
                        ' does not stay untracked while its relationship is recorded.
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilByParent1RelationshipType", newItem)
                End If
            Next
        End If

        ' OldItems can be Nothing, for example for a reset notification, in which case no
        ' back-reference is cleared and no removal is recorded.
        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblPupil In e.OldItems
                ' Clears the reference only if it still points here. If the pupil has already been
                ' assigned to a different relationship type, that newer link is left intact.
                If ReferenceEquals(oldItem.tblRelationshipTypeByParent1RelationshipType, Me) Then
                    oldItem.tblRelationshipTypeByParent1RelationshipType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilByParent1RelationshipType", oldItem)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilByParent2RelationshipType(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblPupil In e.NewItems
                newItem.tblRelationshipTypeByParent2RelationshipType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilByParent2RelationshipType", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblPupil In e.OldItems
                If ReferenceEquals(oldItem.tblRelationshipTypeByParent2RelationshipType, Me) Then
                    oldItem.tblRelationshipTypeByParent2RelationshipType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilByParent2RelationshipType", oldItem)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblOnlineApplicationLineByParent1RelationshipType(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblOnlineApplicationLine In e.NewItems
                newItem.tblRelationshipTypeByParent1RelationshipType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLineByParent1RelationshipType", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblOnlineApplicationLine In e.OldItems
                If ReferenceEquals(oldItem.tblRelationshipTypeByParent1RelationshipType, Me) Then
                    oldItem.tblRelationshipTypeByParent1RelationshipType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLineByParent1RelationshipType", oldItem)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblOnlineApplicationLineByParent2RelationshipType(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblOnlineApplicationLine In e.NewItems
                newItem.tblRelationshipTypeByParent2RelationshipType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLineByParent2RelationshipType", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblOnlineApplicationLine In e.OldItems
                If ReferenceEquals(oldItem.tblRelationshipTypeByParent2RelationshipType, Me) Then
                    oldItem.tblRelationshipTypeByParent2RelationshipType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLineByParent2RelationshipType", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Exposes the description as the record card's display text, so it follows any change to
    ''' RelationshipTypeDsc.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return RelationshipTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Uses the entity key as the card identifier, so it changes whenever RelationshipType changes.
    ''' </summary>
    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get

            Return RelationshipType

        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed column label; GetRecordKey returns the same text.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Relationship Type"
        End Get
    End Property

    ''' <summary>
    ''' VB names are case-insensitive, so Me is needed to reach the property: a bare name would
    ''' resolve to the parameter. Going through the property means the change is tracked and marks
    ''' the record Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return archive
    End Function

    ''' <summary>
    ''' Passes deletion to MarkAsDeleted. A resulting change to the Deleted state reaches
    ''' HandleObjectStateChanging, which empties the child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _relationshipType
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Relationship Type"
    End Function

    ''' <summary>
    ''' Lists only the editable scalar properties. The key and the four collections are left out. A
    ''' new list is built on each call, so callers can change it freely.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lst As New List(Of String)

        lst.Add("RelationshipTypeDsc")
        lst.Add("archive")
        lst.Add("AvailableOnline")
        lst.Add("Position")

        Return lst
    End Function

    ''' <summary>
    ''' Ignores the supplied name and returns Nothing for every input. The lowercased copy is
    ''' computed but never read.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim lower = ForeignKeyPropertyName.ToLower

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Chooses a collection by the entity's exact runtime type, so a subclass of a child type
    ''' matches no branch, and the first branch whose test passes decides which collection receives
    ''' the entity. Adding through the collection runs its fixup handler. Any other type leaves
    ''' every collection unchanged and returns False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType

        If entityType = GetType(Tortenix.DataObject.Models.tblPupil) Then
            tblPupilByParent1RelationshipType.Add(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblPupil) Then
            tblPupilByParent2RelationshipType.Add(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblOnlineApplicationLine) Then
            tblOnlineApplicationLineByParent1RelationshipType.Add(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblOnlineApplicationLine) Then
            tblOnlineApplicationLineByParent2RelationshipType.Add(Entity)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Uses the same type dispatch as AddEntityToCollection. The result is True whenever the type
    ''' matches, even if the entity was not in that collection, because the return value of Remove
    ''' is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType

        If entityType = GetType(Tortenix.DataObject.Models.tblPupil) Then
            tblPupilByParent1RelationshipType.Remove(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblPupil) Then
            tblPupilByParent2RelationshipType.Remove(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblOnlineApplicationLine) Then
            tblOnlineApplicationLineByParent1RelationshipType.Remove(Entity)
            Return True
        ElseIf entityType = GetType(Tortenix.DataObject.Models.tblOnlineApplicationLine) Then
            tblOnlineApplicationLineByParent2RelationshipType.Remove(Entity)
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Copies the record by writing it with a DataContractSerializer and reading it back. Every
    ''' DataMember is copied, including the tracker and the four collections with their children,
    ''' and IsReference keeps shared instances shared within the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim cloner As New Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblRelationshipType))

        Using ms As New System.IO.MemoryStream

            cloner.WriteObject(ms, Me)
            ' Rewinds the stream after writing; without this, the read would start at the end of
            ' the data and fail.
            ms.Position = 0

            ' The deserialization callbacks run during this read, so the copy ends with tracking
            ' enabled, whatever the tracking state of the original.
            Return DirectCast(cloner.ReadObject(ms), Tortenix.DataObject.Models.tblRelationshipType)

        End Using

    End Function

End Class
End Namespace
