' Holds an event category as a serializable self-tracking entity: a Guid key, a description, an
' archive flag and a collection of related relationship rows. Property setters pass old values to
' ObjectChangeTracker and move the state to Modified. The key refuses changes while tracking is on
' unless the object is Added. A fixup handler on the child collection keeps each child's back
' reference pointing at this category and records additions and removals while tracking is
' enabled. Deserialization suspends the fixup and switches tracking on when done, and Clone relies
' on this by round-tripping through DataContractSerializer.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblEventCategoryRelationship))>
Public Class tblEventCategory
    Implements IRecordCard
    Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Primitive Properties"

    ''' <summary>
    ''' Backing field for the key; EntityKey reads it directly, bypassing the property and its
    ''' guard.
    ''' </summary>
    Private _eventCategory As Guid
    Private _eventCategoryDsc As String
    Private _archive As Boolean

    <DataMember>
    Public Property EventCategory As Guid
        Get
            Return _eventCategory
        End Get
        Set(value As Guid)
            ' Assigning the same Guid does nothing at all: no exception, no state change and no
            ' event, even while tracked.
            If Not Object.Equals(_eventCategory, value) Then
                ' A tracked object in any state but Added cannot take a new key; an untracked
                ' object can. Unlike the other properties, the old key is not passed to
                ' RecordOriginalValue.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventCategory' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _eventCategory = value
                OnPropertyChanged("EventCategory")
            End If
        End Set
    End Property

    <DataMember>
    Public Property EventCategoryDsc As String
        Get
            Return _eventCategoryDsc
        End Get
        Set(value As String)
            ' Object.Equals treats two Nothings as equal, so that case is a no-op; otherwise the
            ' old text goes to the tracker before it is overwritten.
            If Not Object.Equals(_eventCategoryDsc, value) Then
                ChangeTracker.RecordOriginalValue("EventCategoryDsc", _eventCategoryDsc)
                _eventCategoryDsc = value
                OnPropertyChanged("EventCategoryDsc")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' Same order as the description: old flag to the tracker, store, then mark Modified
            ' through OnPropertyChanged.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember>
    Public Property tblEventCategoryRelationships() As TrackableCollection(Of tblEventCategoryRelationship)
        Get
            ' Created on first read and hooked to the fixup handler, so the getter never returns
            ' Nothing and every add or remove goes through FixuptblEventCategoryRelationships.
            If _tblEventCategoryRelationships Is Nothing Then
                _tblEventCategoryRelationships = New TrackableCollection(Of tblEventCategoryRelationship)()
                AddHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf Me.FixuptblEventCategoryRelationships
            End If
            Return _tblEventCategoryRelationships
        End Get
        Set(value As TrackableCollection(Of tblEventCategoryRelationship))
            ' Swapping the whole collection is allowed only while tracking is off. The handler
            ' moves from the old collection to the new one, so the old one stops re-parenting
            ' items. Setting Nothing leaves the field empty until the next read creates a fresh
            ' collection.
            If Not Object.ReferenceEquals(_tblEventCategoryRelationships, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblEventCategoryRelationships IsNot Nothing Then
                    RemoveHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf Me.FixuptblEventCategoryRelationships
                End If
                _tblEventCategoryRelationships = value
                If _tblEventCategoryRelationships IsNot Nothing Then
                    AddHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf Me.FixuptblEventCategoryRelationships
                End If
                ' Unlike OnPropertyChanged, this raises the event without marking the object
                ' Modified.
                OnNavigationPropertyChanged("tblEventCategoryRelationships")
            End If
        End Set
    End Property
    Private _tblEventCategoryRelationships As TrackableCollection(Of tblEventCategoryRelationship)


#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept as they are; any other state becomes Modified on the first
        ' primitive change.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily and subscribed, so every setter above can use the tracker without a
            ' null check.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()

                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The state handler follows the tracker, so a replaced tracker no longer triggers
            ' ClearNavigationProperties on this object.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' This attribute only affects formatter-based serialization; DataContractSerializer carries
    ''' the tracker through the DataMember property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Moving to Deleted empties the relationship collection so the deleted category holds no
        ' related rows.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Entity State Code"

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' While set, the fixup handler returns at once, so children read from the stream are not
        ' re-parented or recorded as additions.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Tracking is switched on after every deserialization, so a deserialized or cloned
        ' category records later edits.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblEventCategoryRelationships.Clear()
    End Sub

#End Region

#Region "Navigation Fixup"

    Private Sub FixuptblEventCategoryRelationships(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventCategoryRelationship In e.NewItems
                ' The child always points back at this category, whether or not tracking is on.
                item.tblEventCategory = Me
                ' A tracked parent brings its new children into tracking too, then records the
                ' addition under the collection's property name.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventCategoryRelationships", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventCategoryRelationship In e.OldItems
                ' The back reference is cleared only if it still names this category; an item
                ' already moved to another parent keeps its new one.
                If ReferenceEquals(item.tblEventCategory, Me) Then
                    item.tblEventCategory = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventCategoryRelationships", item)
                End If
            Next
        End If
    End Sub


#End Region

    Public Sub New()
        ' Runs through the setters, so the key gets a fresh Guid and the description starts as an
        ' empty string rather than Nothing; both raise PropertyChanged.
        EventCategory = Guid.NewGuid
        EventCategoryDsc = ""
    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return EventCategoryDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return EventCategory
        End Get
    End Property

    ''' <summary>
    ''' The key property's name, matching what RecordCardID returns.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "EventCategory"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventCategory
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Event Category"
    End Function

    ''' <summary>
    ''' Only the editable primitives are listed; the key is left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Properties As New List(Of String)
        Properties.Add("EventCategoryDsc")
        Properties.Add("Archive")

        Return Properties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' This type has no foreign keys, so every name yields Nothing; a Nothing argument throws
        ' at ToLower.
        Dim fkn As String = ForeignKeyPropertyName.ToLower
        Select Case fkn
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim ObjectType As Type = Entity.GetType
        ' Select Case compares the exact runtime type, so a derived type falls through to False;
        ' on a match, Add fires the fixup that sets the back reference.
        Select Case ObjectType
            Case GetType(tblEventCategoryRelationship)
                tblEventCategoryRelationships.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim ObjectType As Type = Entity.GetType
        Select Case ObjectType
            Case GetType(tblEventCategoryRelationship)
                ' True is returned once the type matches, even if the item was not in the
                ' collection.
                tblEventCategoryRelationships.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Makes a deep copy by serializing to memory and reading it back. IsReference keeps shared
        ' objects shared within the copy, and the related rows and tracker are copied as
        ' DataMembers. OnDeserializedMethod leaves the copy tracked.
        Dim serializer As New DataContractSerializer(GetType(tblEventCategory))

        Using ms As New IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewind, or ReadObject would start at the end of the stream.
            ms.Position = 0

            Return CType(serializer.ReadObject(ms), tblEventCategory)

        End Using
    End Function

End Class
End Namespace
