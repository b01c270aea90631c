' Implements a self-tracking entity for a batch record that owns a collection of batch items. Each
' scalar setter ignores unchanged values, records the old value in the ObjectChangeTracker and
' goes through OnPropertyChanged, which moves an Unchanged batch to Modified. The items collection
' is created on first read and wired to FixuptblExternalSyncBatchItems, which points each added
' item back at this batch and records additions and removals while tracking is on. IsDeserializing
' suppresses that fixup while the serializer fills the object, and OnDeserializedMethod then
' switches tracking on. Clone copies the reachable object graph by writing it to a
' DataContractSerializer stream and reading it back.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Models
''' <summary>
''' IsReference:=True makes the serializer write each object once and refer to it afterwards, so the
''' batch-to-item-to-batch cycle serializes without endless recursion, and KnownType lets it resolve
''' the item type inside that graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblExternalSyncBatchItem))>
Public Class tblExternalSyncBatch
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Defaults go through the property setters, so only values that differ from the field defaults
    ''' do anything: BatchStatus 2 and BatchDate Now raise PropertyChanged, while BatchType 0,
    ''' BatchNo 0 and BatchSubmitDate Nothing equal what the fields already hold and are no-ops.
    ''' </summary>
    Public Sub New()
        BatchID = Guid.NewGuid()
        BatchStatus = 2
        BatchDate = Date.Now
        BatchSubmitDate = Nothing
        BatchType = 0
        BatchNo = 0
    End Sub

    ''' <summary>
    ''' Plain auto-property: it is serialized, but setting it records no original value, raises no
    ''' PropertyChanged and leaves the tracker state alone.
    ''' </summary>
    <DataMember()>
    Public Property Count As Int32
#Region "Primitive Properties"

    <DataMember()>
    Public Property BatchID As Guid
        Get
            Return _batchID
        End Get
        Set(value As Guid)
            ' Object.Equals boxes both Guids, so equal keys skip the whole setter, including the
            ' key-change check.
            If Object.Equals(_batchID, value) = False Then
                ' The key may change only while tracking is off or the batch is still Added, e.g.
                ' a new batch can be given another ID before it is first saved; the key's original
                ' value is never recorded.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property '" + "BatchID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _batchID = value
                OnPropertyChanged("BatchID")
            End If
        End Set
    End Property
    Private _batchID As Guid

    <DataMember()>
    Public Property BatchDate As Date
        Get
            Return _batchDate
        End Get
        Set(value As Date)
            If Object.Equals(_batchDate, value) = False Then
                ' The pre-edit value is handed to the tracker before the field is overwritten, so
                ' the tracker can see what the column held before this edit.
                ChangeTracker.RecordOriginalValue("BatchDate", _batchDate)
                _batchDate = value
                OnPropertyChanged("BatchDate")
            End If
        End Set
    End Property
    Private _batchDate As Date

    <DataMember()>
    Public Property BatchType As Byte
        Get
            Return _batchType
        End Get
        Set(value As Byte)
            If Object.Equals(_batchType, value) = False Then
                ChangeTracker.RecordOriginalValue("BatchType", _batchType)
                _batchType = value
                OnPropertyChanged("BatchType")
            End If
        End Set
    End Property
    Private _batchType As Byte

    <DataMember()>
    Public Property BatchStatus As Byte
        Get
            Return _batchStatus
        End Get
        Set(value As Byte)
            If Object.Equals(_batchStatus, value) = False Then
                ChangeTracker.RecordOriginalValue("BatchStatus", _batchStatus)
                _batchStatus = value
                OnPropertyChanged("BatchStatus")
            End If
        End Set
    End Property
    Private _batchStatus As Byte

    <DataMember()>
    Public Property BatchSubmitDate As Date?
        Get
            Return _batchSubmitDate
        End Get
        Set(value As Date?)
            ' With Date? both sides box to Nothing when empty, so setting Nothing on an already
            ' empty submit date counts as no change.
            If Object.Equals(_batchSubmitDate, value) = False Then
                ChangeTracker.RecordOriginalValue("BatchSubmitDate", _batchSubmitDate)
                _batchSubmitDate = value
                OnPropertyChanged("BatchSubmitDate")
            End If
        End Set
    End Property
    Private _batchSubmitDate As Date?

    <DataMember()>
    Public Property BatchNo As Integer
        Get
            Return _batchNo
        End Get
        Set(value As Integer)
            If Object.Equals(_batchNo, value) = False Then
                ChangeTracker.RecordOriginalValue("BatchNo", _batchNo)
                _batchNo = value
                OnPropertyChanged("BatchNo")
            End If
        End Set
    End Property
    Private _batchNo As Integer

#End Region
#Region "Navigation Properties"

    <DataMember()>
    Public Property tblExternalSyncBatchItems As TrackableCollection(Of tblExternalSyncBatchItem)
        Get
            ' First read creates the collection and hooks the fixup handler, so callers can add
            ' items without creating the collection themselves.
            If _tblExternalSyncBatchItems Is Nothing Then
                _tblExternalSyncBatchItems = New TrackableCollection(Of tblExternalSyncBatchItem)()
                AddHandler _tblExternalSyncBatchItems.CollectionChanged, AddressOf FixuptblExternalSyncBatchItems
            End If
            Return _tblExternalSyncBatchItems
        End Get
        Set(value As TrackableCollection(Of tblExternalSyncBatchItem))
            If Not Object.ReferenceEquals(_tblExternalSyncBatchItems, value) Then
                ' Swapping in another collection is allowed only while tracking is off, for
                ' example while the serializer fills the object; otherwise additions made through
                ' the new collection could go unrecorded.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblExternalSyncBatchItems IsNot Nothing Then
                    ' The handler moves from the old collection to the new one, so later edits to
                    ' the discarded collection no longer touch item back-references or the
                    ' tracker.
                    RemoveHandler _tblExternalSyncBatchItems.CollectionChanged, AddressOf FixuptblExternalSyncBatchItems
                End If
                _tblExternalSyncBatchItems = value
                If _tblExternalSyncBatchItems IsNot Nothing Then
                    AddHandler _tblExternalSyncBatchItems.CollectionChanged, AddressOf FixuptblExternalSyncBatchItems
                End If
                ' Navigation changes use OnNavigationPropertyChanged, which only raises the event
                ' and so does not turn the batch Modified.
                OnNavigationPropertyChanged("tblExternalSyncBatchItems")
            End If
        End Set
    End Property
    Private _tblExternalSyncBatchItems As TrackableCollection(Of tblExternalSyncBatchItem)

#End Region
#Region "PropertyChanged"

    ''' <summary>
    ''' Only an Unchanged or Modified batch becomes Modified; Added and Deleted are kept, so an
    ''' edited new batch stays an insert and a deleted one stays a delete.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

#End Region
#Region "ChangeTracking"

    ''' <summary>
    ''' The getter creates a tracker on demand and subscribes to its state changes; the setter moves
    ''' that subscription, so a replaced tracker stops calling HandleObjectStateChanging.
    ''' </summary>
    <DataMember()>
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
    ''' When the tracker announces the Deleted state, the items collection is emptied, so this batch
    ''' stops holding its items.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region
#Region "Complex Types"


#End Region
#Region "ObjectWithChangeTracker Interface"

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._batchID
    End Function

#Region "METHODS REQUIRED FOR HISTORY TRACKER"
    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "External Sync Batch"
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' Lists the tracked columns; BatchID and Count are left out.
        Dim lst As New List(Of String)
        lst.Add("BatchDate")
        lst.Add("BatchType")
        lst.Add("BatchStatus")
        lst.Add("BatchSubmitDate")
        lst.Add("BatchNo")
        Return lst
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <param name="ForeignKeyPropertyName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim fkey As String = ForeignKeyPropertyName.ToLower
        ' No foreign key names are matched here, so every name falls through to Nothing.
        Select Case fkey
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Note: This procedure was created to assist the history and translation manager. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Note: This function is used to facilitate the cloning of an entity collection.
    ''' It should return true when a entity was added and false when a collection isnt found.
    ''' </summary>
    ''' <param name="Entity"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim TypeCheck As Type = Entity.GetType()
        ' The check is on the exact runtime type, so only tblExternalSyncBatchItem instances are
        ' taken; the Add then runs FixuptblExternalSyncBatchItems, which sets the item's batch
        ' reference.
        If TypeCheck Is GetType(Models.tblExternalSyncBatchItem) Then
            Me.tblExternalSyncBatchItems.Add(Entity)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Note: This function is used to facilitate the cloning of an entity collection.
    ''' It should return true when a entity was removed and false when a collection isnt found.
    ''' </summary>
    ''' <param name="Entity"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim TypeCheck As Type = Entity.GetType()
        If TypeCheck Is GetType(Models.tblExternalSyncBatchItem) Then
            ' Returns True whenever the type matches, whether or not the item was actually in the
            ' collection.
            Me.tblExternalSyncBatchItems.Remove(Entity)
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "CLONE THIS ENTITY"
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Because the items collection, the items' back-references and the ChangeTracker are all
        ' data members, the copy carries the whole reachable graph with its tracking data, and
        ' OnDeserializedMethod turns tracking on in the copy.
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(Models.tblExternalSyncBatch))
        Using stream As New MemoryStream
            serializer.WriteObject(stream, Me)
            ' The stream is rewound after writing; without this ReadObject would start at the end
            ' and find nothing to read.
            stream.Position = 0
            Return DirectCast(
                serializer.ReadObject(stream), Models.tblExternalSyncBatch)
        End Using
    End Function
#End Region
#End Region
#Region "On Serializing / On Deserialized Procedures for Change Tracker"

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks; the collection fixup
    ''' checks it to stay out of the way while the serializer rebuilds items and their references.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Enabling tracking after every member has been read means that filling the object is not
        ' itself recorded as edits, while later changes are.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Goes through the collection rather than the field, so any change notification the
        ' collection raises reaches FixuptblExternalSyncBatchItems.
        Me.tblExternalSyncBatchItems.Clear()
    End Sub

#End Region
#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both ends of the batch-item link in step and records collection changes for the
    ''' tracker; it runs for every CollectionChanged raised by the current items collection.
    ''' </summary>
    Private Sub FixuptblExternalSyncBatchItems(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
    
        If e.NewItems IsNot Nothing Then
            For Each item As tblExternalSyncBatchItem In e.NewItems
                ' The item's setter runs its own fixup: Contains is already true so it does not
                ' add the item again, and it copies this batch's BatchID into the item's BatchID.
                item.tblExternalSyncBatch = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        ' An item joining a tracked batch is made to track too, so its later edits
                        ' are recorded alongside the batch's.
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblExternalSyncBatchItems", item)
                End If
            Next
        End If
    
        If e.OldItems IsNot Nothing Then
            For Each item As tblExternalSyncBatchItem In e.OldItems
                ' The back-reference is cleared only if it still points here; when an item moved
                ' to another batch, its own fixup has already pointed it there, and this check
                ' leaves that link intact.
                If ReferenceEquals(item.tblExternalSyncBatch, Me) Then
                    item.tblExternalSyncBatch = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblExternalSyncBatchItems", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
