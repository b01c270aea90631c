' Holds one provision record for change-tracked data exchange. It keeps its foreign keys, its
' three parent references and its two child collections consistent with one another, and reports
' every edit to an ObjectChangeTracker. Scalar setters record the old value with the tracker and
' go through OnPropertyChanged, which marks the object Modified. Setting a parent reference runs a
' Fixup method that moves this object between the parents' tblProvisions collections and copies
' the parent's key into the matching foreign-key property. Changes to the child collections run a
' Fixup that points each added child back here. While IsDeserializing is set, the parent-reset and
' Fixup logic is skipped, and OnDeserializedMethod then switches tracking on, so deserialized
' relationships are taken as already consistent.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

#Region "tblProvision Entity"
  ''' <summary>
  ''' There are no comments for tblProvision in the schema.
  ''' </summary>
  <KnownType(GetType(tblActivityPlan))>
  <KnownType(GetType(tblProvisionPeriod))>
  <KnownType(GetType(tblVenueRoom))>
  <KnownType(GetType(tblPupilProvision))>
  <KnownType(GetType(tblSchedule))>
  <Serializable(), DataContract(IsReference:=True)>
  Public Class tblProvision
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Only the Provision assignment actually runs setter logic here. Every other assignment passes
    ''' the type's default value (a Guid Nothing is Guid.Empty, and a DateTime default is MinValue),
    ''' so each setter's equality guard returns without recording anything or raising an event.
    ''' </summary>
    Public Sub New()
      ' A fresh key per instance. It goes through the Provision setter, which throws if tracking
      ' is already on and the state is not Added.
      Provision = Guid.NewGuid()
      ProvisionPeriod = Nothing
      StartDate = DateTime.MinValue
      EndDate = DateTime.MinValue
      Status = 0
      MaxSessions = 0
      ActivityPlan = Nothing
      VenueRoom = Nothing
      PupilCount = 0
      ProvisionCost = 0
      DiscountPercentage = 0
    End Sub

    ''' <summary>
    ''' A plain auto-property. It records no original value, raises no PropertyChanged and is not
    ''' listed in GetDataboundProperties, but DataMember still carries it through serialization and
    ''' Clone.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionDsc As String

    ''' <summary>
    ''' Sorts the schedules newest first by CreateDateTime and takes the first, or Nothing when
    ''' there are none. OrderByDescending is stable, so with two rows at the same CreateDateTime the
    ''' one earlier in the collection wins. The Select is an identity projection, and reading
    ''' tblSchedules creates an empty collection if none exists yet.
    ''' </summary>
    Function getLatestScheduleRow() As tblSchedule
      Return tblSchedules.OrderByDescending(Function(_tblschedule) _tblschedule.CreateDateTime).Select(Function(_tblschedule) _tblschedule).FirstOrDefault
    End Function

    ''' <summary>
    ''' Returns the backing field directly, so no property logic runs.
    ''' </summary>
    Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
      Return _provision
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
      Return "Provision"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, so callers may change it freely. The key Provision and the
    ''' untracked ProvisionDsc are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
      Dim ls_databound_properties As New List(Of String)

      ls_databound_properties.Add("ActivityPlan")
      ls_databound_properties.Add("ProvisionPeriod")
      ls_databound_properties.Add("StartDate")
      ls_databound_properties.Add("EndDate")
      ls_databound_properties.Add("Status")
      ls_databound_properties.Add("MaxSessions")
      ls_databound_properties.Add("PupilCount")
      ls_databound_properties.Add("VenueRoom")
      ls_databound_properties.Add("ProvisionCost")
      ls_databound_properties.Add("DiscountPercentage")

      Return ls_databound_properties
    End Function

    ''' <summary>
    ''' The name is lowered before matching, so "VenueRoom" and "venueroom" both give tblVenueRoom.
    ''' Any other name returns Nothing, and a Nothing argument throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
      Select Case ForeignKeyPropertyName.ToLower
        Case "activityplan"
          Return GetType(tblActivityPlan)
        Case "provisionperiod"
          Return GetType(tblProvisionPeriod)
        Case "venueroom"
          Return GetType(tblVenueRoom)
      End Select

      Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
      Return "tblProvisions"
    End Function

    ''' <summary>
    ''' Select Case compares the exact runtime type, so a subclass of either child type returns
    ''' False. Adding to a collection raises CollectionChanged, which runs the matching Fixup and
    ''' links the child back here. A Nothing entity throws on GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
      Dim ldl_entity_type As Type = Entity.GetType

      Select Case ldl_entity_type
        Case GetType(tblPupilProvision)
          Me.tblPupilProvisions.Add(Entity)
          Return True
        Case GetType(tblSchedule)
          Me.tblSchedules.Add(Entity)
          Return True
      End Select

      Return False
    End Function

    ''' <summary>
    ''' Returns True for a matching type even when the entity was not in the collection, because the
    ''' result of Remove is not checked. A real removal runs the Fixup, which clears the child's
    ''' back-reference.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
      Dim ldl_entity_type As Type = Entity.GetType

      Select Case ldl_entity_type
        Case GetType(tblPupilProvision)
          Me.tblPupilProvisions.Remove(Entity)
          Return True
        Case GetType(tblSchedule)
          Me.tblSchedules.Remove(Entity)
          Return True
      End Select

      Return False
    End Function

    ''' <summary>
    ''' Creates a new instance of tblProvision with the exact same property values.
    ''' </summary>
    ''' <returns>The cloned tblProvision object. </returns>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
      ' The copy is made by writing to a DataContractSerializer stream and reading it back. Every
      ' DataMember is included, so reachable parents, children and the ChangeTracker are copied
      ' too, and IsReference keeps shared references shared. OnDeserializedMethod runs on the
      ' copy, so the clone comes back with tracking enabled.
      Dim dc_serializer As New DataContractSerializer(GetType(tblProvision))

      Using mstream_clone As New MemoryStream
        dc_serializer.WriteObject(mstream_clone, Me)
        ' Rewinds the stream so that ReadObject starts at the bytes just written.
        mstream_clone.Position = 0
        Dim robj_clone As tblProvision = dc_serializer.ReadObject(mstream_clone)
        Return robj_clone
      End Using
    End Function

    <DataMember()>
    Public Property Provision() As System.Guid
      Get
        Return _provision
      End Get
      Set(ByVal value As System.Guid)
        If Not Object.Equals(_provision, value) Then
          ' A key may change only before tracking starts or while the object is still Added.
          ' Otherwise the tracked identity would change under the tracker.
          If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
            Throw New InvalidOperationException("The property 'Provision' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
          End If

          _provision = value

          ' Goes through OnPropertyChanged, so a key change also marks an Unchanged object
          ' Modified.
          OnPropertyChanged("Provision")
        End If
      End Set
    End Property
    Private _provision As System.Guid

    <DataMember()>
    Public Property ActivityPlan As System.Guid
      Get
        Return _activityPlan
      End Get
      Set(ByVal value As System.Guid)
        If Not Object.Equals(_activityPlan, value) Then
          ' The old value is recorded before the field changes, and this also happens during
          ' deserialization, because only the reference check below is guarded.
          Me.ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)

          ' If a loaded parent's key no longer matches the new value, the reference is dropped so
          ' the object and its key cannot disagree. Setting tblActivityPlan to Nothing runs
          ' FixuptblActivityPlan, which removes this object from that parent's tblProvisions but
          ' leaves the key alone.
          If (Not Me.IsDeserializing) Then
            If (Me.tblActivityPlan IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityPlan.ActivityPlan, value)) Then
              Me.tblActivityPlan = Nothing
            End If
          End If

          _activityPlan = value
          OnPropertyChanged("ActivityPlan")
        End If
      End Set
    End Property
    Private _activityPlan As System.Guid

    <DataMember()>
    Public Property ProvisionPeriod As System.Guid
      Get
        Return _provisionPeriod
      End Get
      Set(ByVal value As System.Guid)
        If Not Object.Equals(_provisionPeriod, value) Then
          Me.ChangeTracker.RecordOriginalValue("ProvisionPeriod", _provisionPeriod)

          If (Not Me.IsDeserializing) Then
            ' Same rule as ActivityPlan: a loaded period whose key differs from the new value is
            ' detached through its Fixup.
            If (Me.tblProvisionPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblProvisionPeriod.ProvisionPeriod, value)) Then
              Me.tblProvisionPeriod = Nothing
            End If
          End If

          _provisionPeriod = value
          OnPropertyChanged("ProvisionPeriod")
        End If
      End Set
    End Property
    Private _provisionPeriod As System.Guid

    <DataMember()>
    Public Property StartDate As System.DateTime
      Get
        Return _startDate
      End Get
      Set(ByVal value As System.DateTime)
        ' Boxed DateTime values are compared by Ticks alone, so a value that differs only in Kind
        ' counts as unchanged and is not recorded.
        If Not Object.Equals(_startDate, value) Then
          Me.ChangeTracker.RecordOriginalValue("StartDate", _startDate)

          _startDate = value
          OnPropertyChanged("StartDate")
        End If
      End Set
    End Property
    Private _startDate As System.DateTime

    <DataMember()>
    Public Property EndDate As System.DateTime
      Get
        Return _endDate
      End Get
      Set(ByVal value As System.DateTime)
        If Not Object.Equals(_endDate, value) Then
          Me.ChangeTracker.RecordOriginalValue("EndDate", _endDate)

          _endDate = value
          OnPropertyChanged("EndDate")
        End If
      End Set
    End Property
    Private _endDate As System.DateTime

    <DataMember()>
    Public Property Status As System.Byte
      Get
        Return _status
      End Get
      Set(ByVal value As System.Byte)
        ' The same guard, record and notify pattern is used for each scalar field below. None of
        ' them checks a range.
        If Not Object.Equals(_status, value) Then
          Me.ChangeTracker.RecordOriginalValue("Status", _status)

          _status = value
          OnPropertyChanged("Status")
        End If
      End Set
    End Property
    Private _status As System.Byte

    <DataMember()>
    Public Property MaxSessions As System.Int32
      Get
        Return _maxSessions
      End Get
      Set(ByVal value As System.Int32)
        If Not Object.Equals(_maxSessions, value) Then
          Me.ChangeTracker.RecordOriginalValue("MaxSessions", _maxSessions)

          _maxSessions = value
          OnPropertyChanged("MaxSessions")
        End If
      End Set
    End Property
    Private _maxSessions As System.Int32

    <DataMember()>
    Public Property PupilCount As System.Int32
      Get
        Return _pupilCount
      End Get
      Set(ByVal value As System.Int32)
        If Not Object.Equals(_pupilCount, value) Then
          Me.ChangeTracker.RecordOriginalValue("PupilCount", _pupilCount)

          _pupilCount = value
          OnPropertyChanged("PupilCount")
        End If
      End Set
    End Property
    Private _pupilCount As System.Int32

    <DataMember()>
    Public Property VenueRoom As System.Nullable(Of System.Guid)
      Get
        Return _venueRoom
      End Get
      Set(ByVal value As System.Nullable(Of System.Guid))
        ' Boxing turns a Nothing Nullable into Nothing, so Nothing-to-Nothing counts as equal and
        ' Nothing-to-a-Guid does not.
        If Not Object.Equals(_venueRoom, value) Then
          Me.ChangeTracker.RecordOriginalValue("VenueRoom", _venueRoom)

          If (Not Me.IsDeserializing) Then
            ' Clearing tblVenueRoom runs FixuptblVenueRoom, which sets VenueRoom to Nothing before
            ' _venueRoom is assigned here. For an old value A and a new value B, the nested set
            ' records A and sets Nothing, then this setter stores B, so the result is B but
            ' PropertyChanged("VenueRoom") fires twice.
            If (Me.tblVenueRoom IsNot Nothing AndAlso Not Object.Equals(Me.tblVenueRoom.VenueRoom, value)) Then
              Me.tblVenueRoom = Nothing
            End If
          End If

          _venueRoom = value
          OnPropertyChanged("VenueRoom")
        End If
      End Set
    End Property
    Private _venueRoom As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property ProvisionCost As System.Decimal
      Get
        Return _provisionCost
      End Get
      Set(ByVal value As System.Decimal)
        ' Decimal equality ignores scale, so setting 1.00 over a stored 1.0 counts as no change
        ' and raises nothing.
        If Not Object.Equals(_provisionCost, value) Then
          Me.ChangeTracker.RecordOriginalValue("ProvisionCost", _provisionCost)

          _provisionCost = value
          OnPropertyChanged("ProvisionCost")
        End If
      End Set
    End Property
    Private _provisionCost As System.Decimal

    <DataMember()>
    Public Property DiscountPercentage As System.Decimal
      Get
        Return _discountPercentage
      End Get
      Set(ByVal value As System.Decimal)
        If Not Object.Equals(_discountPercentage, value) Then
          Me.ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)

          _discountPercentage = value
          OnPropertyChanged("DiscountPercentage")
        End If
      End Set
    End Property
    Private _discountPercentage As System.Decimal

    <DataMember()>
    Public Property tblActivityPlan As tblActivityPlan
      Get
        Return _tblActivityPlan
      End Get
      Set(ByVal value As tblActivityPlan)
        ' Uses reference identity, so a different instance with the same key still counts as a
        ' change. The previous value is captured before the field is overwritten, so the Fixup can
        ' detach from it while reading the new one through the property.
        If Not ReferenceEquals(_tblActivityPlan, value) Then
          Dim previousValue As tblActivityPlan = _tblActivityPlan
          _tblActivityPlan = value
          FixuptblActivityPlan(previousValue)
          ' Navigation changes only raise PropertyChanged. The Modified state comes from the
          ' foreign-key setter that the Fixup calls.
          OnNavigationPropertyChanged("tblActivityPlan")
        End If
      End Set
    End Property
    Private _tblActivityPlan As tblActivityPlan

    <DataMember()>
    Public Property tblProvisionPeriod As tblProvisionPeriod
      Get
        Return _tblProvisionPeriod
      End Get
      Set(ByVal value As tblProvisionPeriod)
        ' Same pattern as tblActivityPlan, through FixuptblProvisionPeriod.
        If Not ReferenceEquals(_tblProvisionPeriod, value) Then
          Dim previousValue As tblProvisionPeriod = _tblProvisionPeriod
          _tblProvisionPeriod = value
          FixuptblProvisionPeriod(previousValue)
          OnNavigationPropertyChanged("tblProvisionPeriod")
        End If
      End Set
    End Property
    Private _tblProvisionPeriod As tblProvisionPeriod

    <DataMember()>
    Public Property tblVenueRoom As tblVenueRoom
      Get
        Return _tblVenueRoom
      End Get
      Set(ByVal value As tblVenueRoom)
        ' Same pattern, but FixuptblVenueRoom also nulls the VenueRoom key when the new reference
        ' is Nothing.
        If Not ReferenceEquals(_tblVenueRoom, value) Then
          Dim previousValue As tblVenueRoom = _tblVenueRoom
          _tblVenueRoom = value
          FixuptblVenueRoom(previousValue)
          OnNavigationPropertyChanged("tblVenueRoom")
        End If
      End Set
    End Property
    Private _tblVenueRoom As tblVenueRoom

    <DataMember()>
    Public Property tblPupilProvisions As TrackableCollection(Of tblPupilProvision)
      Get
        ' Created lazily with its Fixup handler attached, so the getter never returns Nothing,
        ' even after the setter was given Nothing.
        If _tblPupilProvisions Is Nothing Then
          _tblPupilProvisions = New TrackableCollection(Of tblPupilProvision)
          AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
        End If
        Return _tblPupilProvisions
      End Get
      Set(ByVal value As TrackableCollection(Of tblPupilProvision))
        If Not ReferenceEquals(_tblPupilProvisions, value) Then
          ' Swapping the whole collection is allowed only while tracking is off, for example while
          ' deserializing. Items already in a newly assigned collection raise no
          ' CollectionChanged, so they get no Fixup.
          If Me.ChangeTracker.ChangeTrackingEnabled Then
            Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
          End If
          If _tblPupilProvisions IsNot Nothing Then
            ' The handler is moved so that the old collection stops driving Fixups for this
            ' object.
            RemoveHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
          End If
          _tblPupilProvisions = value
          If _tblPupilProvisions IsNot Nothing Then
            AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
          End If
          OnNavigationPropertyChanged("tblPupilProvisions")
        End If
      End Set
    End Property
    Private _tblPupilProvisions As TrackableCollection(Of tblPupilProvision)

    <DataMember()>
    Public Property tblSchedules As TrackableCollection(Of tblSchedule)
      Get
        ' Same lazy creation and handler wiring as tblPupilProvisions.
        If _tblSchedules Is Nothing Then
          _tblSchedules = New TrackableCollection(Of tblSchedule)
          AddHandler _tblSchedules.CollectionChanged, AddressOf FixuptblSchedules
        End If
        Return _tblSchedules
      End Get
      Set(ByVal value As TrackableCollection(Of tblSchedule))
        If Not ReferenceEquals(_tblSchedules, value) Then
          ' Same rule as tblPupilProvisions: the collection can be replaced only with tracking
          ' off.
          If Me.ChangeTracker.ChangeTrackingEnabled Then
            Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
          End If
          If _tblSchedules IsNot Nothing Then
            RemoveHandler _tblSchedules.CollectionChanged, AddressOf FixuptblSchedules
          End If
          _tblSchedules = value
          If _tblSchedules IsNot Nothing Then
            AddHandler _tblSchedules.CollectionChanged, AddressOf FixuptblSchedules
          End If
          OnNavigationPropertyChanged("tblSchedules")
        End If
      End Set
    End Property
    Private _tblSchedules As TrackableCollection(Of tblSchedule)

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
      ' Added and Deleted are kept as they are, and any other state becomes Modified. This
      ' assignment is not gated by ChangeTrackingEnabled.
      If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
        Me.ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private, so handlers attach through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
      Get
        ' Created lazily and subscribed, so a Deleted transition always reaches
        ' HandleObjectStateChanging, even on a tracker created here.
        If _changeTracker Is Nothing Then
          _changeTracker = New ObjectChangeTracker
          AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
        End If
        Return _changeTracker
      End Get
      Set(value As ObjectChangeTracker)
        ' Moves the state-change subscription from the old tracker to the new one, so only the
        ' current tracker can trigger clearing.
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
    ''' NonSerialized applies to formatter serialization under the Serializable attribute.
    ''' DataContractSerializer goes by DataMember instead, and the ChangeTracker property carries
    ''' one.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
      ' Only a move to Deleted detaches the object from its parents and children.
      If e.NewState = ObjectState.Deleted Then
        ClearNavigationProperties()
      End If
    End Sub

    ''' <summary>
    ''' Read by the setters and Fixups to skip relationship maintenance while the serializer is
    ''' filling members in an arbitrary order.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
      Get
        Return _isDeserializing
      End Get
      Private Set(value As Boolean)
        _isDeserializing = value
      End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' This method is called by the Serialization event when deserialization begins.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
      ' Set before any member is assigned, so the setters neither clear parent references nor run
      ' Fixups during loading.
      Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' This method is called by the Serialization event when deserialization completes.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
      ' The flag is cleared before tracking is switched on. Relationships read from the stream are
      ' not fixed up again.
      Me.IsDeserializing = False
      Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clears the navigation properties.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
      ' Each assignment runs its Fixup, removing this object from the parent's tblProvisions. Only
      ' the venue room also clears its key, because ActivityPlan and ProvisionPeriod are not
      ' nullable.
      Me.tblActivityPlan = Nothing
      Me.tblProvisionPeriod = Nothing
      Me.tblVenueRoom = Nothing
      ' Clear raises CollectionChanged, so any detaching of children happens in the collection
      ' Fixups.
      tblPupilProvisions.Clear()
      tblSchedules.Clear()
    End Sub

    ''' <summary>
    ''' Called after the field already holds the new parent. Does nothing while deserializing.
    ''' </summary>
    Private Sub FixuptblActivityPlan(previousValue As tblActivityPlan)
      If Me.IsDeserializing Then
        Return
      End If

      ' Leaves the old parent's collection first, so the object is listed under at most one of
      ' these parents.
      If (previousValue IsNot Nothing AndAlso previousValue.tblProvisions.Contains(Me)) Then
        previousValue.tblProvisions.Remove(Me)
      End If

      If (Me.tblActivityPlan IsNot Nothing) Then
        If Not Me.tblActivityPlan.tblProvisions.Contains(Me) Then
          Me.tblActivityPlan.tblProvisions.Add(Me)
        End If

        ' Copies the parent's key through the ActivityPlan setter. That setter sees a matching
        ' parent key and keeps the reference.
        ActivityPlan = Me.tblActivityPlan.ActivityPlan
      End If

      If Me.ChangeTracker.ChangeTrackingEnabled Then
        ' When the reference returns to its recorded original, the entry is dropped. For example,
        ' A to B records A, and a later B to A finds A recorded and removes it.
        If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityPlan") _
            AndAlso Me.ChangeTracker.OriginalValues("tblActivityPlan") Is Me.tblActivityPlan Then
          Me.ChangeTracker.OriginalValues.Remove("tblActivityPlan")
        Else
          Me.ChangeTracker.RecordOriginalValue("tblActivityPlan", previousValue)
        End If
        ' The new parent starts tracking so that it joins the tracked graph.
        If (Me.tblActivityPlan IsNot Nothing AndAlso Not Me.tblActivityPlan.ChangeTracker.ChangeTrackingEnabled) Then
          Me.tblActivityPlan.StartTracking()
        End If
      End If
    End Sub

    Private Sub FixuptblProvisionPeriod(previousValue As tblProvisionPeriod)
      If Me.IsDeserializing Then
        Return
      End If

      If (previousValue IsNot Nothing AndAlso previousValue.tblProvisions.Contains(Me)) Then
        previousValue.tblProvisions.Remove(Me)
      End If

      If (Me.tblProvisionPeriod IsNot Nothing) Then
        If Not Me.tblProvisionPeriod.tblProvisions.Contains(Me) Then
          Me.tblProvisionPeriod.tblProvisions.Add(Me)
        End If

        ' Same key copy as FixuptblActivityPlan. The ProvisionPeriod setter keeps the matching
        ' reference.
        ProvisionPeriod = Me.tblProvisionPeriod.ProvisionPeriod
      End If

      If Me.ChangeTracker.ChangeTrackingEnabled Then
        If Me.ChangeTracker.OriginalValues.ContainsKey("tblProvisionPeriod") _
            AndAlso Me.ChangeTracker.OriginalValues("tblProvisionPeriod") Is Me.tblProvisionPeriod Then
          Me.ChangeTracker.OriginalValues.Remove("tblProvisionPeriod")
        Else
          Me.ChangeTracker.RecordOriginalValue("tblProvisionPeriod", previousValue)
        End If
        If (Me.tblProvisionPeriod IsNot Nothing AndAlso Not Me.tblProvisionPeriod.ChangeTracker.ChangeTrackingEnabled) Then
          Me.tblProvisionPeriod.StartTracking()
        End If
      End If
    End Sub

    ''' <summary>
    ''' skipKeys defaults to False, and no caller here passes it. So a Nothing reference also clears
    ''' the nullable VenueRoom key.
    ''' </summary>
    Private Sub FixuptblVenueRoom(previousValue As tblVenueRoom, Optional ByVal skipKeys As Boolean = False)
      If Me.IsDeserializing Then
        Return
      End If

      If (previousValue IsNot Nothing AndAlso previousValue.tblProvisions.Contains(Me)) Then
        previousValue.tblProvisions.Remove(Me)
      End If

      If (Me.tblVenueRoom IsNot Nothing) Then
        If Not Me.tblVenueRoom.tblProvisions.Contains(Me) Then
          Me.tblVenueRoom.tblProvisions.Add(Me)
        End If

        VenueRoom = Me.tblVenueRoom.VenueRoom
      ElseIf Not skipKeys Then
        VenueRoom = Nothing
      End If

      If Me.ChangeTracker.ChangeTrackingEnabled Then
        If Me.ChangeTracker.OriginalValues.ContainsKey("tblVenueRoom") _
            AndAlso Me.ChangeTracker.OriginalValues("tblVenueRoom") Is Me.tblVenueRoom Then
          Me.ChangeTracker.OriginalValues.Remove("tblVenueRoom")
        Else
          Me.ChangeTracker.RecordOriginalValue("tblVenueRoom", previousValue)
        End If
        If (Me.tblVenueRoom IsNot Nothing AndAlso Not Me.tblVenueRoom.ChangeTracker.ChangeTrackingEnabled) Then
          ' A newly attached venue room starts tracking, the same as the other parents.
          Me.tblVenueRoom.StartTracking()
        End If
      End If
    End Sub

    ''' <summary>
    ''' Added children are pointed back here, started on tracking if needed and recorded as
    ''' additions. Nothing is recorded while this object is untracked.
    ''' </summary>
    Private Sub FixuptblPupilProvisions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
      If (Me.IsDeserializing) Then
        Return
      End If

      If e.NewItems IsNot Nothing Then

        For Each item As tblPupilProvision In e.NewItems
          item.tblProvision = Me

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
          ' The back-reference is cleared only if it still points here, so a child already moved
          ' to another provision keeps its new parent.
          If ReferenceEquals(item.tblProvision, Me) Then
            item.tblProvision = Nothing
          End If

          If Me.ChangeTracker.ChangeTrackingEnabled Then
            Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", item)
          End If
        Next
      End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblPupilProvisions, for schedules.
    ''' </summary>
    Private Sub FixuptblSchedules(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
      If (Me.IsDeserializing) Then
        Return
      End If

      If e.NewItems IsNot Nothing Then

        For Each item As tblSchedule In e.NewItems
          item.tblProvision = Me

          If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Not item.ChangeTracker.ChangeTrackingEnabled Then
              item.StartTracking()
            End If

            Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSchedules", item)
          End If
        Next
      End If
      If e.OldItems IsNot Nothing Then

        For Each item As tblSchedule In e.OldItems
          ' The same ownership check keeps a schedule that already moved elsewhere attached to its
          ' new provision.
          If ReferenceEquals(item.tblProvision, Me) Then
            item.tblProvision = Nothing
          End If

          If Me.ChangeTracker.ChangeTrackingEnabled Then
            Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSchedules", item)
          End If
        Next
      End If
    End Sub

  End Class
#End Region
End Namespace
