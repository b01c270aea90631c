' Represents one leave-reason record as a self-tracking entity that serializes with
' DataContractSerializer and offers a generic record-card view through IRecordCard. Scalar setters
' compare old and new values, record the original in the ObjectChangeTracker, and then call
' OnPropertyChanged, which marks the object Modified unless it is Added or Deleted. Four child
' collections are created lazily and wired to Fixup handlers. Adding or removing a child rewrites
' its back reference and, once tracking is on, logs the change. Deserialization suspends those
' handlers and then turns tracking on, and this also applies to objects produced by Clone.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.ComponentModel

Namespace Models
''' <summary>
''' IsReference:=True keeps object identity in the serialized graph, so a child whose tblLeaveReason
''' points back here is written as a reference instead of as a second copy. The KnownType list names
''' the four child types held in the navigation collections.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
<KnownType(GetType(tblGroupMember))>
<KnownType(GetType(tblPupilPath))>
<KnownType(GetType(tblPupilTuition))>
<KnownType(GetType(tblSubscriptionMember))>
Public Class tblLeaveReason
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged
    Implements IRecordCard

    ''' <summary>
    ''' Key value behind LeaveReason; EntityKey reads it directly instead of going through the
    ''' property.
    ''' </summary>
    Private _leaveReason As Guid
    Private _leaveReasonDsc As String
    Private _archive As Boolean

#Region "Primitive Properties"
    ''' <summary>
    ''' Both assignments go through the property setters, so a new object raises PropertyChanged
    ''' twice and creates its ChangeTracker lazily. The key starts as a new random Guid and the
    ''' description is never Nothing right after construction.
    ''' </summary>
    Sub New()
        Me.LeaveReason = System.Guid.NewGuid
        Me.LeaveReasonDsc = ""

    End Sub

    ''' <summary>
    ''' The record-card members map the generic IRecordCard view onto this entity: the description,
    ''' key and key column name come from LeaveReasonDsc, LeaveReason and a literal column name.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return LeaveReasonDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.LeaveReason
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "LeaveReason"
        End Get
    End Property


    ''' <summary>
    ''' Routes through the Archive setter, so the original value is recorded and the state may move
    ''' to Modified; setting the current value does nothing.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    ''' <summary>
    ''' Delegates to the extension method; if that drives the tracker's state to Deleted,
    ''' HandleObjectStateChanging clears all four child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ObjectWithChangeTrackerExtensions.MarkAsDeleted(Me)
    End Sub

    ''' <summary>
    ''' Reads the backing field, so it always equals RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return _leaveReason
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Leave Reason"
    End Function

    ''' <summary>
    ''' Lists only the editable properties; the key LeaveReason is left out, which matches its
    ''' setter refusing changes once the object is tracked.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("LeaveReasonDsc")
        properties.Add("Archive")

        Return properties
    End Function

    ''' <summary>
    ''' Returns Nothing for every foreign key name, since this entity holds no parent reference; a
    ''' Nothing argument throws NullReferenceException at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        Dim foreignKey = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Dispatches on the exact runtime type, so a subclass of a child type is not matched and
    ''' yields False. A match adds the entity to its collection, whose CollectionChanged event runs
    ''' the matching Fixup handler to set the back reference and log the addition. A Nothing Entity
    ''' throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection

        Dim EntityType = Entity.GetType()
        If EntityType = GetType(Models.tblGroupMember) Then
            tblGroupMembers.Add(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblPupilPath) Then
            tblPupilPaths.Add(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblPupilTuition) Then
            tblPupilTuitions.Add(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblSubscriptionMember) Then
            tblSubscriptionMembers.Add(Entity)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection. It returns True whenever the type matches, even if the item
    ''' was not in the collection. An actual removal runs the Fixup handler that clears the back
    ''' reference.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection

        Dim EntityType = Entity.GetType()
        If EntityType = GetType(Models.tblGroupMember) Then
            tblGroupMembers.Remove(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblPupilPath) Then
            tblPupilPaths.Remove(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblPupilTuition) Then
            tblPupilTuitions.Remove(Entity)
            Return True
        End If
        If EntityType = GetType(Models.tblSubscriptionMember) Then
            tblSubscriptionMembers.Remove(Entity)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by a DataContractSerializer round trip through memory. Every DataMember is
    ''' written and read back, including the child collections and the ChangeTracker, and
    ''' IsReference keeps shared references shared within the copy. The copy keeps the same
    ''' LeaveReason key, and OnDeserializedMethod leaves its tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim serializer = New DataContractSerializer(GetType(tblLeaveReason))
        Using ms = New MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewinds the stream so ReadObject starts at the first byte written.
            ms.Position = 0
            Return CType(serializer.ReadObject(ms), tblLeaveReason)
        End Using
    End Function

    <DataMember()> _
    Public Property LeaveReason() As Guid
        Get
            Return _leaveReason
        End Get
        Set(ByVal value As Guid)
            ' Guid is a value type, so Object.Equals compares values; assigning the current key is
            ' a no-op and never throws.
            If Not Object.Equals(_leaveReason, value) Then
                ' The key may change only while tracking is off or the object is Added. For
                ' example, a tracked object in state Modified throws here before the field
                ' changes.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'LeaveReason' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _leaveReason = value
                Me.OnPropertyChanged("LeaveReason")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property LeaveReasonDsc() As String
        Get
            Return _leaveReasonDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_leaveReasonDsc, value) Then
                ' Records the old value before overwriting it; reversing the order would store the
                ' new value as the original. Object.Equals also counts a switch between Nothing
                ' and a string as a change.
                ChangeTracker.RecordOriginalValue("LeaveReasonDsc", _leaveReasonDsc)
                _leaveReasonDsc = value
                Me.OnPropertyChanged("LeaveReasonDsc")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ' Same order as LeaveReasonDsc: the original is captured first, then the field is
                ' set, then the state is updated and the notification is raised.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
#End Region


#Region "Navigation Properties"

    ''' <summary>
    ''' Created by the getter on first read; each instance carries FixuptblGroupMembers as its
    ''' CollectionChanged handler.
    ''' </summary>
    Private _tblGroupMembers As TrackableCollection(Of Tortenix.DataObject.Models.tblGroupMember)

    <DataMember()> _
    Public Property tblGroupMembers() As TrackableCollection(Of Tortenix.DataObject.Models.tblGroupMember)
        Get
            ' Lazy creation means callers never receive Nothing, and the handler is attached once
            ' per collection instance.
            If Me._tblGroupMembers Is Nothing Then
                Me._tblGroupMembers = New TrackableCollection(Of Tortenix.DataObject.Models.tblGroupMember)
                AddHandler Me._tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
            End If
            Return Me._tblGroupMembers
        End Get
        Set(ByVal value As TrackableCollection(Of Tortenix.DataObject.Models.tblGroupMember))
            ' Assigning the same instance is ignored. Replacing it is allowed only while tracking
            ' is off, and the handler moves from the old collection to the new one so the old one
            ' no longer rewrites back references.
            If Not Object.ReferenceEquals(Me._tblGroupMembers, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblGroupMembers IsNot Nothing Then
                    RemoveHandler Me._tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                Me._tblGroupMembers = value
                If Me._tblGroupMembers IsNot Nothing Then
                    AddHandler Me._tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                ' Goes through OnNavigationPropertyChanged, so swapping the collection does not
                ' mark the object Modified.
                Me.OnNavigationPropertyChanged("tblGroupMembers")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy-creation and replacement rules as tblGroupMembers, wired to FixuptblPupilPaths.
    ''' </summary>
    Private _tblPupilPaths As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilPath)

    <DataMember()> _
    Public Property tblPupilPaths() As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilPath)
        Get
            If Me._tblPupilPaths Is Nothing Then
                Me._tblPupilPaths = New TrackableCollection(Of Tortenix.DataObject.Models.tblPupilPath)
                AddHandler Me._tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
            End If
            Return Me._tblPupilPaths
        End Get
        Set(ByVal value As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilPath))
            If Not Object.ReferenceEquals(Me._tblPupilPaths, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblPupilPaths IsNot Nothing Then
                    RemoveHandler Me._tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
                End If
                Me._tblPupilPaths = value
                If Me._tblPupilPaths IsNot Nothing Then
                    AddHandler Me._tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
                End If
                Me.OnNavigationPropertyChanged("tblPupilPaths")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy-creation and replacement rules as tblGroupMembers, wired to FixuptblPupilTuitions.
    ''' </summary>
    Private _tblPupilTuitions As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilTuition)

    <DataMember()> _
    Public Property tblPupilTuitions() As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilTuition)
        Get
            If Me._tblPupilTuitions Is Nothing Then
                Me._tblPupilTuitions = New TrackableCollection(Of Tortenix.DataObject.Models.tblPupilTuition)
                AddHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
            End If
            Return Me._tblPupilTuitions
        End Get
        Set(ByVal value As TrackableCollection(Of Tortenix.DataObject.Models.tblPupilTuition))
            If Not Object.ReferenceEquals(Me._tblPupilTuitions, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblPupilTuitions IsNot Nothing Then
                    RemoveHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                Me._tblPupilTuitions = value
                If Me._tblPupilTuitions IsNot Nothing Then
                    AddHandler Me._tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                Me.OnNavigationPropertyChanged("tblPupilTuitions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy-creation and replacement rules as tblGroupMembers, wired to
    ''' FixuptblSubscriptionMembers.
    ''' </summary>
    Private _tblSubscriptionMembers As TrackableCollection(Of Tortenix.DataObject.Models.tblSubscriptionMember)

    <DataMember()> _
    Public Property tblSubscriptionMembers() As TrackableCollection(Of Tortenix.DataObject.Models.tblSubscriptionMember)
        Get
            If Me._tblSubscriptionMembers Is Nothing Then
                Me._tblSubscriptionMembers = New TrackableCollection(Of Tortenix.DataObject.Models.tblSubscriptionMember)
                AddHandler Me._tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
            End If
            Return Me._tblSubscriptionMembers
        End Get
        Set(ByVal value As TrackableCollection(Of Tortenix.DataObject.Models.tblSubscriptionMember))
            If Not Object.ReferenceEquals(Me._tblSubscriptionMembers, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblSubscriptionMembers IsNot Nothing Then
                    RemoveHandler Me._tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                Me._tblSubscriptionMembers = value
                If Me._tblSubscriptionMembers IsNot Nothing Then
                    AddHandler Me._tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                Me.OnNavigationPropertyChanged("tblSubscriptionMembers")
            End If
        End Set
    End Property

#End Region

#Region "ChangeTracking"
    ''' <summary>
    ''' Any state other than Added or Deleted becomes Modified, while Added and Deleted objects keep
    ''' their state. For example, an Unchanged object moves to Modified but an Added one stays
    ''' Added. PropertyChanged is raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies; navigation swaps leave the tracker state untouched.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private, yet reachable through INotifyPropertyChanged because it implements that interface's
    ''' event.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Serialized as a data member and created on first read if missing. Every assignment moves the
    ''' ObjectStateChanging handler, so only the current tracker can trigger
    ''' ClearNavigationProperties.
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
    ''' <summary>
    ''' Excluded from binary serialization under Serializable; DataContractSerializer goes through
    ''' the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Reacts only to a move into Deleted; other transitions are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
        Get
            Return _isDeserializing
        End Get
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before members are read, so the Fixup handlers skip collection events raised while the
    ''' collections are being filled.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are populated. Turning tracking on here means every deserialized
    ''' object, including a Clone result, starts out tracked.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Goes through the getters, so a collection that was never read is created empty before being
    ''' cleared.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblGroupMembers.Clear()
        tblPupilPaths.Clear()
        tblPupilTuitions.Clear()
        tblSubscriptionMembers.Clear()

    End Sub

    ''' <summary>
    ''' Keeps both sides of the relationship in step. Each added child points back here, starts
    ''' tracking when this object tracks, and is logged as an addition. Each removed child loses its
    ''' back reference only if it still points here, so a child already moved to another leave
    ''' reason keeps its new parent.
    ''' </summary>
    Private Sub FixuptblGroupMembers(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        ' During deserialization the back references come from the stream and nothing should be
        ' logged, so the handler does nothing.
        If IsDeserializing Then
            Return
        End If
        ' NewItems and OldItems are both checked because a replace event carries both.
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblGroupMember In e.NewItems
                item.tblLeaveReason = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    ' A tracked parent starts tracking on an untracked child before logging it, so
                    ' later edits to that child are recorded too.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblGroupMember In e.OldItems
                If ReferenceEquals(item.tblLeaveReason, Me) Then
                    item.tblLeaveReason = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules as FixuptblGroupMembers, applied to tblPupilPaths and logged under that property
    ''' name.
    ''' </summary>
    Private Sub FixuptblPupilPaths(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblPupilPath In e.NewItems
                item.tblLeaveReason = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilPaths", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblPupilPath In e.OldItems
                If ReferenceEquals(item.tblLeaveReason, Me) Then
                    item.tblLeaveReason = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilPaths", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules as FixuptblGroupMembers, applied to tblPupilTuitions and logged under that
    ''' property name.
    ''' </summary>
    Private Sub FixuptblPupilTuitions(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblPupilTuition In e.NewItems
                item.tblLeaveReason = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblPupilTuition In e.OldItems
                If ReferenceEquals(item.tblLeaveReason, Me) Then
                    item.tblLeaveReason = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules as FixuptblGroupMembers, applied to tblSubscriptionMembers and logged under that
    ''' property name.
    ''' </summary>
    Private Sub FixuptblSubscriptionMembers(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblSubscriptionMember In e.NewItems
                item.tblLeaveReason = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblSubscriptionMember In e.OldItems
                If ReferenceEquals(item.tblLeaveReason, Me) Then
                    item.tblLeaveReason = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If
    End Sub
#End Region

End Class
End Namespace
