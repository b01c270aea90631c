' Defines a serializable, self-tracking entity with a Guid key, a Guid foreign key, two nullable
' Guid foreign keys and an integer count. It keeps each foreign key in step with a matching object
' reference, and keeps two child collections in step with each child's back-reference. Setting a
' scalar records its original value in the ChangeTracker and can move the entity to Modified.
' Assigning a reference or changing a collection runs a fixup routine, which updates the other
' side's collection or back-reference, copies keys and records original references. Fixups are
' skipped while deserializing; once deserialization finishes, tracking is switched on, and a move
' to Deleted detaches every navigation property.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports System.IO
Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write shared objects once and link back to them,
''' so the two-way links between this entity and its parents and children do not recurse forever;
''' the KnownType list lets the serializer resolve those related types inside the graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblResourceHireLoan))> _
<KnownType(GetType(tblResourceHireLoanAssignment))> _
<KnownType(GetType(tblResourceHireLoanBillingPeriod))> _
<KnownType(GetType(tblResourceType))> _
<KnownType(GetType(tblActivityRate))> _
Public Class tblResourceHireLoanRequirement
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' The key can be changed only while tracking is off or the state is Added; otherwise the
    ''' setter throws before assigning. Equals compares Guid values, so assigning the same key is a
    ''' silent no-op.
    ''' </summary>
    <DataMember()> _
    Public Property ResourceHireLoanRequirement() As Global.System.Guid
        Get
            Return _resourceHireLoanRequirement
        End Get
        Set(value As Global.System.Guid)
            If Not Equals(_resourceHireLoanRequirement, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ResourceHireLoanRequirement' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _resourceHireLoanRequirement = value
                OnPropertyChanged("ResourceHireLoanRequirement")
            End If
        End Set
    End Property
    Private _resourceHireLoanRequirement As Global.System.Guid

    ''' <summary>
    ''' If the loaded parent's HireID no longer matches the new value, the parent reference is
    ''' dropped so that key and reference cannot disagree. For example, with the parent's HireID A,
    ''' setting B clears tblResourceHireLoan. This check is skipped during deserialization, because
    ''' keys and references arrive in no fixed order.
    ''' </summary>
    <DataMember()> _
    Public Property HireID() As Global.System.Guid
        Get
            Return _hireID
        End Get
        Set(value As Global.System.Guid)
            If Not Equals(_hireID, value) Then
                ChangeTracker.RecordOriginalValue("HireID", _hireID)
                If Not IsDeserializing Then
                    If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Equals(Me.tblResourceHireLoan.HireID, value) Then
                        Me.tblResourceHireLoan = Nothing
                    End If
                End If
                _hireID = value
                OnPropertyChanged("HireID")
            End If
        End Set
    End Property
    Private _hireID As Global.System.Guid

    ''' <summary>
    ''' Follows the same pattern as HireID, but the value is nullable; boxed Equals treats two
    ''' Nothing values as equal, so clearing an already empty key does nothing.
    ''' </summary>
    <DataMember()> _
    Public Property ResourceType() As Global.System.Nullable(Of System.Guid)
        Get
            Return _resourceType
        End Get
        Set(value As Global.System.Nullable(Of System.Guid))
            If Not Equals(_resourceType, value) Then
                ChangeTracker.RecordOriginalValue("ResourceType", _resourceType)
                If Not IsDeserializing Then
                    If Me.tblResourceType IsNot Nothing AndAlso Not Equals(Me.tblResourceType.ResourceType, value) Then
                        Me.tblResourceType = Nothing
                    End If
                End If
                _resourceType = value
                OnPropertyChanged("ResourceType")
            End If
        End Set
    End Property
    Private _resourceType As Global.System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Follows the same pattern as ResourceType, checked against tblActivityRate.ActivityRate.
    ''' </summary>
    <DataMember()> _
    Public Property ActivityRate() As Global.System.Nullable(Of System.Guid)
        Get
            Return _activityRate
        End Get
        Set(value As Global.System.Nullable(Of System.Guid))
            If Not Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As Global.System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Has no related reference, so a change only records the old value and notifies; the
    ''' constructor starts it at 1.
    ''' </summary>
    <DataMember()> _
    Public Property Quantity As Integer
        Get
            Return _quantity
        End Get
        Set
            If Not Equals(_quantity, value) Then
                ChangeTracker.RecordOriginalValue("Quantity", _quantity)
                _quantity = value
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Private _quantity As Integer

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' ReferenceEquals makes reassigning the same instance a no-op. The new value is stored before
    ''' the fixup runs, so the fixup sees both the current and the previous parent.
    ''' OnNavigationPropertyChanged does not change the state; the state can change only through the
    ''' HireID copy inside the fixup.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceHireLoan() As tblResourceHireLoan
        Get
            Return _tblResourceHireLoan
        End Get
        Set(value As tblResourceHireLoan)
            If Not ReferenceEquals(_tblResourceHireLoan, value) Then
                Dim previousValue As tblResourceHireLoan = _tblResourceHireLoan
                _tblResourceHireLoan = value
                FixuptblResourceHireLoan(previousValue)
                OnNavigationPropertyChanged("tblResourceHireLoan")
            End If
        End Set
    End Property
    Private _tblResourceHireLoan As tblResourceHireLoan

    ''' <summary>
    ''' The getter creates the collection lazily and hooks the fixup handler, so reading it never
    ''' returns Nothing. The setter, used when the collection is replaced wholesale, works only
    ''' while tracking is off. It moves the handler from the old collection to the new one, so edits
    ''' to the old instance no longer reach this entity.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceHireLoanAssignments() As TrackableCollection(Of tblResourceHireLoanAssignment)
        Get
            If _tblResourceHireLoanAssignments Is Nothing Then
                _tblResourceHireLoanAssignments = New TrackableCollection(Of tblResourceHireLoanAssignment)()
                AddHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
            End If
            Return _tblResourceHireLoanAssignments
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanAssignment))
            If Not ReferenceEquals(_tblResourceHireLoanAssignments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanAssignments IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
                End If
                _tblResourceHireLoanAssignments = value
                If _tblResourceHireLoanAssignments IsNot Nothing Then
                    AddHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanAssignments")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanAssignments As TrackableCollection(Of tblResourceHireLoanAssignment)

    ''' <summary>
    ''' Works the same way as tblResourceHireLoanAssignments, with
    ''' FixuptblResourceHireLoanBillingPeriods as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceHireLoanBillingPeriods() As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
        Get
            If _tblResourceHireLoanBillingPeriods Is Nothing Then
                _tblResourceHireLoanBillingPeriods = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)()
                AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
            End If
            Return _tblResourceHireLoanBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
            If Not ReferenceEquals(_tblResourceHireLoanBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                End If
                _tblResourceHireLoanBillingPeriods = value
                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriods")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)

    ''' <summary>
    ''' Follows the same store-then-fixup order as tblResourceHireLoan; here the fixup also clears
    ''' ResourceType when the reference becomes Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceType() As tblResourceType
        Get
            Return _tblResourceType
        End Get
        Set(value As tblResourceType)
            If Not ReferenceEquals(_tblResourceType, value) Then
                Dim previousValue As tblResourceType = _tblResourceType
                _tblResourceType = value
                FixuptblResourceType(previousValue)
                OnNavigationPropertyChanged("tblResourceType")
            End If
        End Set
    End Property
    Private _tblResourceType As tblResourceType

    ''' <summary>
    ''' Follows the same store-then-fixup order as tblResourceType, for the activity-rate link.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            If Not ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

#End Region

    ''' <summary>
    ''' Both assignments go through the setters, so they create and touch the ChangeTracker like any
    ''' later edit. DataContractSerializer does not run constructors, so deserialized and cloned
    ''' copies keep their serialized key rather than getting a new Guid.
    ''' </summary>
    Public Sub New()
        Me.Quantity = 1
        Me.ResourceHireLoanRequirement = Guid.NewGuid
    End Sub

#Region "Entity Key"
    ''' <summary>
    ''' Identifies the entity to the tracking infrastructure by its Guid key.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me.ResourceHireLoanRequirement
    End Function
#End Region

#Region "Entity Name"
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Resource Hire Loan Requirement"
    End Function
#End Region

#Region "Databound Properties"
    ''' <summary>
    ''' Lists the four editable scalar properties; the key is left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Return New List(Of String) From {"HireID", "ResourceType", "ActivityRate", "Quantity"}
    End Function
#End Region

#Region "Foreign Key Parent Type"
    ''' <summary>
    ''' The name is matched case-insensitively through ToLower, so "HireId" and "HIREID" both map to
    ''' tblResourceHireLoan. An unknown name returns Nothing, and a Nothing name throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "hireid" : Return GetType(tblResourceHireLoan)
            Case "resourcetype" : Return GetType(tblResourceType)
            Case "activityrate" : Return GetType(tblActivityRate)
            Case Else : Return Nothing
        End Select
    End Function
#End Region

#Region "Plural Entity Name"
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblResourceHireLoanRequirements"
    End Function
#End Region

#Region "Add Entity To Collection"
    ''' <summary>
    ''' Select Case compares exact runtime types, so a subclass of either child type falls to Else
    ''' and returns False. Adding to a collection fires its CollectionChanged fixup, which sets the
    ''' child's back-reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblResourceHireLoanAssignment) : tblResourceHireLoanAssignments.Add(CType(Entity, tblResourceHireLoanAssignment)) : Return True
            Case GetType(tblResourceHireLoanBillingPeriod) : tblResourceHireLoanBillingPeriods.Add(CType(Entity, tblResourceHireLoanBillingPeriod)) : Return True
            Case Else : Return False
        End Select
    End Function
#End Region

#Region "Delete Entity From Collection"
    ''' <summary>
    ''' Returns True for a matching type even if the entity was not in the collection, because the
    ''' Boolean from Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblResourceHireLoanAssignment) : tblResourceHireLoanAssignments.Remove(CType(Entity, tblResourceHireLoanAssignment)) : Return True
            Case GetType(tblResourceHireLoanBillingPeriod) : tblResourceHireLoanBillingPeriods.Remove(CType(Entity, tblResourceHireLoanBillingPeriod)) : Return True
            Case Else : Return False
        End Select
    End Function
#End Region

#Region "Clone Entity"
    ''' <summary>
    ''' Makes a deep copy by serializing and then deserializing. Everything reachable through
    ''' DataMember properties is copied, including related entities and the ChangeTracker with its
    ''' state. OnDeserializedMethod then turns tracking on in the copy, which keeps the same key as
    ''' the original.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblResourceHireLoanRequirement))

        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing; otherwise ReadObject would start at the
            ' end and find no data.
            stream.Position = 0

            Return DirectCast(serializer.ReadObject(stream), tblResourceHireLoanRequirement)
        End Using
    End Function
#End Region

#Region "ObjectState Management"

    ''' <summary>
    ''' Added and Deleted are kept as they are, and any other state becomes Modified. For example, a
    ''' loaded Unchanged entity whose Quantity goes from 1 to 2 becomes Modified, while a new Added
    ''' entity stays Added. The event is raised after the field has been updated.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Notifies listeners without changing ObjectState; key changes made by the fixup go through
    ''' OnPropertyChanged on their own.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The getter creates a tracker on first access. The setter moves the state-change handler to
    ''' the new tracker, so only the current tracker's move to Deleted can clear this entity's
    ''' navigation properties.
    ''' </summary>
    <DataMember()> _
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
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only runtime serialization; DataContractSerializer still carries the
    ''' tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker


    ''' <summary>
    ''' Only a move to Deleted has an effect: the entity is detached from its parents and its child
    ''' collections are emptied.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before members are populated, so the setters and fixups skip their cross-object
    ''' bookkeeping while the serializer fills both sides of each link.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after the object is fully read, so every deserialized instance, clones included, comes
    ''' back with tracking on.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Setting each reference to Nothing runs its fixup, which removes this entity from that
    ''' parent's tblResourceHireLoanRequirements. For resource type and activity rate, the fixup
    ''' also clears the matching nullable key.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblResourceHireLoan = Nothing
        Me.tblResourceHireLoanAssignments.Clear()
        Me.tblResourceHireLoanBillingPeriods.Clear()
        Me.tblResourceType = Nothing
        Me.tblActivityRate = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Order matters: the entity leaves the previous parent's collection, joins the new one, copies
    ''' the key, and then records the original reference. The Contains checks stop a second Add when
    ''' the parent's side has already inserted this entity. There is no branch for a Nothing parent,
    ''' so clearing the reference leaves HireID unchanged.
    ''' </summary>
    Private Sub FixuptblResourceHireLoan(previousValue As tblResourceHireLoan)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanRequirements.Contains(Me) Then
            previousValue.tblResourceHireLoanRequirements.Remove(Me)
        End If

        If Me.tblResourceHireLoan IsNot Nothing Then
            If Not Me.tblResourceHireLoan.tblResourceHireLoanRequirements.Contains(Me) Then
                Me.tblResourceHireLoan.tblResourceHireLoanRequirements.Add(Me)
            End If

            ' Copies the parent's key. The HireID setter then sees a matching reference and keeps
            ' it, and the key change itself goes through change recording.
            Me.HireID = Me.tblResourceHireLoan.HireID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the parent is set back to the one recorded as original, the entry is removed, so
            ' a change A to B to A leaves no recorded reference change; otherwise the previous
            ' parent is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoan") AndAlso ChangeTracker.OriginalValues("tblResourceHireLoan") Is Me.tblResourceHireLoan Then
                ChangeTracker.OriginalValues.Remove("tblResourceHireLoan")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceHireLoan", previousValue)
            End If
            ' Starts tracking on a newly attached parent that is not yet tracked, so the related
            ' objects are tracked together.
            If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Me.tblResourceHireLoan.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceHireLoan.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the reference becomes Nothing and skipKeys is False, ResourceType is also set to
    ''' Nothing. So clearing tblResourceType on an Unchanged entity clears the key and makes the
    ''' entity Modified.
    ''' </summary>
    Private Sub FixuptblResourceType(previousValue As tblResourceType, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanRequirements.Contains(Me) Then
            previousValue.tblResourceHireLoanRequirements.Remove(Me)
        End If

        If Me.tblResourceType IsNot Nothing Then
            If Not Me.tblResourceType.tblResourceHireLoanRequirements.Contains(Me) Then
                Me.tblResourceType.tblResourceHireLoanRequirements.Add(Me)
            End If

            Me.ResourceType = Me.tblResourceType.ResourceType
        ElseIf Not skipKeys Then
            Me.ResourceType = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceType") AndAlso ChangeTracker.OriginalValues("tblResourceType") Is Me.tblResourceType Then
                ChangeTracker.OriginalValues.Remove("tblResourceType")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceType", previousValue)
            End If
            If Me.tblResourceType IsNot Nothing AndAlso Not Me.tblResourceType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceType.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors FixuptblResourceType for the ActivityRate key, with the same original-value and
    ''' start-tracking steps.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanRequirements.Contains(Me) Then
            previousValue.tblResourceHireLoanRequirements.Remove(Me)
        End If

        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblResourceHireLoanRequirements.Contains(Me) Then
                Me.tblActivityRate.tblResourceHireLoanRequirements.Add(Me)
            End If

            Me.ActivityRate = Me.tblActivityRate.ActivityRate
        ElseIf Not skipKeys Then
            Me.ActivityRate = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each added item gets this entity as its back-reference, which runs that item's own fixup.
    ''' When tracking is on, the item is made to track and the addition is recorded. A removed
    ''' item's back-reference is cleared only if it still points here, so an item already moved to
    ''' another requirement keeps its new owner.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanAssignments(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoanAssignment In e.NewItems
                item.tblResourceHireLoanRequirement = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanAssignments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoanAssignment In e.OldItems
                If ReferenceEquals(item.tblResourceHireLoanRequirement, Me) Then
                    item.tblResourceHireLoanRequirement = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanAssignments", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Handles billing periods exactly as FixuptblResourceHireLoanAssignments handles assignments,
    ''' recording changes under "tblResourceHireLoanBillingPeriods".
    ''' </summary>
    Private Sub FixuptblResourceHireLoanBillingPeriods(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoanBillingPeriod In e.NewItems
                item.tblResourceHireLoanRequirement = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoanBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblResourceHireLoanRequirement, Me) Then
                    item.tblResourceHireLoanRequirement = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
