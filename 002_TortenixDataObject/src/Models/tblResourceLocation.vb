' Holds one resource location record as a change-tracked entity that can be bound to a UI and
' serialised as a data contract. Each property setter compares the new value with the stored one
' and, on a real change, records the old value with the ChangeTracker before raising
' PropertyChanged, which also moves the tracker state to Modified. The tblResources collection is
' watched through its CollectionChanged event, so adding or removing a tblResource keeps that
' child's back-reference and the tracker's collection records in step. Deserialisation sets a flag
' that silences this fixup and then turns tracking on, and Clone relies on the same steps for its
' copy.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Linq
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' IsReference on the data contract lets a location and its tblResource children, which point
    ''' back to it, be written once each instead of looping; KnownType lets the serializer accept
    ''' tblResource objects in the graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblResource))>
    Public Class tblResourceLocation
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property ResourceLocation() As System.Guid
            Get
                Return _resourceLocation
            End Get
            Set(ByVal value As System.Guid)
                ' Guids compare by value, so assigning the same key again does nothing and raises
                ' no event.
                If (Not Object.Equals(_resourceLocation, value)) Then
                    ' The key may only change while tracking is off or the entity is still Added;
                    ' for example a tracked location in the Unchanged state throws here before any
                    ' field is touched.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ResourceLocation' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _resourceLocation = value
                    OnPropertyChanged("ResourceLocation")
                End If
            End Set
        End Property
        Private _resourceLocation As System.Guid

        <DataMember()>
        Public Property ResourceLocationDsc() As String
            Get
                Return _resourceLocationDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_resourceLocationDsc, value)) Then
                    ' The old text is recorded before the field is overwritten, so the tracker
                    ' keeps the value as it was before this change.
                    ChangeTracker.RecordOriginalValue("ResourceLocationDsc", _resourceLocationDsc)
                    _resourceLocationDsc = value
                    OnPropertyChanged("ResourceLocationDsc")
                End If
            End Set
        End Property
        Private _resourceLocationDsc As String

        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If (Not Object.Equals(_archive, value)) Then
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
        Public Property tblResources() As TrackableCollection(Of tblResource)
            Get
                ' The collection is created on first read and hooked to the fixup handler at once,
                ' so the getter always hands back a non-null collection whose changes are watched.
                If _tblResources Is Nothing Then
                    _tblResources = New TrackableCollection(Of tblResource)
                    AddHandler _tblResources.CollectionChanged, AddressOf FixuptblResources
                End If
                Return _tblResources
            End Get
            Set(ByVal value As TrackableCollection(Of tblResource))
                If Not Object.ReferenceEquals(_tblResources, value) Then
                    ' Swapping the whole collection is only allowed while tracking is off, because
                    ' the tracker's records refer to items of the current collection.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler moves from the old collection to the new one; items already
                    ' inside the new collection raise no CollectionChanged, so this assignment
                    ' does not set their back-references.
                    If _tblResources IsNot Nothing Then
                        RemoveHandler _tblResources.CollectionChanged, AddressOf FixuptblResources
                    End If
                    _tblResources = value
                    If _tblResources IsNot Nothing Then
                        AddHandler _tblResources.CollectionChanged, AddressOf FixuptblResources
                    End If
                    OnNavigationPropertyChanged("tblResources")
                End If
            End Set
        End Property
        Private _tblResources As TrackableCollection(Of tblResource)

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted states are kept as they are and any other state becomes Modified,
            ' so an Added record stays Added however many fields are edited.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify listeners and leave the tracker state alone; their
        ''' bookkeeping is done by the fixup handlers.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker reaches the data contract through the ChangeTracker property below, which
        ''' carries DataMember, while this backing field itself is marked NonSerialized.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is made on first use and the state-change handler is attached here,
                ' so deletion clean-up works without any setup by the caller.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Unhooking before replacing means the previous tracker no longer drives clean-up
                ' on this entity.
                If (_changeTracker IsNot Nothing) Then RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Only the move to Deleted triggers clean-up; detaching the children lets each
            ' tblResource drop its reference to this location through the fixup handler.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Runs before the serializer fills any member, so the fixup handler ignores the collection
        ''' being rebuilt and records no additions for items that were already there.
        ''' </summary>
        <OnDeserializing()> Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me._isDeserializing = True
        End Sub

        <OnDeserialized()> Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me._isDeserializing = False
            ' Tracking is switched on after the graph is complete, so a deserialised or cloned
            ' location records its first edit.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Clearing goes through the collection, so its change event lets the fixup handler
            ' release the children.
            tblResources.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblResources(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            ' While deserialising, items arrive already linked, so setting back-references or
            ' recording them again is skipped.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResource In e.NewItems
                    ' Each added resource is pointed at this location, keeping both ends of the
                    ' link consistent whichever end the caller changed.
                    item.tblResourceLocation = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A child that joins a tracked parent is started tracking too, so its own
                        ' later edits are recorded.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResources", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblResource In e.OldItems
                    ' The back-reference is cleared only if it still points here; a resource
                    ' already moved to another location refers to that one and keeps it.
                    If Object.ReferenceEquals(item.tblResourceLocation, Me) Then
                        item.tblResourceLocation = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblResources", item)
                    End If
                Next
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Gets and sets the default values.
        ''' </summary>
        Public Sub New()
            ' Each new location gets its own fresh Guid as key, set through the property so the
            ' change is announced.
            Me.ResourceLocation = System.Guid.NewGuid()
            ' The description starts as an empty string rather than Nothing, so RecordCardDsc has
            ' a string to return on a new record.
            Me.ResourceLocationDsc = ""
        End Sub

        ''' <summary>
        ''' Gets the Record Card Description
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.ResourceLocationDsc
            End Get
        End Property

        ''' <summary>
        ''' Gets the Record Card Table Unique Identifier 
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.ResourceLocation
            End Get
        End Property

        ''' <summary>
        ''' Gets the Record Card Table Unique Identifier Column Name
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' NameOf yields the text "ResourceLocation" and follows the property name if it is
                ' renamed.
                Return NameOf(Me.ResourceLocation)
            End Get
        End Property

        ''' <summary>
        ''' Sets the object Archive Property
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            ' Going through the property keeps the change recording and notification that a direct
            ' field write would skip.
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Gets the object Archive  Property
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Delete Entity 
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            ' If this moves the tracker to Deleted, HandleObjectStateChanging then empties
            ' tblResources.
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Gets the Entity Primary  Key
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the field directly, so no tracker is created just to fetch the key.
            Return Me._resourceLocation
        End Function

        ''' <summary>
        ''' Gets the Entity Display Name
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Resource Location"
        End Function

        ''' <summary>
        ''' Gets a collection of properties bound to the entity to apply through the UI
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            ' A new list is built on each call, so callers may change it freely; the key column is
            ' left out of it.
            Dim DataboundProperties As New System.Collections.Generic.List(Of String)

            DataboundProperties.Add(NameOf(Me.ResourceLocationDsc))
            DataboundProperties.Add(NameOf(Me.Archive))

            Return DataboundProperties

        End Function

        ''' <summary>
        ''' Gets the parent entity type of a foreign key property
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            'Convert parameter to lowercase, for easier comparison
            Dim ForeignKeyPropertyNameLower As String = ForeignKeyPropertyName.ToLower()

            Return Nothing

        End Function

        ''' <summary>
        ''' Gets the Entity's plural name
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            'Get Entity's DB Table name
            Return ""

        End Function

        ''' <summary>
        ''' Adds Specific Entity Type to the Entity
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            'Get Entity Type
            Dim EntityType As Type = Entity.GetType()

            'Add Child Object to Collection Based On Type
            If EntityType Is GetType(tblResource) Then
                ' The type check is an exact match, so a subclass of tblResource falls through and
                ' returns False; adding through the collection lets the fixup handler link the
                ' child.
                Me.tblResources.Add(DirectCast(Entity, tblResource))
                Return True
            End If

            'If Entity Not Handled then return false
            Return False

        End Function

        ''' <summary>
        ''' Remove Entity Type  from the Entity
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            'Get Entity Type
            Dim EntityType As Type = Entity.GetType()

            'Remove Child Object From  Collection Based On Type
            If EntityType Is GetType(tblResource) Then
                ' True is returned whenever the type matches, whether or not the resource was in
                ' the collection.
                Me.tblResources.Remove(DirectCast(Entity, tblResource))
                Return True
            End If
            Return False

        End Function

        ''' <summary>
        ''' Clone Method to Clone the Entity as a detached Object from the datacontext
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            'Create new Entity Serialiser
            Dim EntitySerialiser As DataContractSerializer = New DataContractSerializer(GetType(tblResourceLocation))

            'Create a New Stream
            Using EntityStream As New System.IO.MemoryStream()

                'Write the The Entity To the Stream
                EntitySerialiser.WriteObject(EntityStream, Me)

                'Set Stream Position to Origin
                EntityStream.Position = 0

                'Read the Entity from the Stream
                Return DirectCast(EntitySerialiser.ReadObject(EntityStream), tblResourceLocation)

            End Using

        End Function

    End Class

End Namespace
