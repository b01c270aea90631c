' Defines the coach route record, a self-tracking entity that keeps its key properties and object
' references in step and records changes for later persistence. Each primitive setter records the
' old value in the shared ObjectChangeTracker and then raises PropertyChanged, which also moves
' the state to Modified. The navigation setters and the CollectionChanged handlers call the Fixup
' methods. These keep both ends of each association consistent and log original values, additions
' and removals while tracking is enabled. An IsDeserializing flag switches that fixup off while
' the object is being read. Tracking is switched on once reading ends, so clones and deserialized
' copies come back already tracked.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' The KnownType list lets DataContractSerializer read related entities reached through the
    ''' navigation properties. IsReference:=True keeps one shared instance per object, so cycles
    ''' such as route, stop and back to route survive a round trip.
    ''' </summary>
    <KnownType(GetType(tblLedgerCode))>
    <KnownType(GetType(tblCoachRouteStop))>
    <KnownType(GetType(tblGroupMember))>
    <KnownType(GetType(tblPupilApplication))>
    <KnownType(GetType(tblPupilTuition))>
    <KnownType(GetType(tblActivityRate))>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class tblCoachRoute
        Inherits Object
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Each assignment goes through the property setter rather than the field, so it passes the
        ''' same checks and raises PropertyChanged. Setting CoachRouteDsc from Nothing to "" counts
        ''' as a change and records Nothing as its original value. Setting ActivityRate to Nothing
        ''' is a no-op because the field is already Nothing.
        ''' </summary>
        Sub New()
            Me.CoachRoute = Guid.NewGuid()
            Me.CoachRouteDsc = ""
            Me.ActivityRate = Nothing
        End Sub

#Region "IRecordCard Members"

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return CoachRouteDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.CoachRoute
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "CoachRoute"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

#End Region

        ''' <summary>
        ''' Delete does not clear anything itself. Navigation references and collections are cleared
        ''' only when the tracker reports a change to the Deleted state, through
        ''' HandleObjectStateChanging.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAllAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._coachRoute
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Coach Route"
        End Function

        ''' <summary>
        ''' Only these four properties are listed. The CoachRoute key and the navigation properties
        ''' are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ReturnVal As New List(Of String)
            ReturnVal.Add("CoachRouteDsc")
            ReturnVal.Add("ActivityRate")
            ReturnVal.Add("Archive")
            ReturnVal.Add("LedgerCodeID")
            Return ReturnVal
        End Function

        ''' <summary>
        ''' Matching ignores case, so "LedgerCodeID", "ledgercodeid" and "LEDGERCODEID" all give
        ''' tblLedgerCode. Any other name, including a navigation property name, gives Nothing. The
        ''' argument must not be Nothing, because ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "ledgercodeid"
                    Return GetType(tblLedgerCode)
                Case "activityrate"
                    Return GetType(tblActivityRate)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCoachRoutes"
        End Function

        ''' <summary>
        ''' The type test is an exact match with Is, so an instance of a class derived from one of
        ''' the four child types is not matched and the result is False. A successful Add raises
        ''' CollectionChanged, and the matching Fixup handler then sets the child's back-reference
        ''' and records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType
            If EntityType Is GetType(tblCoachRouteStop) Then
                Me.tblCoachRouteStops.Add(Entity)
                Return True
            End If
            If EntityType Is GetType(tblGroupMember) Then
                Me.tblGroupMembers.Add(Entity)
                Return True
            End If
            If EntityType Is GetType(tblPupilApplication) Then
                Me.tblPupilApplications.Add(Entity)
                Return True
            End If
            If EntityType Is GetType(tblPupilTuition) Then
                Me.tblPupilTuitions.Add(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection. True means only that the type matched; it is returned
        ''' even when the entity was not in the collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType
            If EntityType Is GetType(tblCoachRouteStop) Then
                Me.tblCoachRouteStops.Remove(Entity)
                Return True
            End If
            If EntityType Is GetType(tblGroupMember) Then
                Me.tblGroupMembers.Remove(Entity)
                Return True
            End If
            If EntityType Is GetType(tblPupilApplication) Then
                Me.tblPupilApplications.Remove(Entity)
                Return True
            End If
            If EntityType Is GetType(tblPupilTuition) Then
                Me.tblPupilTuitions.Remove(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy of everything reachable through DataMember properties, including the
        ''' change tracker and related entities, with shared references kept as shared. The copy
        ''' keeps the same CoachRoute key. Because OnDeserializedMethod runs on the copy, the copy
        ''' comes back with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblCoachRoute))
            Using memoryStream As New IO.MemoryStream()
                serializer.WriteObject(memoryStream, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find nothing to read.
                memoryStream.Position = 0
                Dim returnValue As tblCoachRoute = serializer.ReadObject(memoryStream)
                Return returnValue
            End Using
        End Function

#Region "Primitive Properties"

        ''' <summary>
        ''' CoachRoute is the primary key, and EntityKey and RecordCardID both return it.
        ''' </summary>
        Private _coachRoute As Guid
        <DataMember()>
        Public Property CoachRoute As Guid
            Get
                Return _coachRoute
            End Get
            Set(value As Guid)
                If Not Object.Equals(_coachRoute, value) Then
                    ' Once tracking is enabled, the key can change only while the state is Added.
                    ' An Unchanged, Modified or Deleted route throws, so a key assigned after the
                    ' row was saved cannot make the tracked row point at a different record.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CoachRoute' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _coachRoute = value
                    OnPropertyChanged("CoachRoute")
                End If
            End Set
        End Property

        Private _coachRouteDsc As String
        <DataMember()>
        Public Property CoachRouteDsc As String
            Get
                Return _coachRouteDsc
            End Get
            Set(value As String)
                ' Object.Equals treats two Nothing values as equal, so setting the same value
                ' records nothing and raises no event. For a change from "A" to "B", "A" is
                ' recorded as the original before the field is overwritten.
                If Not Object.Equals(_coachRouteDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteDsc", _coachRouteDsc)
                    _coachRouteDsc = value
                    OnPropertyChanged("CoachRouteDsc")
                End If
            End Set
        End Property

        Private _activityRate As Nullable(Of Guid)
        <DataMember()>
        Public Property ActivityRate As Nullable(Of Guid)
            Get
                Return _activityRate
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_activityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                    ' While deserializing, the key and the reference may arrive in either order.
                    ' Leaving the reference alone here stops a half-read object from losing its
                    ' related record.
                    If Not IsDeserializing Then
                        ' If a loaded rate points at a different key, the reference is dropped so
                        ' that key and reference cannot disagree. Example: the key is G1, the rate
                        ' object has key G1, and the key is set to G2. The reference is set to
                        ' Nothing, and its fixup sets ActivityRate to Nothing. That inner call
                        ' records G1, stores Nothing and raises an event. This outer call then
                        ' stores G2, so ActivityRate raises PropertyChanged twice.
                        If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                            Me.tblActivityRate = Nothing
                        End If
                    End If
                    _activityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property

        Private _archive As Boolean
        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _ledgerCodeID As Guid
        <DataMember()>
        Public Property LedgerCodeID As Guid
            Get
                Return _ledgerCodeID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_ledgerCodeID, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                    ' Same key-versus-reference rule as ActivityRate. Here FixuptblLedgerCode does
                    ' not touch the key when the reference becomes Nothing, so the new value is
                    ' stored without an extra nested assignment.
                    If Not IsDeserializing Then
                        If Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                            Me.tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCodeID = value
                    OnPropertyChanged("LedgerCodeID")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        Private _tblLedgerCode As tblLedgerCode
        <DataMember()>
        Public Property tblLedgerCode As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                ' The comparison is by reference, so assigning a different instance with the same
                ' key still counts as a change and runs the fixup.
                If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                    ' The old parent is captured before the field is overwritten, so the fixup can
                    ' remove this route from that parent's collection.
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property

        Private _tblCoachRouteStops As TrackableCollection(Of tblCoachRouteStop)
        <DataMember()>
        Public Property tblCoachRouteStops As TrackableCollection(Of tblCoachRouteStop)
            Get
                ' The collection is created on first read and the fixup handler is attached at
                ' once, so every collection returned by this getter is wired for fixup. If the
                ' field was set to Nothing, the next read gives a fresh, empty collection.
                If _tblCoachRouteStops Is Nothing Then
                    _tblCoachRouteStops = New TrackableCollection(Of tblCoachRouteStop)()
                    AddHandler _tblCoachRouteStops.CollectionChanged, AddressOf FixuptblCoachRouteStops
                End If

                Return _tblCoachRouteStops
            End Get
            Set(value As TrackableCollection(Of tblCoachRouteStop))
                If Not Object.ReferenceEquals(_tblCoachRouteStops, value) Then
                    ' Whole collections can be swapped only while tracking is off, for example
                    ' during deserialization before OnDeserializedMethod turns it on. Once
                    ' tracking is on, callers must add and remove items instead, so each change is
                    ' recorded.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' replaced collection no longer change this route.
                    If _tblCoachRouteStops IsNot Nothing Then
                        RemoveHandler _tblCoachRouteStops.CollectionChanged, AddressOf FixuptblCoachRouteStops
                    End If
                    _tblCoachRouteStops = value
                    If _tblCoachRouteStops IsNot Nothing Then
                        AddHandler _tblCoachRouteStops.CollectionChanged, AddressOf FixuptblCoachRouteStops
                    End If
                    OnNavigationPropertyChanged("tblCoachRouteStops")
                End If
            End Set
        End Property

        Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)
        <DataMember()>
        Public Property tblGroupMembers As TrackableCollection(Of tblGroupMember)
            Get
                ' Same lazy creation and handler wiring as tblCoachRouteStops, here with
                ' FixuptblGroupMembers.
                If _tblGroupMembers Is Nothing Then
                    _tblGroupMembers = New TrackableCollection(Of tblGroupMember)()
                    AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If

                Return _tblGroupMembers
            End Get
            Set(value As TrackableCollection(Of tblGroupMember))
                If Not Object.ReferenceEquals(_tblGroupMembers, value) Then
                    ' Same rule as the other collections: only while tracking is off.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblGroupMembers IsNot Nothing Then
                        RemoveHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                    End If
                    _tblGroupMembers = value
                    If _tblGroupMembers IsNot Nothing Then
                        AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                    End If
                    OnNavigationPropertyChanged("tblGroupMembers")
                End If
            End Set
        End Property

        Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
        <DataMember()>
        Public Property tblPupilApplications As TrackableCollection(Of tblPupilApplication)
            Get
                ' Same lazy creation and handler wiring, here with FixuptblPupilApplications.
                If _tblPupilApplications Is Nothing Then
                    _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If

                Return _tblPupilApplications
            End Get
            Set(value As TrackableCollection(Of tblPupilApplication))
                If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPupilApplications IsNot Nothing Then
                        RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    _tblPupilApplications = value
                    If _tblPupilApplications IsNot Nothing Then
                        AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    OnNavigationPropertyChanged("tblPupilApplications")
                End If
            End Set
        End Property

        Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
        <DataMember()>
        Public Property tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
            Get
                ' Same lazy creation and handler wiring, here with FixuptblPupilTuitions.
                If _tblPupilTuitions Is Nothing Then
                    _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If

                Return _tblPupilTuitions
            End Get
            Set(value As TrackableCollection(Of tblPupilTuition))
                If Not Object.ReferenceEquals(_tblPupilTuitions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPupilTuitions IsNot Nothing Then
                        RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    _tblPupilTuitions = value
                    If _tblPupilTuitions IsNot Nothing Then
                        AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                    End If
                    OnNavigationPropertyChanged("tblPupilTuitions")
                End If
            End Set
        End Property

        Private _tblActivityRate As tblActivityRate
        <DataMember()>
        Public Property tblActivityRate As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    _tblActivityRate = value
                    ' skipKeys is False, so clearing the reference also sets ActivityRate to
                    ' Nothing. Assigning a rate copies its key into ActivityRate.
                    FixuptblActivityRate(previousValue, False)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are kept as they are, so editing a new or deleted row does not
        ''' turn it into Modified. Unchanged and Modified become Modified. The state moves even when
        ''' tracking is off.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only raise the event and do not set Modified here. Any key change
        ''' that the fixup makes goes through OnPropertyChanged and moves the state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private and is reached only through the INotifyPropertyChanged interface,
        ''' which is how data binding subscribes.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first read, so code that reads ChangeTracker never
                ' sees Nothing. The state-change handler is attached when the tracker is created.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Moving the handler means only the tracker currently assigned can trigger
                ' ClearNavigationProperties.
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

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Clearing references on deletion detaches this route from its parents and children,
            ' so the deleted row is no longer held in their collections.
            If e.NewState = ObjectState.Deleted Then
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' From here until OnDeserializedMethod, every Fixup method returns at once and the key
            ' setters keep the loaded references. Members can then be assigned in serializer order
            ' without triggering cross-updates.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Clearing the flag before enabling tracking restores normal fixup. Enabling tracking
            ' here means a freshly read or cloned route records later edits.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' The references are cleared through their setters, so each old parent loses this route
        ''' from its tblCoachRoutes. Clearing tblActivityRate also resets ActivityRate to Nothing.
        ''' LedgerCodeID keeps its value because FixuptblLedgerCode never clears it.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblLedgerCode = Nothing
            tblCoachRouteStops.Clear()
            tblGroupMembers.Clear()
            tblPupilApplications.Clear()
            tblPupilTuitions.Clear()
            tblActivityRate = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If

            ' The Contains checks keep each parent collection free of duplicates. If the parent's
            ' own handler sets this route's tblLedgerCode back, the setter's reference check makes
            ' that a no-op, because the field was assigned before this fixup ran.
            If previousValue IsNot Nothing AndAlso previousValue.tblCoachRoutes.Contains(Me) Then
                previousValue.tblCoachRoutes.Remove(Me)
            End If

            If tblLedgerCode IsNot Nothing Then
                If Not tblLedgerCode.tblCoachRoutes.Contains(Me) Then
                    tblLedgerCode.tblCoachRoutes.Add(Me)
                End If

                ' The key follows the new parent. Going through the LedgerCodeID setter records
                ' the old key and sets the Modified state.
                LedgerCodeID = tblLedgerCode.LedgerCodeId
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the stored original is the reference now being assigned, the change has been
                ' undone and the entry is dropped. Example: ledger A is replaced by B, so A is
                ' recorded; when A is assigned again, A equals the stored original and the entry
                ' is removed.
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso (ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode) Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If

                ' A newly attached parent is brought under tracking so that its own later edits
                ' are recorded as well.
                If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblCoachRoutes.Contains(Me) Then
                previousValue.tblCoachRoutes.Remove(Me)
            End If

            ' Same steps as FixuptblLedgerCode. When the reference becomes Nothing, the key is
            ' also reset to Nothing unless skipKeys is True; the only call in this class passes
            ' False.
            If tblActivityRate IsNot Nothing Then
                If Not tblActivityRate.tblCoachRoutes.Contains(Me) Then
                    tblActivityRate.tblCoachRoutes.Add(Me)
                End If

                ActivityRate = tblActivityRate.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Same revert rule as for tblLedgerCode: going back to the recorded original
                ' removes the entry instead of recording again.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate) Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If

                If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRate.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblCoachRouteStops(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            Dim changedItem As tblCoachRouteStop
            ' Each added stop is pointed back at this route. When tracking is on, the stop is
            ' brought under tracking first and the addition is then recorded under
            ' "tblCoachRouteStops".
            If e.NewItems IsNot Nothing Then
                For Each changedItem In e.NewItems
                    changedItem.tblCoachRoute = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not changedItem.ChangeTracker.ChangeTrackingEnabled Then
                            changedItem.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblCoachRouteStops", changedItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each changedItem In e.OldItems
                    ' The back-reference is cleared only if it still points here. A stop that has
                    ' already been moved to another route keeps its new route.
                    If ReferenceEquals(changedItem.tblCoachRoute, Me) Then
                        changedItem.tblCoachRoute = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCoachRouteStops", changedItem)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblGroupMembers(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            Dim changedItem As tblGroupMember
            ' Same add and remove handling as FixuptblCoachRouteStops, recorded under
            ' "tblGroupMembers".
            If e.NewItems IsNot Nothing Then
                For Each changedItem In e.NewItems
                    changedItem.tblCoachRoute = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not changedItem.ChangeTracker.ChangeTrackingEnabled Then
                            changedItem.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", changedItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each changedItem In e.OldItems
                    ' A member already reassigned to another route keeps that route.
                    If ReferenceEquals(changedItem.tblCoachRoute, Me) Then
                        changedItem.tblCoachRoute = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", changedItem)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblPupilApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            Dim changedItem As tblPupilApplication
            ' Same add and remove handling, recorded under "tblPupilApplications".
            If e.NewItems IsNot Nothing Then
                For Each changedItem In e.NewItems
                    changedItem.tblCoachRoute = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not changedItem.ChangeTracker.ChangeTrackingEnabled Then
                            changedItem.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", changedItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each changedItem In e.OldItems
                    ' Only an application still pointing at this route has its back-reference
                    ' cleared.
                    If ReferenceEquals(changedItem.tblCoachRoute, Me) Then
                        changedItem.tblCoachRoute = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", changedItem)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblPupilTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            Dim changedItem As tblPupilTuition
            ' Same add and remove handling, recorded under "tblPupilTuitions".
            If e.NewItems IsNot Nothing Then
                For Each changedItem In e.NewItems
                    changedItem.tblCoachRoute = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not changedItem.ChangeTracker.ChangeTrackingEnabled Then
                            changedItem.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", changedItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each changedItem In e.OldItems
                    ' Only a tuition still pointing at this route has its back-reference cleared,
                    ' and the removal is recorded either way when tracking is on.
                    If ReferenceEquals(changedItem.tblCoachRoute, Me) Then
                        changedItem.tblCoachRoute = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", changedItem)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
