' Represents one pupil tuition detail record that links a pupil tuition to an activity plan for a
' date range, and keeps both sides of each relationship consistent while recording changes. Scalar
' setters record the old value in the ChangeTracker and raise PropertyChanged, which also marks
' the object Modified. Navigation setters and collection CollectionChanged handlers run the Fixup
' methods, which update the parent or child on the other side, copy foreign keys and record
' relationship changes. All fixups are skipped while IsDeserializing is set, and the
' OnDeserialized callback switches tracking on. Clone round-trips the whole reachable graph
' through DataContractSerializer, so it runs those same deserialization callbacks.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

''' <summary>
''' IsReference lets shared and circular references between this detail and its parents and children
''' serialize as one object each, and the KnownType list lets the related entity types appear in the
''' graph.
''' </summary>
<Serializable()>
<KnownType(GetType(tblActivityPlan))> _
<KnownType(GetType(tblPupilAttendance))> _
<KnownType(GetType(tblPupilProvision))> _
<KnownType(GetType(tblPupilTuition))> _
<DataContract(IsReference:=True)>
Public Class tblPupilTuitionDetail
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Assignments go through the property setters, so an existing navigation object is never
    ''' touched here. Nothing gives Guid.Empty for PupilTuitionID and ActivityPlan, Date.MinValue
    ''' for StartDate, and no value for the nullable EndDate and TransferredFrom.
    ''' </summary>
    Sub New()
        Me.PupilTuitionID = Nothing
        ' The key setter accepts this new Guid only while the freshly created tracker is not
        ' tracking or is in the Added state; otherwise it throws.
        Me.PupilTuitionDetail = Guid.NewGuid()
        Me.ActivityPlan = Nothing
        Me.StartDate = Nothing
        Me.EndDate = Nothing
        Me.TransferredFrom = Nothing
    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor, but the two foreign keys are set from the arguments.
    ''' No parent objects are loaded, so the ActivityPlan setter has no navigation object to clear.
    ''' </summary>
    Sub New(_PupilTuitionID As Guid,
            _ActivityPlan As Guid)

        Me.PupilTuitionID = _PupilTuitionID
        Me.PupilTuitionDetail = Guid.NewGuid()
        Me.ActivityPlan = _ActivityPlan
        Me.StartDate = Nothing
        Me.EndDate = Nothing
        Me.TransferredFrom = Nothing
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so the key is returned without going through any tracking
    ''' logic.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._pupilTuitionDetail
    End Function

    ''' <summary>
    ''' These plain auto-properties serialize but bypass change tracking and PropertyChanged. They
    ''' are also absent from GetDataboundProperties, so edits to them never mark the object
    ''' Modified.
    ''' </summary>
    <DataMember>
    Public Property ActivityPlanDsc As String

    <DataMember>
    Public Property ProvisionType As Guid

    <DataMember>
    Public Property ParentalBilled As Boolean

    <DataMember>
    Public Property ChargedPerPupil As Boolean

    <DataMember>
    Public Property VenueDsc As String

    <DataMember>
    Public Property TransferredTo As Nullable(Of Guid)

    <DataMember>
    Public Property ActivityType As String

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil Tuition Detail"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it freely. The key PupilTuitionDetail
    ''' and the untracked auto-properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim _DataBound As New List(Of String)
        _DataBound.Add("PupilTuitionID")
        _DataBound.Add("StartDate")
        _DataBound.Add("EndDate")
        _DataBound.Add("ActivityPlan")
        _DataBound.Add("TransferredFrom")

        Return _DataBound

    End Function

    ''' <summary>
    ''' Matching ignores case because the name is lowered first, so "ActivityPlan" and
    ''' "activityplan" both give tblActivityPlan. Any other name gives Nothing. The argument must
    ''' not be Nothing, since ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "activityplan" : Return GetType(tblActivityPlan)
            Case "pupiltuitionid" : Return GetType(tblPupilTuition)
        End Select
        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPupilTuitionDetails"
    End Function

    ''' <summary>
    ''' Select Case compares exact runtime types, so a subclass of either child type falls to Case
    ''' Else and gives False. The back reference is set by the CollectionChanged handler attached in
    ''' the collection getter, not here.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.GetType
            Case GetType(tblPupilAttendance) : Me.tblPupilAttendances.Add(Entity)
            Case GetType(tblPupilProvision) : Me.tblPupilProvisions.Add(Entity)
            Case Else : Return False
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Returns True for either known type even when the entity was not in the collection, because
    ''' the result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.GetType
            Case GetType(tblPupilAttendance) : Me.tblPupilAttendances.Remove(Entity)
            Case GetType(tblPupilProvision) : Me.tblPupilProvisions.Remove(Entity)
            Case Else : Return False
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Writes this object to memory and reads it back, giving a deep copy of everything reachable
    ''' through DataMember properties, including parents, children and the ChangeTracker. Reading
    ''' back runs OnDeserializingMethod and OnDeserializedMethod on the copy, so its fixups are
    ''' suppressed while it loads and tracking is enabled afterwards.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim serializer As New DataContractSerializer(GetType(Models.tblPupilTuitionDetail))
        Using stream1 As New IO.MemoryStream
            serializer.WriteObject(stream1, Me)
            ' The stream must be rewound before reading, or ReadObject would start at the end of
            ' the written data.
            stream1.Position = 0
            Return DirectCast(serializer.ReadObject(stream1), Models.tblPupilTuitionDetail)
        End Using

    End Function

    <DataMember()>
    Public Property PupilTuitionDetail() As Guid
        Get
            Return Me._pupilTuitionDetail
        End Get
        Set(value As Guid)
            ' Object.Equals compares the boxed Guid values, so assigning the same key again does
            ' nothing and raises no event.
            If Not Object.Equals(Me._pupilTuitionDetail, value) Then
                ' A tracked Unchanged, Modified or Deleted object cannot change its key. Only
                ' untracked or Added objects may do so.
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'PupilTuitionDetail' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._pupilTuitionDetail = value
                Me.OnPropertyChanged("PupilTuitionDetail")
            End If
        End Set
    End Property
    Private _pupilTuitionDetail As Guid

    <DataMember()>
    Public Property PupilTuitionID() As Guid
        Get
            Return Me._pupilTuitionID
        End Get
        Set(value As Guid)
            ' The original value is recorded before the field changes. When the new id differs
            ' from the loaded tblPupilTuition's id, the navigation is dropped first, so the stale
            ' parent gets this detail removed from its collection by FixuptblPupilTuition.
            If Not Object.Equals(Me._pupilTuitionID, value) Then
                Me.ChangeTracker.RecordOriginalValue("PupilTuitionID", Me._pupilTuitionID)
                ' Skipped during deserialization because members arrive in no guaranteed order. A
                ' foreign key read after its navigation object must not detach that object.
                If Not Me.IsDeserializing Then
                    If Me.tblPupilTuition IsNot Nothing AndAlso Not Object.Equals(Me.tblPupilTuition.PupilTuitionID, value) Then
                        Me.tblPupilTuition = Nothing
                    End If
                End If
                Me._pupilTuitionID = value
                Me.OnPropertyChanged("PupilTuitionID")
            End If
        End Set
    End Property
    Private _pupilTuitionID As Guid

    ''' <summary>
    ''' StartDate is a non-nullable Date, so "no date" is Date.MinValue, as the constructors leave
    ''' it.
    ''' </summary>
    <DataMember()>
    Public Property StartDate() As Date
        Get
            Return Me._startDate
        End Get
        Set(value As Date)
            If Not Object.Equals(Me._startDate, value) Then
                Me.ChangeTracker.RecordOriginalValue("StartDate", Me._startDate)
                Me._startDate = value
                Me.OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Date

    <DataMember()>
    Public Property EndDate() As Nullable(Of Date)
        Get
            Return Me._endDate
        End Get
        Set(value As Nullable(Of Date))
            ' Object.Equals on two empty Nullable values is True, so setting Nothing over Nothing
            ' records and raises nothing.
            If Not Object.Equals(Me._endDate, value) Then
                Me.ChangeTracker.RecordOriginalValue("EndDate", Me._endDate)
                Me._endDate = value
                Me.OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _endDate As Nullable(Of Date)

    <DataMember()>
    Public Property ActivityPlan() As Guid
        Get
            Return Me._activityPlan
        End Get
        Set(value As Guid)
            ' Works like PupilTuitionID. If the new plan Guid differs from the loaded
            ' tblActivityPlan's Guid, the navigation is cleared before the foreign key is stored.
            If Not Object.Equals(Me._activityPlan, value) Then
                Me.ChangeTracker.RecordOriginalValue("ActivityPlan", Me._activityPlan)
                If Not Me.IsDeserializing Then
                    If Me.tblActivityPlan IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityPlan.ActivityPlan, value) Then
                        Me.tblActivityPlan = Nothing
                    End If
                End If
                Me._activityPlan = value
                Me.OnPropertyChanged("ActivityPlan")
            End If
        End Set
    End Property
    Private _activityPlan As Guid

    <DataMember()>
    Public Property TransferredFrom() As Nullable(Of Guid)
        Get
            Return Me._transferredFrom
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(Me._transferredFrom, value) Then
                Me.ChangeTracker.RecordOriginalValue("TransferredFrom", Me._transferredFrom)
                Me._transferredFrom = value
                Me.OnPropertyChanged("TransferredFrom")
            End If
        End Set
    End Property
    Private _transferredFrom As Nullable(Of Guid)

    <DataMember()>
    Public Property tblActivityPlan() As tblActivityPlan
        Get
            Return Me._tblActivityPlan
        End Get
        Set(value As tblActivityPlan)
            ' Reference equality is used, so a different object with the same key still counts as
            ' a change. The previous value is captured so the fixup can detach this detail from
            ' the old plan before notifying.
            If Not Object.ReferenceEquals(Me._tblActivityPlan, value) Then
                Dim previousValue As tblActivityPlan = Me._tblActivityPlan
                Me._tblActivityPlan = value
                Me.FixuptblActivityPlan(previousValue)
                ' Navigation changes only raise PropertyChanged; they never mark this object
                ' Modified.
                Me.OnNavigationPropertyChanged("tblActivityPlan")
            End If
        End Set
    End Property
    Private _tblActivityPlan As tblActivityPlan

    <DataMember()>
    Public Property tblPupilAttendances() As TrackableCollection(Of tblPupilAttendance)
        Get
            ' Created on first read with the fixup handler attached, so callers never get Nothing
            ' back from this getter.
            If Me._tblPupilAttendances Is Nothing Then
                Me._tblPupilAttendances = New TrackableCollection(Of tblPupilAttendance)
                AddHandler Me._tblPupilAttendances.CollectionChanged, AddressOf Me.FixuptblPupilAttendances
            End If
            Return Me._tblPupilAttendances
        End Get
        Set(value As TrackableCollection(Of tblPupilAttendance))
            If Not Object.ReferenceEquals(Me._tblPupilAttendances, value) Then
                ' The collection may be swapped only while tracking is off, for example during
                ' loading. Otherwise recorded collection changes would refer to a collection no
                ' longer in use.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is moved from the old collection to the new one, so only the current
                ' collection drives fixups. Assigning Nothing leaves no handler, and the next read
                ' creates a fresh collection.
                If Me._tblPupilAttendances IsNot Nothing Then
                    RemoveHandler Me._tblPupilAttendances.CollectionChanged, AddressOf Me.FixuptblPupilAttendances
                End If
                Me._tblPupilAttendances = value
                If Me._tblPupilAttendances IsNot Nothing Then
                    AddHandler Me._tblPupilAttendances.CollectionChanged, AddressOf Me.FixuptblPupilAttendances
                End If
                Me.OnNavigationPropertyChanged("tblPupilAttendances")
            End If
        End Set
    End Property
    Private _tblPupilAttendances As TrackableCollection(Of tblPupilAttendance)

    <DataMember()>
    Public Property tblPupilProvisions() As TrackableCollection(Of tblPupilProvision)
        Get
            ' Same lazy creation and handler wiring as tblPupilAttendances.
            If Me._tblPupilProvisions Is Nothing Then
                Me._tblPupilProvisions = New TrackableCollection(Of tblPupilProvision)
                AddHandler Me._tblPupilProvisions.CollectionChanged, AddressOf Me.FixuptblPupilProvisions
            End If
            Return Me._tblPupilProvisions
        End Get
        Set(value As TrackableCollection(Of tblPupilProvision))
            If Not Object.ReferenceEquals(Me._tblPupilProvisions, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If Me._tblPupilProvisions IsNot Nothing Then
                    RemoveHandler Me._tblPupilProvisions.CollectionChanged, AddressOf Me.FixuptblPupilProvisions
                End If
                Me._tblPupilProvisions = value
                If Me._tblPupilProvisions IsNot Nothing Then
                    AddHandler Me._tblPupilProvisions.CollectionChanged, AddressOf Me.FixuptblPupilProvisions
                End If
                Me.OnNavigationPropertyChanged("tblPupilProvisions")
            End If
        End Set
    End Property
    Private _tblPupilProvisions As TrackableCollection(Of tblPupilProvision)

    <DataMember()>
    Public Property tblPupilTuition() As tblPupilTuition
        Get
            Return Me._tblPupilTuition
        End Get
        Set(value As tblPupilTuition)
            ' Same pattern as tblActivityPlan: capture the old parent, store the new one, and let
            ' FixuptblPupilTuition repair both sides before notifying.
            If Not Object.ReferenceEquals(Me._tblPupilTuition, value) Then
                Dim previousValue As tblPupilTuition = Me._tblPupilTuition
                Me._tblPupilTuition = value
                Me.FixuptblPupilTuition(previousValue)
                Me.OnNavigationPropertyChanged("tblPupilTuition")
            End If
        End Set
    End Property
    Private _tblPupilTuition As tblPupilTuition

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted objects keep their state; any other state becomes Modified. For
        ' example, an Unchanged object whose StartDate is set becomes Modified, while an Added one
        ' stays Added.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners subscribe through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily and hooked to HandleObjectStateChanging, so every tracker this object
            ' uses can react to deletion.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is moved from the old tracker to the new one, so a discarded tracker no
            ' longer affects this object.
            If Me._changeTracker IsNot Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If Me._changeTracker IsNot Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, all relationships are detached so parents and children no longer
        ' refer to this object.
        If e.NewState = ObjectState.Deleted Then
            Me.ClearNavigationProperties()
        End If
    End Sub


#End Region

#Region "Association Fixup"

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Runs before any member is read, so setters and CollectionChanged handlers skip their fixups
    ''' while the graph is rebuilt.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Every deserialized instance, including each Clone result, leaves this point with tracking
    ''' enabled.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Setting each parent to Nothing goes through the setters, so the fixups remove this detail
    ''' from the parents' tblPupilTuitionDetails collections.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivityPlan = Nothing
        Me.tblPupilAttendances.Clear()
        Me.tblPupilProvisions.Clear()
        Me.tblPupilTuition = Nothing
    End Sub

    Private Sub FixuptblActivityPlan(ByVal previousValue As tblActivityPlan)
        If Me.IsDeserializing Then
            Return
        End If

        ' The Contains checks here and below keep this detail from being removed or added twice
        ' when the parent's collection also reacts to the change.
        If previousValue IsNot Nothing AndAlso previousValue.tblPupilTuitionDetails.Contains(Me) Then
            previousValue.tblPupilTuitionDetails.Remove(Me)
        End If

        If Me.tblActivityPlan IsNot Nothing Then
            If Not Me.tblActivityPlan.tblPupilTuitionDetails.Contains(Me) Then
                Me.tblActivityPlan.tblPupilTuitionDetails.Add(Me)
            End If

            ' The foreign key is copied from the new plan. The navigation already points to that
            ' plan, so the ActivityPlan setter does not clear it. Setting the navigation to
            ' Nothing leaves ActivityPlan unchanged.
            Me.ActivityPlan = Me.tblActivityPlan.ActivityPlan
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the navigation is set back to the value stored as original, the entry is dropped,
            ' so no net change remains. For example, plan A, then B, records A; going back to A
            ' removes the record.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityPlan") AndAlso Me.ChangeTracker.OriginalValues("tblActivityPlan") Is Me.tblActivityPlan Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityPlan")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityPlan", previousValue)
            End If
            ' A newly attached parent starts tracking along with this object, so later edits to it
            ' are recorded as well.
            If Me.tblActivityPlan IsNot Nothing AndAlso Not Me.tblActivityPlan.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityPlan.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors FixuptblActivityPlan for the pupil tuition parent, copying its PupilTuitionID into
    ''' this object's foreign key.
    ''' </summary>
    Private Sub FixuptblPupilTuition(ByVal previousValue As tblPupilTuition)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilTuitionDetails.Contains(Me) Then
            previousValue.tblPupilTuitionDetails.Remove(Me)
        End If

        If Me.tblPupilTuition IsNot Nothing Then
            If Not Me.tblPupilTuition.tblPupilTuitionDetails.Contains(Me) Then
                Me.tblPupilTuition.tblPupilTuitionDetails.Add(Me)
            End If

            Me.PupilTuitionID = Me.tblPupilTuition.PupilTuitionID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") AndAlso Me.ChangeTracker.OriginalValues("tblPupilTuition") Is Me.tblPupilTuition Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupilTuition")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
            End If
            If Me.tblPupilTuition IsNot Nothing AndAlso Not Me.tblPupilTuition.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupilTuition.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblPupilAttendances(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        ' NewItems is Nothing for pure removals. Each added attendance is pointed back to this
        ' detail and, under tracking, starts tracking itself and is recorded as an addition to
        ' "tblPupilAttendances".
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilAttendance In e.NewItems
                item.tblPupilTuitionDetail = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilAttendances", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilAttendance In e.OldItems
                ' The back reference is cleared only if it still points here, because the item may
                ' already belong to another detail.
                If Object.ReferenceEquals(item.tblPupilTuitionDetail, Me) Then
                    item.tblPupilTuitionDetail = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilAttendances", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblPupilAttendances, applied to provisions and recorded under
    ''' "tblPupilProvisions".
    ''' </summary>
    Private Sub FixuptblPupilProvisions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.NewItems
                item.tblPupilTuitionDetail = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.OldItems
                If Object.ReferenceEquals(item.tblPupilTuitionDetail, Me) Then
                    item.tblPupilTuitionDetail = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class

End Namespace
