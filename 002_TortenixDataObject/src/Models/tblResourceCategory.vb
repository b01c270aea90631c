' Defines a serializable resource-category entity with a Guid key, a description, a type code and
' an archive flag, which tracks its own edits and notifies listeners. Each primitive setter
' records the prior value with the change tracker, then calls OnPropertyChanged to move the state
' to Modified and raise PropertyChanged. A CollectionChanged handler keeps the tblResourceGroups
' collection in step with each group's back-reference, and registers additions and removals once
' tracking is on. Deserialization suppresses that fixup until it finishes and then enables
' tracking, which Clone relies on through a serializer round trip.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference lets DataContractSerializer keep shared references and cycles, such as a group
''' pointing back at its category, instead of writing duplicates. KnownType allows tblResourceGroup
''' instances inside the navigation collection.
''' </summary>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblResourceGroup))>
<Serializable()>
Public Class tblResourceCategory
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' These assignments run through the property setters, so each one calls OnPropertyChanged. The
    ''' description and type code therefore never start as Nothing.
    ''' </summary>
    Public Sub New()
        ResourceCategory = Guid.NewGuid()
        ResourceCategoryDsc = ""
        ResourceCategoryType = "I"
    End Sub

    #Region "Primitive Properties"

    <DataMember()>
    Public Property ResourceCategory As Global.System.Guid

        Get
            Return _resourceCategory
        End Get
        Set(value As Global.System.Guid)
            ' The key may change only while tracking is off or the entity is still Added. Unlike
            ' the other setters, no original value is recorded for it.
            If Not Object.Equals(_resourceCategory, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" & "ResourceCategory" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _resourceCategory = value
                OnPropertyChanged("ResourceCategory")
            End If
        End Set

    End Property
    Private _resourceCategory As Global.System.Guid

    <DataMember()>
    Public Property ResourceCategoryDsc As Global.System.String
        Get
            Return _resourceCategoryDsc
        End Get
        Set(value As Global.System.String)
            If Not Object.Equals(_resourceCategoryDsc, value) Then
                ' The old value is handed to the tracker before it is overwritten. Because of the
                ' Object.Equals guard, assigning the current value records nothing and leaves the
                ' state alone.
                ChangeTracker.RecordOriginalValue("ResourceCategoryDsc", _resourceCategoryDsc)
                _resourceCategoryDsc = value
                OnPropertyChanged("ResourceCategoryDsc")
            End If
        End Set
    End Property
    Private _resourceCategoryDsc As Global.System.String

    <DataMember()>
    Public Property ResourceCategoryType As Global.System.String
        Get
            Return _resourceCategoryType
        End Get
        Set(value As Global.System.String)
            If Not Object.Equals(_resourceCategoryType, value) Then
                ChangeTracker.RecordOriginalValue("ResourceCategoryType", _resourceCategoryType)
                _resourceCategoryType = value
                OnPropertyChanged("ResourceCategoryType")
            End If
        End Set
    End Property
    Private _resourceCategoryType As Global.System.String

    <DataMember()>
    Public Property Archive As Global.System.Boolean
        Get
            Return _archive
        End Get
        Set(value As Global.System.Boolean)
            ' Object.Equals compares the boxed Booleans by value, so setting the flag to its
            ' current value is a no-op.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Global.System.Boolean

    #End Region

    #Region "Navigation Properties"

    <DataMember()>
    Public Property tblResourceGroups As TrackableCollection(Of tblResourceGroup)
        Get
            ' The collection is created on first read with the fixup handler attached. Callers
            ' such as ClearNavigationProperties therefore never see Nothing here.
            If _tblResourceGroups Is Nothing Then
                _tblResourceGroups = New TrackableCollection(Of tblResourceGroup)()
                AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
            End If
            Return _tblResourceGroups
        End Get
        Set(value As TrackableCollection(Of tblResourceGroup))
            ' Swapping the whole collection is refused while tracking is enabled, because the swap
            ' itself records no additions or removals. The handler moves from the old collection
            ' to the new one, so only the current collection drives fixup.
            If Not Object.ReferenceEquals(_tblResourceGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceGroups IsNot Nothing Then
                    RemoveHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                _tblResourceGroups = value
                If _tblResourceGroups IsNot Nothing Then
                    AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                ' This uses OnNavigationPropertyChanged rather than OnPropertyChanged, so
                ' replacing the collection notifies listeners without changing the entity's state.
                OnNavigationPropertyChanged("tblResourceGroups")
            End If
        End Set
    End Property
    Private _tblResourceGroups As TrackableCollection(Of tblResourceGroup)

    #End Region

    #Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are preserved so an edit never turns a new or deleted entity into an
    ''' update. Any other state becomes Modified before the event is raised.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As string)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As string)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private, but listeners can still subscribe through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily and subscribed to state changes, so a move to Deleted
            ' always reaches HandleObjectStateChanging.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set (value As ObjectChangeTracker)
            ' The handler is moved to the new tracker. Assigning Nothing leaves no handler, and
            ' the next read of the getter creates a fresh tracker.
            If (_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only field-based serialization. The DataMember on the property still
    ''' lets DataContractSerializer write the tracker.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Clearing the groups on deletion goes through FixuptblResourceGroups. That nulls each
    ''' back-reference that points here and, with tracking on, records each removal.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set (value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' This is set before members are filled, so populating tblResourceGroups during
    ''' deserialization skips fixup and records nothing.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Tracking is switched on only after all members are restored. This means a deserialized
        ' object, including a Clone result, starts out tracking.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblResourceGroups.Clear()
    End Sub

#End Region

#Region "Parent Entity Classes"


#End Region

#Region "Child Entity Classes"


#End Region

#Region "Foreign Keys"


#End Region

#Region "Fixup Methods"

    ''' <summary>
    ''' For each added group, this sets its back-reference and starts tracking on the child if the
    ''' parent tracks, then records the addition. For each removed group, the back-reference is
    ''' cleared only if it still points here, so a group already moved to another category keeps its
    ''' new parent.
    ''' </summary>
    Private Sub FixuptblResourceGroups(sender As Object, e As global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceGroup In e.NewItems
                item.tblResourceCategory = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceGroups", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceGroup In e.OldItems
                If ReferenceEquals(item.tblResourceCategory, Me) Then
                    item.tblResourceCategory = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceGroups", item)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' This matches on the exact runtime type. Passing a tblResourceGroup adds it, which triggers
    ''' fixup, and returns True; any other entity returns False and changes nothing.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements iRecordCard.AddEntityToCollection
        Dim MyType As Type = Entity.GetType
        If MyType Is GetType(tblResourceGroup) Then
            Me.tblResourceGroups.Add(Entity)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns True for any tblResourceGroup, even one not in the collection, because the result of
    ''' Remove is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements iRecordCard.RemoveEntityFromCollection
        Dim MyType As Type = Entity.GetType
        If MyType Is GetType(tblResourceGroup) Then
            Me.tblResourceGroups.Remove(Entity)
            Return True
        End If

        Return False
    End Function

#End Region

    ''' <summary>
    ''' Makes a deep copy by writing to memory and reading back. The copy carries the same key and
    ''' its own tracker.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements iRecordCard.Clone

        Dim XmlOb As New Runtime.Serialization.DataContractSerializer(GetType(tblResourceCategory))
        Using MemStream As New IO.MemoryStream
            XmlOb.WriteObject(MemStream, Me)
            ' The stream must be rewound to 0, or ReadObject would start at the end of what was
            ' just written.
            MemStream.Position = 0

            Return CType(XmlOb.ReadObject(MemStream), tblResourceCategory)
        End Using

    End Function

    ''' <summary>
    ''' Identifies the parent entity type of a given property
    ''' </summary>
    ''' <remarks>To be used for navigational properties that utilize foreign keys</remarks>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType

        ' There are no foreign keys, so every name returns Nothing. A Nothing argument fails at
        ' ToLower before the Select is reached.
        Select Case ForeignKeyPropertyName.ToLower

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Plural Form of Entity Name 
    ''' </summary>
    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Lists the editable columns. The key column is left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements iRecordCard.GetDataboundProperties
        Dim n As New List(Of String)
        n.Add("ResourceCategoryDsc")
        n.Add("ResourceCategoryType")
        n.Add("Archive")

        Return n
    End Function

    ''' <summary>
    ''' Sets the archive flag of the record
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive

        ' Going through the Archive setter records the original flag and marks the entity Modified
        ' unless it is Added or Deleted.
        Me.Archive = Archive

    End Sub

    ''' <summary>
    ''' Returns the archive flag of the record
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive

        Return Me.Archive

    End Function

    Public Readonly Property RecordCardDsc As String Implements iRecordCard.RecordCardDsc
        Get
            Return ResourceCategoryDsc
        End Get
    End Property

    Public Readonly Property RecordCardID As Guid Implements iRecordCard.RecordCardID
        Get
            Return ResourceCategory
        End Get
    End Property


    ''' <summary>
    ''' This must match the key property's name, ResourceCategory.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements iRecordCard.RecordCardIDColumnName
        Get
            Return "ResourceCategory"
        End Get
    End Property

    Public Sub Delete() Implements iRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements iRecordCard.EntityKey
        ' Reads the backing field directly; this gives the same value as RecordCardID.
        Return Me._resourceCategory
    End Function

    Public Function GetRecordKey() As String Implements iRecordCard.GetRecordKey
        Return "Resource Category"
    End Function
End Class

End Namespace
