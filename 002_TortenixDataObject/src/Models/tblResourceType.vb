' Keeps one resource type record as a change-tracked entity that belongs to one tblResourceGroup
' and owns collections of tblResourceHireLoanRequirement and tblResource children. The
' ResourceGroup key and the tblResourceGroup object are kept in step from both sides: setting the
' object copies its key into ResourceGroup, and setting a key that no longer matches drops the
' object. Setting the object also moves this type from the old group's tblResourceTypes to the new
' one's, while the two child collections set their items' tblResourceType through
' CollectionChanged handlers. Every fixup stands down while the deserialising flag is set, and
' tracking is turned on once deserialisation ends.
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
    ''' IsReference lets the group, the children and this type, which refer to each other, be
    ''' serialised once each; the KnownType list names the three related entity types the graph may
    ''' hold.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblResourceGroup))>
    <KnownType(GetType(tblResourceHireLoanRequirement))>
    <KnownType(GetType(tblResource))>
    Public Class tblResourceType
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property ResourceType() As System.Guid
            Get
                Return _resourceType
            End Get
            Set(ByVal value As System.Guid)
                If (Not Object.Equals(_resourceType, value)) Then
                    ' Changing the key is refused once tracking is on unless the record is still
                    ' Added; a tracked type in the Unchanged state throws here with its key
                    ' untouched.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ResourceType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _resourceType = value
                    OnPropertyChanged("ResourceType")
                End If
            End Set
        End Property
        Private _resourceType As System.Guid

        <DataMember()>
        Public Property ResourceTypeDsc() As String
            Get
                Return _resourceTypeDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_resourceTypeDsc, value)) Then
                    ' The previous text is recorded first, so the tracker holds the value from
                    ' before this edit.
                    ChangeTracker.RecordOriginalValue("ResourceTypeDsc", _resourceTypeDsc)
                    _resourceTypeDsc = value
                    OnPropertyChanged("ResourceTypeDsc")
                End If
            End Set
        End Property
        Private _resourceTypeDsc As String

        <DataMember()>
        Public Property ResourceGroup() As System.Guid
            Get
                Return _resourceGroup
            End Get
            Set(ByVal value As System.Guid)
                If (Not Object.Equals(_resourceGroup, value)) Then
                    ' The old key is recorded before any navigation clean-up, so the tracker keeps
                    ' the key as it was before this assignment.
                    ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                    ' If an attached group object carries a different key from the one being
                    ' assigned, the object is dropped so key and object cannot disagree; for
                    ' example with group A attached, assigning B's Guid clears tblResourceGroup,
                    ' whose fixup removes this type from A's tblResourceTypes. During
                    ' deserialisation the check is skipped because object and key arrive
                    ' separately.
                    If Not IsDeserializing AndAlso Me.tblResourceGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceGroup.ResourceGroup, value) Then
                        Me.tblResourceGroup = Nothing
                    End If
                    ' When FixuptblResourceGroup calls this setter with the new group's own key,
                    ' the check above finds a match, so the object is kept and no second clearing
                    ' happens.
                    _resourceGroup = value
                    OnPropertyChanged("ResourceGroup")
                End If
            End Set
        End Property
        Private _resourceGroup As System.Guid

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
        Public Property tblResourceGroup() As tblResourceGroup
            Get
                Return _tblResourceGroup
            End Get
            Set(ByVal value As tblResourceGroup)
                ' Only a different object instance triggers fixup; reassigning the same group does
                ' nothing.
                If Not Object.ReferenceEquals(_tblResourceGroup, value) Then
                    ' The old group is kept so the fixup can take this type out of that group's
                    ' collection after the field already points at the new one.
                    Dim previousValue = _tblResourceGroup
                    _tblResourceGroup = value
                    ' Fixup runs after the field is set because it reads Me.tblResourceGroup to
                    ' find the new group and its key.
                    FixuptblResourceGroup(previousValue)
                    OnNavigationPropertyChanged("tblResourceGroup")
                End If
            End Set

        End Property
        Private _tblResourceGroup As tblResourceGroup

        <DataMember()>
        Public Property tblResourceHireLoanRequirements() As TrackableCollection(Of tblResourceHireLoanRequirement)
            Get
                ' Made on first read and hooked to its handler at once, so the getter never
                ' returns Nothing and every later add or remove goes through the fixup.
                If _tblResourceHireLoanRequirements Is Nothing Then
                    _tblResourceHireLoanRequirements = New TrackableCollection(Of tblResourceHireLoanRequirement)
                    AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
                End If
                Return _tblResourceHireLoanRequirements
            End Get
            Set(ByVal value As TrackableCollection(Of tblResourceHireLoanRequirement))
                If Not Object.ReferenceEquals(_tblResourceHireLoanRequirements, value) Then
                    ' Replacing a whole child collection is refused while tracking is on, since
                    ' tracked additions and removals refer to the items of the current one.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler follows the collection; items already in an assigned collection
                    ' raise no event and so keep whatever tblResourceType they had.
                    If _tblResourceHireLoanRequirements IsNot Nothing Then
                        RemoveHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
                    End If
                    _tblResourceHireLoanRequirements = value
                    If _tblResourceHireLoanRequirements IsNot Nothing Then
                        AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
                    End If
                    OnNavigationPropertyChanged("tblResourceHireLoanRequirements")
                End If
            End Set
        End Property
        Private _tblResourceHireLoanRequirements As TrackableCollection(Of tblResourceHireLoanRequirement)

        <DataMember()>
        Public Property tblResources() As TrackableCollection(Of tblResource)
            Get
                If _tblResources Is Nothing Then
                    _tblResources = New TrackableCollection(Of tblResource)
                    AddHandler _tblResources.CollectionChanged, AddressOf FixuptblResources
                End If
                Return _tblResources
            End Get
            Set(ByVal value As TrackableCollection(Of tblResource))
                If Not Object.ReferenceEquals(_tblResources, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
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
            ' Edits to an Added or Deleted record leave its state alone; any other state turns
            ' into Modified.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes notify listeners without marking the record Modified; the fixup
        ''' methods do the tracking for them.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker is serialised through the DataMember on the ChangeTracker property, while
        ''' this backing field is marked NonSerialized.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Built on first use with the deletion handler attached, so clean-up on delete
                ' needs no setup by callers.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Unhooking first keeps a replaced tracker from triggering clean-up on this
                ' record.
                If (_changeTracker IsNot Nothing) Then RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Moving to Deleted detaches the group and both child collections, so no related
            ' entity keeps pointing at a deleted type.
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
        ''' Set before members are filled, so every fixup method returns early while the serializer
        ''' rebuilds the links.
        ''' </summary>
        <OnDeserializing()> Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me._isDeserializing = True
        End Sub

        <OnDeserialized()> Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me._isDeserializing = False
            ' Tracking starts once the whole graph is back, so a deserialised or cloned type
            ' records its first edit.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Going through the property runs FixuptblResourceGroup, which removes this type from
            ' the group's tblResourceTypes and records the change.
            Me.tblResourceGroup = Nothing
            ' Clearing through the collections lets their change handlers release the children.
            tblResourceHireLoanRequirements.Clear()
            tblResources.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblResourceGroup(ByVal previousValue As tblResourceGroup)
            If IsDeserializing Then
                Return
            End If

            ' The Contains check avoids asking the old group to remove a type it no longer holds,
            ' for example when this fixup was reached from that group's own removal.
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceTypes.Contains(Me) Then
                previousValue.tblResourceTypes.Remove(Me)
            End If

            If Me.tblResourceGroup IsNot Nothing Then
                ' The Contains check stops a second add when the group side started the link.
                If Not Me.tblResourceGroup.tblResourceTypes.Contains(Me) Then
                    Me.tblResourceGroup.tblResourceTypes.Add(Me)
                End If
                ' Copies the group's key into ResourceGroup, whose setter then finds object and
                ' key matching and keeps the object.
                ResourceGroup = Me.tblResourceGroup.ResourceGroup
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the recorded original group is the one now set, the link has been put back
                ' and its record is dropped; otherwise the group before this change is recorded.
                ' For example, once a move from A to B has recorded A, moving back to A finds A
                ' recorded and removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblResourceGroup") AndAlso ChangeTracker.OriginalValues("tblResourceGroup") Is Me.tblResourceGroup Then
                    ChangeTracker.OriginalValues.Remove("tblResourceGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblResourceGroup", previousValue)
                End If
                ' A group joined to a tracked type is started tracking as well, so its own edits
                ' are recorded.
                If Me.tblResourceGroup IsNot Nothing AndAlso Not Me.tblResourceGroup.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblResourceGroup.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblResourceHireLoanRequirements(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResourceHireLoanRequirement In e.NewItems
                    ' Each added requirement is pointed at this type, which keeps both ends of the
                    ' link in step however the add was made.
                    item.tblResourceType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanRequirements", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblResourceHireLoanRequirement In e.OldItems
                    ' Only a requirement still pointing here is cleared; one already moved to
                    ' another type keeps its new owner.
                    If Object.ReferenceEquals(item.tblResourceType, Me) Then
                        item.tblResourceType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanRequirements", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblResources(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResource In e.NewItems
                    ' The same rule holds for resources: the added item's tblResourceType is set
                    ' to this type, and under tracking it is started and recorded as an addition.
                    item.tblResourceType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblResources", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblResource In e.OldItems
                    ' A resource already reassigned to a different type keeps that reference; only
                    ' one still pointing here is released.
                    If Object.ReferenceEquals(item.tblResourceType, Me) Then
                        item.tblResourceType = Nothing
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
            ' Each new type gets its own fresh Guid as key, set through the property so the change
            ' is announced.
            Me.ResourceType = System.Guid.NewGuid()
            ' The description starts as an empty string rather than Nothing, so RecordCardDsc
            ' returns a string on a new record.
            Me.ResourceTypeDsc = ""
            Me.ResourceGroup = Nothing
        End Sub

        ''' <summary>
        ''' Gets the Record Card Description
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.ResourceTypeDsc
            End Get
        End Property

        ''' <summary>
        ''' Gets the Record Card Table Unique Identifier 
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.ResourceType
            End Get
        End Property

        ''' <summary>
        ''' Gets the Record Card Table Unique Identifier Column Name
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' NameOf gives the text "ResourceType" and follows the property name if it is
                ' renamed.
                Return NameOf(Me.ResourceType)
            End Get
        End Property

        ''' <summary>
        ''' Sets the object Archive Property
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            ' The property is used so the change is recorded and announced, which a direct field
            ' write would skip.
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
            ' If this moves the tracker to Deleted, HandleObjectStateChanging then detaches the
            ' group and clears both child collections.
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Gets the Entity Primary  Key
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' The key is read from the field, so no tracker is created just to fetch it.
            Return Me._resourceType
        End Function

        ''' <summary>
        ''' Gets the Entity Display Name
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Resource Type"
        End Function

        ''' <summary>
        ''' Gets a collection of properties bound to the entity to apply through the UI
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            ' A fresh list is built on each call; ResourceGroup is included as the foreign key the
            ' UI binds, while the primary key is left out.
            Dim DataboundProperties As New System.Collections.Generic.List(Of String)

            DataboundProperties.Add(NameOf(Me.ResourceTypeDsc))
            DataboundProperties.Add(NameOf(Me.ResourceGroup))
            DataboundProperties.Add(NameOf(Me.Archive))

            Return DataboundProperties

        End Function

        ''' <summary>
        ''' Gets the parent entity type of a foreign key property
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            'Convert parameter to lowercase, for easier comparison
            Dim ForeignKeyPropertyNameLower As String = ForeignKeyPropertyName.ToLower()

            ' The name is lowered first, so "ResourceGroup", "resourcegroup" and "RESOURCEGROUP"
            ' all resolve to tblResourceGroup; a Nothing argument throws from ToLower before this
            ' point.
            Select Case ForeignKeyPropertyNameLower
                Case "resourcegroup"
                    Return GetType(tblResourceGroup)
            End Select

            ' Any other property name, including this type's own key, gives Nothing.
            Return Nothing

        End Function

        ''' <summary>
        ''' Gets the Entity's plural name
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            'Get Entity's DB Table name
            Return "tblResourceTypes"

        End Function

        ''' <summary>
        ''' Adds Specific Entity Type to the Entity
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            'Get Entity Type
            Dim EntityType As Type = Entity.GetType()

            'Add Child Object to Collection Based On Type
            If EntityType Is GetType(tblResourceHireLoanRequirement) Then
                ' Types are matched exactly, so a subclass falls through to False; adding through
                ' the collection lets its handler link the child.
                Me.tblResourceHireLoanRequirements.Add(DirectCast(Entity, tblResourceHireLoanRequirement))
                Return True
            End If
            ' An entity that is neither child type leaves both collections untouched and returns
            ' False.
            If EntityType Is GetType(tblResource) Then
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
            If EntityType Is GetType(tblResourceHireLoanRequirement) Then
                Me.tblResourceHireLoanRequirements.Remove(DirectCast(Entity, tblResourceHireLoanRequirement))
                Return True
            End If
            If EntityType Is GetType(tblResource) Then
                ' True is returned on a type match even if the resource was not in the collection.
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
            Dim EntitySerialiser As DataContractSerializer = New DataContractSerializer(GetType(tblResourceType))

            'Create a New Stream
            Using EntityStream As New System.IO.MemoryStream()

                'Write the The Entity To the Stream
                EntitySerialiser.WriteObject(EntityStream, Me)

                'Set Stream Position to Origin
                EntityStream.Position = 0

                'Read the Entity from the Stream
                Return DirectCast(EntitySerialiser.ReadObject(EntityStream), tblResourceType)

            End Using

        End Function

    End Class

End Namespace
