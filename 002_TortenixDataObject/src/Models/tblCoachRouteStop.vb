' A serializable, self-tracking entity for a coach route stop. It holds its own Guid key, a
' foreign key to a parent tblCoachRoute, a stop number, a description and two optional times. Each
' primitive setter records the old value in an ObjectChangeTracker and raises PropertyChanged. The
' parent reference and four child collections are kept consistent in both directions by the Fixup
' methods, which run whenever a reference is assigned or a collection changes. While
' deserialization is in progress, fixup is suspended; OnDeserializedMethod then switches tracking
' on. Clone relies on the same path, round-tripping the object graph through
' DataContractSerializer.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models
    ''' <summary>
    ''' IsReference makes the serializer keep shared references and cycles, such as a child pointing
    ''' back at this stop, instead of duplicating them; the KnownType entries list the related
    ''' entity types the serializer may meet in the navigation graph.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblCoachRoute))> _
    <KnownType(GetType(tblDiaryPupil))> _
    <KnownType(GetType(tblGroupMember))> _
    <KnownType(GetType(tblPupilApplication))> _
    <KnownType(GetType(tblPupilTuition))> _
    Public Class tblCoachRouteStop

        Implements IObjectWithChangeTracker, INotifyPropertyChanged
        ''' <summary>
        ''' Each new instance gets fresh random Guids for both its own key and the CoachRoute
        ''' foreign key, so the foreign key matches no parent until tblCoachRoute is assigned and
        ''' FixuptblCoachRoute copies the parent's key across.
        ''' </summary>
        Public Sub New()
            Me.CoachRouteStop = System.Guid.NewGuid()
            Me.CoachRoute = System.Guid.NewGuid()
            Me.CoachRouteStopDsc = ""
            ' DepartTime, ReturnTime and StopNo are assigned their existing defaults, so their
            ' setters see equal values and record nothing; CoachRouteStopDsc changes from Nothing
            ' to "", so its setter does run.
            Me.DepartTime = Nothing
            Me.ReturnTime = Nothing
            Me.StopNo = 0
        End Sub
        ''' <summary>
        ''' Returns the backing field directly, so no change-tracking logic runs.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _coachRouteStop
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Coach Route Stop"
        End Function
        ''' <summary>
        ''' Lists the persisted scalar columns other than the key CoachRouteStop; navigation
        ''' properties are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Properties As New List(Of String)

            Properties.Add("CoachRoute")
            Properties.Add("StopNo")
            Properties.Add("CoachRouteStopDsc")
            Properties.Add("DepartTime")
            Properties.Add("ReturnTime")

            Return Properties
        End Function
        ''' <summary>
        ''' The match ignores case because of ToLower, so "CoachRoute" and "coachroute" both return
        ''' tblCoachRoute; any other name returns Nothing, and a Nothing argument fails at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower

                Case "coachroute"
                    Return GetType(tblCoachRoute)

                Case Else
                    Return Nothing
            End Select
        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCoachRouteStops"
        End Function
        ''' <summary>
        ''' Chooses a child collection by exact runtime type, because Is compares Type objects and
        ''' so a subclass would not match; adding raises CollectionChanged, and the matching Fixup
        ''' handler then sets the child's back-reference. A tblCoachRoute, or any other type,
        ''' returns False and nothing is added.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType

            Select Case EntityType Is GetType(tblDiaryPupil)
                Case True
                    tblDiaryPupils.Add(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblGroupMember)
                Case True
                    tblGroupMembers.Add(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblPupilApplication)
                Case True
                    tblPupilApplications.Add(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblPupilTuition)
                Case True
                    tblPupilTuitions.Add(Entity)
                    Return True
            End Select

            Return False
        End Function
        ''' <summary>
        ''' The result of Remove is ignored, so True means only that the type matched, not that the
        ''' entity was in the collection; the removal raises CollectionChanged and the Fixup handler
        ''' clears the child's back-reference.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType

            Select Case EntityType Is GetType(tblDiaryPupil)
                Case True
                    tblDiaryPupils.Remove(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblGroupMember)
                Case True
                    tblGroupMembers.Remove(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblPupilApplication)
                Case True
                    tblPupilApplications.Remove(Entity)
                    Return True
            End Select

            Select Case EntityType Is GetType(tblPupilTuition)
                Case True
                    tblPupilTuitions.Remove(Entity)
                    Return True
            End Select

            Return False
        End Function
        ''' <summary>
        ''' Produces a deep copy by serializing and deserializing. Navigation properties and
        ''' ChangeTracker are DataMembers, so the whole reachable graph and its tracking state are
        ''' copied, and the copy passes through OnDeserializedMethod, which enables tracking on it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblCoachRouteStop))
            Using ms As New MemoryStream

                serializer.WriteObject(ms, Me)
                ' Rewinds the stream so that ReadObject starts at the data that WriteObject just
                ' wrote.
                ms.Position = 0

                Return DirectCast(serializer.ReadObject(ms), tblCoachRouteStop)
            End Using
        End Function
#Region "Primitive Properties"

        <DataMember()> _
        Public Property CoachRouteStop() As Global.System.Guid
            Get
                Return _coachRouteStop
            End Get
            Set(value As Global.System.Guid)
                ' The key may change only while tracking is off or the entity is in the Added
                ' state; otherwise the setter throws and the value is kept.
                If Not Object.Equals(_coachRouteStop, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CoachRouteStop' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _coachRouteStop = value
                    OnPropertyChanged("CoachRouteStop")
                End If
            End Set
        End Property
        Private _coachRouteStop As Global.System.Guid

        <DataMember()> _
        Public Property CoachRoute() As Global.System.Guid
            Get
                Return _coachRoute
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_coachRoute, value) Then
                    ' The old foreign key is recorded before anything else so that the tracker
                    ' keeps the value as it stood before this change.
                    ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                    ' Skipped during deserialization, because the parent reference and the key may
                    ' be restored in either order and must not clear each other.
                    If Not IsDeserializing Then
                        ' If a loaded parent has a different key from the new value, the reference
                        ' is dropped so that the reference and the foreign key cannot disagree;
                        ' setting it to Nothing runs FixuptblCoachRoute, which removes this stop
                        ' from that parent's list.
                        If Me.tblCoachRoute IsNot Nothing AndAlso Not Object.Equals(Me.tblCoachRoute.CoachRoute, value) Then
                            Me.tblCoachRoute = Nothing
                        End If
                    End If
                    _coachRoute = value
                    OnPropertyChanged("CoachRoute")
                End If
            End Set
        End Property
        Private _coachRoute As Global.System.Guid

        <DataMember()> _
        Public Property StopNo() As Integer
            Get
                Return _stopNo
            End Get
            Set(value As Integer)
                ' Object.Equals compares the boxed values, so assigning the current number records
                ' nothing, leaves the state unchanged and raises no event.
                If Not Object.Equals(_stopNo, value) Then
                    ChangeTracker.RecordOriginalValue("StopNo", _stopNo)
                    _stopNo = value
                    OnPropertyChanged("StopNo")
                End If
            End Set
        End Property
        Private _stopNo As Integer

        <DataMember()> _
        Public Property CoachRouteStopDsc() As String
            Get
                Return _coachRouteStopDsc
            End Get
            Set(value As String)
                ' The comparison is by string value; Nothing and "" are treated as different, so
                ' switching between them counts as a change.
                If Not Object.Equals(_coachRouteStopDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStopDsc", _coachRouteStopDsc)
                    _coachRouteStopDsc = value
                    OnPropertyChanged("CoachRouteStopDsc")
                End If
            End Set
        End Property
        Private _coachRouteStopDsc As String

        <DataMember()> _
        Public Property DepartTime() As Nullable(Of Date)
            Get
                Return _departTime
            End Get
            Set(value As Nullable(Of Date))
                ' Two Nothing values compare equal, so clearing an already empty time does
                ' nothing.
                If Not Object.Equals(_departTime, value) Then
                    ChangeTracker.RecordOriginalValue("DepartTime", _departTime)
                    _departTime = value
                    OnPropertyChanged("DepartTime")
                End If
            End Set
        End Property
        Private _departTime As Nullable(Of Date)

        <DataMember()> _
        Public Property ReturnTime() As Nullable(Of Date)
            Get
                Return _returnTime
            End Get
            Set(value As Nullable(Of Date))
                If Not Object.Equals(_returnTime, value) Then
                    ChangeTracker.RecordOriginalValue("ReturnTime", _returnTime)
                    _returnTime = value
                    OnPropertyChanged("ReturnTime")
                End If
            End Set
        End Property
        Private _returnTime As Nullable(Of Date)

#End Region

#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblCoachRoute() As tblCoachRoute
            Get
                Return _tblCoachRoute
            End Get
            Set(value As tblCoachRoute)
                ' The comparison is by reference, so assigning a different instance with the same
                ' key still runs fixup.
                If Not Object.ReferenceEquals(_tblCoachRoute, value) Then
                    Dim previousValue As tblCoachRoute = _tblCoachRoute
                    _tblCoachRoute = value
                    ' Fixup runs before the event so that listeners see both sides of the
                    ' association already updated.
                    FixuptblCoachRoute(previousValue)
                    OnNavigationPropertyChanged("tblCoachRoute")
                End If
            End Set
        End Property
        Private _tblCoachRoute As tblCoachRoute

        <DataMember()> _
        Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
            Get
                ' Created on first read with its fixup handler attached, so the getter never
                ' returns Nothing.
                If _tblDiaryPupils Is Nothing Then
                    _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                Return _tblDiaryPupils
            End Get
            Set(value As TrackableCollection(Of tblDiaryPupil))
                If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                    ' Replacing the whole collection raises no CollectionChanged for its items, so
                    ' additions and removals could not be recorded; for that reason it is allowed
                    ' only while tracking is off.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is detached from the old collection first, so later edits to
                    ' that collection no longer change this entity.
                    If _tblDiaryPupils IsNot Nothing Then
                        RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    _tblDiaryPupils = value
                    ' Nothing is accepted here, and the next read of the property then creates a
                    ' fresh empty collection.
                    If _tblDiaryPupils IsNot Nothing Then
                        AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    OnNavigationPropertyChanged("tblDiaryPupils")
                End If
            End Set
        End Property
        Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

        <DataMember()> _
        Public Property tblGroupMembers() As TrackableCollection(Of tblGroupMember)
            Get
                ' Same lazy creation as tblDiaryPupils, with FixuptblGroupMembers as the handler.
                If _tblGroupMembers Is Nothing Then
                    _tblGroupMembers = New TrackableCollection(Of tblGroupMember)
                    AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                Return _tblGroupMembers
            End Get
            Set(value As TrackableCollection(Of tblGroupMember))
                If Not Object.ReferenceEquals(_tblGroupMembers, value) Then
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
        Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)

        <DataMember()> _
        Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
            Get
                ' Same lazy creation as tblDiaryPupils, with FixuptblPupilApplications as the
                ' handler.
                If _tblPupilApplications Is Nothing Then
                    _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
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
        Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)

        <DataMember()> _
        Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
            Get
                ' Same lazy creation as tblDiaryPupils, with FixuptblPupilTuitions as the handler.
                If _tblPupilTuitions Is Nothing Then
                    _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)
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
        Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Only Unchanged or Modified entities move to Modified. An Added entity whose StopNo
        ''' changes stays Added, and a Deleted one stays Deleted, so its pending insert or delete is
        ''' kept.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Changes to navigation properties raise the event but leave the object state alone; their
        ''' effect is recorded through OriginalValues and the collection records instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private but implements INotifyPropertyChanged, so subscribers can reach it
        ''' only through that interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily and wired to HandleObjectStateChanging, so
                ' deletion handling works even if no tracker was ever assigned.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The handler moves with the tracker, so state changes on a replaced tracker no
                ' longer clear this entity's associations.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = Value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' When the entity is about to be marked Deleted, its associations are cleared so that
            ' the parent and children no longer refer to it.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region
#Region "ComplexTyped Instance"

        ''' <summary>
        ''' An instance property indicating if deserialization is in progress. Used by the property change methods to determine whether to run their logic.
        ''' </summary>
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
        ''' Executed at the beginning of deserialization
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' From this point until OnDeserializedMethod, the setters and Fixup handlers skip
            ' their cross-linking logic.
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Executed at the end of deserialization
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Clears the flag before tracking is turned on, so that later assignments run fixup
            ' again.
            Me.IsDeserializing = False

            ' Now that deserialization is complete, start tracking
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "Association Fixup"

        Protected Overridable Sub ClearNavigationProperties()
            ' Setting the parent to Nothing runs FixuptblCoachRoute, which takes this stop out of
            ' the parent's tblCoachRouteStops.
            Me.tblCoachRoute = Nothing

            Me.tblDiaryPupils.Clear()

            Me.tblGroupMembers.Clear()

            Me.tblPupilApplications.Clear()

            Me.tblPupilTuitions.Clear()

        End Sub


        ''' <summary>
        ''' Keeps the parent side of the association in step with the tblCoachRoute reference and
        ''' records the change while tracking is on.
        ''' </summary>
        Private Sub FixuptblCoachRoute(previousValue As tblCoachRoute)
            If Me.IsDeserializing Then
                Return
            End If

            ' Removes this stop from the previous parent, so a stop never stays listed under two
            ' routes.
            If previousValue IsNot Nothing AndAlso previousValue.tblCoachRouteStops.Contains(Me) Then
                previousValue.tblCoachRouteStops.Remove(Me)
            End If

            If Me.tblCoachRoute IsNot Nothing Then
                ' The Contains check avoids adding a duplicate when the parent's own collection
                ' fixup has already added this stop.
                If Not Me.tblCoachRoute.tblCoachRouteStops.Contains(Me) Then
                    Me.tblCoachRoute.tblCoachRouteStops.Add(Me)
                End If

                ' Copies the parent's key into the foreign key through its setter, which records
                ' the original; because the keys now match, that setter keeps the reference it
                ' would otherwise drop.
                Me.CoachRoute = Me.tblCoachRoute.CoachRoute
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Assigning back the reference that was recorded as original removes the entry.
                ' For example, going from route A to B records A, and going from B back to A finds
                ' A and removes it, so no change is left pending.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblCoachRoute") AndAlso Me.ChangeTracker.OriginalValues("tblCoachRoute") Is Me.tblCoachRoute Then
                    Me.ChangeTracker.OriginalValues.Remove("tblCoachRoute")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblCoachRoute", previousValue)
                End If
                ' Tracking spreads to a newly linked parent, so that its later changes are
                ' recorded too.
                If Me.tblCoachRoute IsNot Nothing AndAlso Not Me.tblCoachRoute.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblCoachRoute.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Keeps each tblDiaryPupil's back-reference in step with this collection and records
        ''' additions and removals while tracking is on.
        ''' </summary>
        Private Sub FixuptblDiaryPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDiaryPupil In e.NewItems
                    ' Each added item is pointed at this stop, which also runs that item's own
                    ' fixup.
                    item.tblCoachRouteStop = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked child starts tracking before its addition is recorded, so
                        ' tracking spreads through the graph.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDiaryPupil In e.OldItems
                    ' The back-reference is cleared only if it still points here, so an item
                    ' already moved to another stop keeps its new parent.
                    If Object.ReferenceEquals(item.tblCoachRouteStop, Me) Then
                        item.tblCoachRouteStop = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as FixuptblDiaryPupils, applied to tblGroupMember items and the
        ''' "tblGroupMembers" tracker entries.
        ''' </summary>
        Private Sub FixuptblGroupMembers(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGroupMember In e.NewItems
                    item.tblCoachRouteStop = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGroupMember In e.OldItems
                    ' The reference check keeps a member that has already moved to another stop
                    ' attached to that stop.
                    If Object.ReferenceEquals(item.tblCoachRouteStop, Me) Then
                        item.tblCoachRouteStop = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as FixuptblDiaryPupils, applied to tblPupilApplication items and the
        ''' "tblPupilApplications" tracker entries.
        ''' </summary>
        Private Sub FixuptblPupilApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilApplication In e.NewItems
                    item.tblCoachRouteStop = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilApplication In e.OldItems
                    ' The back-reference is cleared only when it still points at this stop.
                    If Object.ReferenceEquals(item.tblCoachRouteStop, Me) Then
                        item.tblCoachRouteStop = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as FixuptblDiaryPupils, applied to tblPupilTuition items and the
        ''' "tblPupilTuitions" tracker entries.
        ''' </summary>
        Private Sub FixuptblPupilTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilTuition In e.NewItems
                    item.tblCoachRouteStop = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilTuition In e.OldItems
                    ' The back-reference is cleared only when it still points at this stop, so
                    ' reassigned tuitions are left alone.
                    If Object.ReferenceEquals(item.tblCoachRouteStop, Me) Then
                        item.tblCoachRouteStop = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
