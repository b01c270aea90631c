' Models a subject record as a self-tracking entity. Scalar setters record original values and
' mark the entity Modified through OnPropertyChanged. Nine child collections stay in step with
' each child's tblSubject back-reference through Fixup handlers attached to their
' CollectionChanged events. An ObjectChangeTracker, created on first use, holds the state and
' recorded changes, and moving it to Deleted empties every child collection. Serialization is
' DataContract-based with reference preservation: fixup is suppressed while deserializing and
' tracking is switched on afterwards, which Clone relies on when it round-trips the entity through
' a memory stream.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
''' <summary>
''' Serializable covers the binary path. DataContract with IsReference keeps object identity, so a
''' child whose tblSubject points back to this instance refers to it rather than recursing into it.
''' The KnownType list names the nine child entity types held in the navigation collections, so the
''' DataContractSerializer can resolve them.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivity))>
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblGroupMember))>
<KnownType(GetType(tblGroupWaitingList))>
<KnownType(GetType(tblLiveProspectusActivity))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilProvision))>
<KnownType(GetType(tblPupilWaitingList))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblSubject
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Once tracking is enabled, the value may only change while the entity is in the
    ''' Added state. For example, an Unchanged or Modified subject given a new Guid throws, while a
    ''' freshly added one accepts it.
    ''' </summary>
    <DataMember()>
    Public Property Subject() As System.Guid
        Get
            Return _subject
        End Get
        Set(ByVal value As System.Guid)
            ' Writing the same Guid is a no-op, so it neither throws nor raises PropertyChanged,
            ' even when tracking is on.
            If Not Object.Equals(_subject, value) Then
                ' ChangeTrackingEnabled is tested first, so an untracked entity may have its key
                ' changed in any state.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Subject' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _subject = value
                ' Goes through OnPropertyChanged, so a key change also moves the state to Modified
                ' unless the entity is Added or Deleted.
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property
    Private _subject As System.Guid

    ''' <summary>
    ''' Description text, which RecordCardDsc returns to record-card callers.
    ''' </summary>
    <DataMember()>
    Public Property SubjectDsc() As String
        Get
            Return _subjectDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals treats two Nothing values as equal and compares strings by value, so
            ' re-assigning the same text records nothing and raises no event.
            If Not Object.Equals(_subjectDsc, value) Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker keeps the pre-edit text; changing "Old" to "New" records "Old" under
                ' SubjectDsc.
                ChangeTracker.RecordOriginalValue("SubjectDsc", _subjectDsc)
                _subjectDsc = value
                OnPropertyChanged("SubjectDsc")
            End If
        End Set
    End Property
    Private _subjectDsc As String

    ''' <summary>
    ''' Archive flag, also read and written by generic callers through GetArchive and SetArchive.
    ''' </summary>
    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ' Same capture-then-assign order as SubjectDsc: switching False to True records
                ' False as the original value for Archive.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    ''' <summary>
    ''' Listed with SubjectDsc and Archive in GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property AvailableOnline() As Boolean
        Get
            Return _availableOnline
        End Get
        Set(ByVal value As Boolean)
            ' Object.Equals on the boxed Booleans compares values, so re-assigning the current
            ' flag records nothing and raises no event.
            If Not Object.Equals(_availableOnline, value) Then
                ChangeTracker.RecordOriginalValue("AvailableOnline", _availableOnline)
                _availableOnline = value
                OnPropertyChanged("AvailableOnline")
            End If
        End Set
    End Property
    Private _availableOnline As Boolean

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Child activities of this subject. The getter creates the collection on first read, so it
    ''' never returns Nothing. The setter is only allowed while tracking is off.
    ''' </summary>
    <DataMember()>
    Public Property tblActivities() As TrackableCollection(Of tblActivity)
        Get
            If _tblActivities Is Nothing Then
                _tblActivities = New TrackableCollection(Of tblActivity)()
                ' Wiring FixuptblActivities at creation means items added to a lazily created
                ' collection still get their back-reference set.
                AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
            End If
            Return _tblActivities
        End Get
        Set(ByVal value As TrackableCollection(Of tblActivity))
            ' Reference comparison, so assigning the same collection instance skips the handler
            ' swap and the notification.
            If Not Object.ReferenceEquals(_tblActivities, value) Then
                ' Replacing the whole collection would bypass the per-item recording done in the
                ' Fixup handler, so it is refused once tracking is on.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblActivities IsNot Nothing Then
                    ' Detaching from the old collection stops later edits to it from re-pointing
                    ' children at this entity.
                    RemoveHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                _tblActivities = value
                ' Assigning Nothing is accepted; the next read through the getter then creates a
                ' fresh empty collection.
                If _tblActivities IsNot Nothing Then
                    AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                ' Raises PropertyChanged without touching the tracker state, so swapping a
                ' collection alone does not mark the subject Modified.
                OnNavigationPropertyChanged("tblActivities")
            End If
        End Set
    End Property
    Private _tblActivities As TrackableCollection(Of tblActivity)

    ''' <summary>
    ''' Diary pupil links, with the same lazy-create and guarded-replace pattern as tblActivities,
    ''' wired to FixuptblDiaryPupils.
    ''' </summary>
    <DataMember()>
    Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
        Get
            If _tblDiaryPupils Is Nothing Then
                _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
                AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
            End If
            Return _tblDiaryPupils
        End Get
        Set(ByVal value As TrackableCollection(Of tblDiaryPupil))
            If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property
    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

    ''' <summary>
    ''' Group members, kept in step by FixuptblGroupMembers.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupMembers() As TrackableCollection(Of tblGroupMember)
        Get
            If _tblGroupMembers Is Nothing Then
                _tblGroupMembers = New TrackableCollection(Of tblGroupMember)()
                AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
            End If
            Return _tblGroupMembers
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupMember))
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

    ''' <summary>
    ''' Group waiting-list entries, kept in step by FixuptblGroupWaitingLists.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not Object.ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

    ''' <summary>
    ''' Live prospectus activities, kept in step by FixuptblLiveProspectusActivities.
    ''' </summary>
    <DataMember()>
    Public Property tblLiveProspectusActivities() As TrackableCollection(Of tblLiveProspectusActivity)
        Get
            If _tblLiveProspectusActivities Is Nothing Then
                _tblLiveProspectusActivities = New TrackableCollection(Of tblLiveProspectusActivity)()
                AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
            End If
            Return _tblLiveProspectusActivities
        End Get
        Set(ByVal value As TrackableCollection(Of tblLiveProspectusActivity))
            If Not Object.ReferenceEquals(_tblLiveProspectusActivities, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblLiveProspectusActivities IsNot Nothing Then
                    RemoveHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                End If
                _tblLiveProspectusActivities = value
                If _tblLiveProspectusActivities IsNot Nothing Then
                    AddHandler _tblLiveProspectusActivities.CollectionChanged, AddressOf FixuptblLiveProspectusActivities
                End If
                OnNavigationPropertyChanged("tblLiveProspectusActivities")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)

    ''' <summary>
    ''' Pupil applications, kept in step by FixuptblPupilApplications.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilApplication))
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

    ''' <summary>
    ''' Pupil provisions, kept in step by FixuptblPupilProvisions.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilProvisions() As TrackableCollection(Of tblPupilProvision)
        Get
            If _tblPupilProvisions Is Nothing Then
                _tblPupilProvisions = New TrackableCollection(Of tblPupilProvision)()
                AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
            End If
            Return _tblPupilProvisions
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilProvision))
            If Not Object.ReferenceEquals(_tblPupilProvisions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilProvisions IsNot Nothing Then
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

    ''' <summary>
    ''' Pupil waiting-list entries, kept in step by FixuptblPupilWaitingLists.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not Object.ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)

    ''' <summary>
    ''' Online application lines, kept in step by FixuptblOnlineApplicationLines.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            If _tblOnlineApplicationLines Is Nothing Then
                _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
            End If
            Return _tblOnlineApplicationLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineApplicationLine))
            If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineApplicationLines IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                _tblOnlineApplicationLines = value
                If _tblOnlineApplicationLines IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLines")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Marks the entity Modified on every scalar change except when it is Added or Deleted, so an
    ''' Added subject is still treated as new and a Deleted one stays deleted. For example, editing
    ''' Archive on an Unchanged subject moves it to Modified, while the same edit on an Added one
    ''' leaves it Added.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The state is updated before the event is raised, so handlers already see the new state.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used by the collection setters; it notifies binding without changing the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A DataMember, so the tracker, with its state and recorded changes, travels with the
    ''' serialized entity and with Clone. The getter creates a tracker on first use, so it never
    ''' returns Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' Subscribing at creation ensures a change to Deleted reaches
                ' HandleObjectStateChanging, even for a tracker made on first use.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Moving the handler from the old tracker to the new one means only the current
            ' tracker drives deletion cleanup. Assigning Nothing leaves none until the getter
            ' creates a new one.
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
    ''' Excluded from binary serialization; the DataContract path carries the tracker through the
    ''' ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a change to Deleted, clears every child collection, so any removals the collections
    ''' report flow through the Fixup handlers and children stop pointing back at this subject.
    ''' Other state changes are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod, and every Fixup handler
    ''' returns at once while it is set. The setter is private, so only these callbacks change it.
    ''' </summary>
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
    ''' The serializer calls this before members are populated, so filling the collections during
    ''' deserialization neither reassigns back-references nor records additions.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Fixup is re-enabled first and tracking is switched on after, so a deserialized entity,
        ' including the result of Clone, arrives with tracking active.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clears the nine collections in declaration order. Each getter creates an empty collection if
    ''' none exists, so none of these calls meets Nothing.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblActivities.Clear()
        tblDiaryPupils.Clear()
        tblGroupMembers.Clear()
        tblGroupWaitingLists.Clear()
        tblLiveProspectusActivities.Clear()
        tblPupilApplications.Clear()
        tblPupilProvisions.Clear()
        tblPupilWaitingLists.Clear()
        tblOnlineApplicationLines.Clear()
    End Sub

    ''' <summary>
    ''' Keeps the activity side in step with this collection. Added items get their tblSubject set
    ''' to this entity; when this entity is tracked, an untracked newcomer starts tracking and the
    ''' addition is recorded under "tblActivities". Removed items lose their back-reference and the
    ''' removal is recorded.
    ''' </summary>
    Private Sub FixuptblActivities(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Skipped during deserialization so that populating the collection is not counted as new
        ' additions in the tracker.
        If IsDeserializing Then
            Return
        End If

        ' NewItems and OldItems are each checked for Nothing, since a change event may carry only
        ' one of them. A Replace carrying both is handled as an addition followed by a removal.
        If e.NewItems IsNot Nothing Then
            For Each newTblActivity As tblActivity In e.NewItems
                ' The back-reference is set whether or not tracking is on, so the object graph
                ' stays consistent in both modes.
                newTblActivity.tblSubject = Me

                ' Child tracking is started before the addition is recorded, so the recorded child
                ' is itself tracked.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblActivity.ChangeTracker.ChangeTrackingEnabled Then
                        newTblActivity.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivities", newTblActivity)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblActivity As tblActivity In e.OldItems
                ' Clears the back-reference only if it still points here, so a child already
                ' assigned to another subject keeps that subject.
                If Object.ReferenceEquals(oldTblActivity.tblSubject, Me) Then
                    oldTblActivity.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded even when the back-reference had already moved elsewhere, since the
                    ' item did leave this collection.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivities", oldTblActivity)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for diary pupils, recording under "tblDiaryPupils".
    ''' </summary>
    Private Sub FixuptblDiaryPupils(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblDiaryPupil As tblDiaryPupil In e.NewItems
                newTblDiaryPupil.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblDiaryPupil.ChangeTracker.ChangeTrackingEnabled Then
                        newTblDiaryPupil.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", newTblDiaryPupil)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblDiaryPupil As tblDiaryPupil In e.OldItems
                If Object.ReferenceEquals(oldTblDiaryPupil.tblSubject, Me) Then
                    oldTblDiaryPupil.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", oldTblDiaryPupil)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for group members, recording under "tblGroupMembers".
    ''' </summary>
    Private Sub FixuptblGroupMembers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblGroupMember As tblGroupMember In e.NewItems
                newTblGroupMember.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblGroupMember.ChangeTracker.ChangeTrackingEnabled Then
                        newTblGroupMember.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", newTblGroupMember)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblGroupMember As tblGroupMember In e.OldItems
                If Object.ReferenceEquals(oldTblGroupMember.tblSubject, Me) Then
                    oldTblGroupMember.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", oldTblGroupMember)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for group waiting-list entries, recording under "tblGroupWaitingLists".
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblGroupWaitingList As tblGroupWaitingList In e.NewItems
                newTblGroupWaitingList.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblGroupWaitingList.ChangeTracker.ChangeTrackingEnabled Then
                        newTblGroupWaitingList.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", newTblGroupWaitingList)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblGroupWaitingList As tblGroupWaitingList In e.OldItems
                If Object.ReferenceEquals(oldTblGroupWaitingList.tblSubject, Me) Then
                    oldTblGroupWaitingList.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", oldTblGroupWaitingList)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for live prospectus activities, recording under "tblLiveProspectusActivities".
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivities(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblLiveProspectusActivity As tblLiveProspectusActivity In e.NewItems
                newTblLiveProspectusActivity.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblLiveProspectusActivity.ChangeTracker.ChangeTrackingEnabled Then
                        newTblLiveProspectusActivity.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivities", newTblLiveProspectusActivity)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblLiveProspectusActivity As tblLiveProspectusActivity In e.OldItems
                If Object.ReferenceEquals(oldTblLiveProspectusActivity.tblSubject, Me) Then
                    oldTblLiveProspectusActivity.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivities", oldTblLiveProspectusActivity)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for pupil applications, recording under "tblPupilApplications".
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupilApplication As tblPupilApplication In e.NewItems
                newTblPupilApplication.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupilApplication.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupilApplication.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", newTblPupilApplication)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblPupilApplication As tblPupilApplication In e.OldItems
                If Object.ReferenceEquals(oldTblPupilApplication.tblSubject, Me) Then
                    oldTblPupilApplication.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", oldTblPupilApplication)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for pupil provisions, recording under "tblPupilProvisions".
    ''' </summary>
    Private Sub FixuptblPupilProvisions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupilProvision As tblPupilProvision In e.NewItems
                newTblPupilProvision.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupilProvision.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupilProvision.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilProvisions", newTblPupilProvision)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblPupilProvision As tblPupilProvision In e.OldItems
                If Object.ReferenceEquals(oldTblPupilProvision.tblSubject, Me) Then
                    oldTblPupilProvision.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", oldTblPupilProvision)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for pupil waiting-list entries, recording under "tblPupilWaitingLists".
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupilWaitingList As tblPupilWaitingList In e.NewItems
                newTblPupilWaitingList.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupilWaitingList.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupilWaitingList.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", newTblPupilWaitingList)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblPupilWaitingList As tblPupilWaitingList In e.OldItems
                If Object.ReferenceEquals(oldTblPupilWaitingList.tblSubject, Me) Then
                    oldTblPupilWaitingList.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", oldTblPupilWaitingList)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same fixup for online application lines, recording under "tblOnlineApplicationLines".
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblOnlineApplicationLine As tblOnlineApplicationLine In e.NewItems
                newTblOnlineApplicationLine.tblSubject = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblOnlineApplicationLine.ChangeTracker.ChangeTrackingEnabled Then
                        newTblOnlineApplicationLine.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", newTblOnlineApplicationLine)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldTblOnlineApplicationLine As tblOnlineApplicationLine In e.OldItems
                If Object.ReferenceEquals(oldTblOnlineApplicationLine.tblSubject, Me) Then
                    oldTblOnlineApplicationLine.tblSubject = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", oldTblOnlineApplicationLine)
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' New subjects get a fresh Guid key and an empty description, then tracking starts. The key is
    ''' assigned before StartTracking because, once tracking is on, the Subject setter only accepts
    ''' changes in the Added state.
    ''' </summary>
    Sub New()
        Me.Subject = System.Guid.NewGuid
        Me.SubjectDsc = ""
        Me.StartTracking()
    End Sub

    ''' <summary>
    ''' The record-card description and ID map onto SubjectDsc and Subject.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.SubjectDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.Subject
        End Get
    End Property

    ''' <summary>
    ''' Name of the key column, matching GetRecordKey.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Subject"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive property rather than the field, so the original value is recorded
    ''' and the state updated.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Delegates to MarkAsDeleted. If that moves the tracker to Deleted, HandleObjectStateChanging
    ''' empties the child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, giving the same Guid as Subject and RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._subject
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Subject"
    End Function

    ''' <summary>
    ''' Lists the editable scalar columns. The key Subject is left out, as are the navigation
    ''' collections and the tracker. A new list is built on each call.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Properties As New List(Of String)
        Properties.Add("SubjectDsc")
        Properties.Add("Archive")
        Properties.Add("AvailableOnline")
        Return Properties
    End Function

    ''' <summary>
    ''' No parent entity types are mapped for a subject, so the method returns Nothing whatever name
    ''' is passed.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim ForeignKeyPropertyNameLower As String = ForeignKeyPropertyName.ToLower
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Routes an entity to the child collection matching its exact runtime type. Is compares Type
    ''' objects, so a class derived from a listed type is not matched and falls through to False.
    ''' Adding through the collection triggers its Fixup handler, which sets the back-reference and
    ''' records the addition when tracked.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim pType As Type = Entity.GetType()
        If pType Is GetType(tblActivity) Then
            ' Entity is typed as the interface, so it is narrowed to tblActivity at run time when
            ' passed to Add.
            Me.tblActivities.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblDiaryPupil) Then
            Me.tblDiaryPupils.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblGroupMember) Then
            Me.tblGroupMembers.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblGroupWaitingList) Then
            Me.tblGroupWaitingLists.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblLiveProspectusActivity) Then
            Me.tblLiveProspectusActivities.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilApplication) Then
            Me.tblPupilApplications.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilProvision) Then
            Me.tblPupilProvisions.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilWaitingList) Then
            Me.tblPupilWaitingLists.Add(Entity)
            Return True
        ElseIf pType Is GetType(tblOnlineApplicationLine) Then
            Me.tblOnlineApplicationLines.Add(Entity)
            Return True
        Else
            ' False tells the caller that this subject holds no collection for the given type.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Mirror of AddEntityToCollection. The Boolean from Remove is discarded, so True means the
    ''' type was recognised, not that the entity was found; removing an absent tblActivity still
    ''' returns True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim pType As Type = Entity.GetType()
        If pType Is GetType(tblActivity) Then
            ' Any removal the collection reports reaches FixuptblActivities, which clears the
            ' back-reference and records the removal when tracked.
            Me.tblActivities.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblDiaryPupil) Then
            Me.tblDiaryPupils.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblGroupMember) Then
            Me.tblGroupMembers.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblGroupWaitingList) Then
            Me.tblGroupWaitingLists.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblLiveProspectusActivity) Then
            Me.tblLiveProspectusActivities.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilApplication) Then
            Me.tblPupilApplications.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilProvision) Then
            Me.tblPupilProvisions.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblPupilWaitingList) Then
            Me.tblPupilWaitingLists.Remove(Entity)
            Return True
        ElseIf pType Is GetType(tblOnlineApplicationLine) Then
            Me.tblOnlineApplicationLines.Remove(Entity)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy by serialization. The entity and everything reachable through its
    ''' DataMembers, including the child collections and the change tracker, are written to memory
    ''' and read back as new objects. IsReference makes objects that are shared or circular in the
    ''' original stay shared in the copy.
    ''' </summary>
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dcs As New DataContractSerializer(GetType(tblSubject))
        Using ms As New System.IO.MemoryStream
            dcs.WriteObject(ms, Me)
            ' Rewinds the stream so ReadObject starts at the beginning of what WriteObject just
            ' wrote, rather than at its end.
            ms.Position = 0
            ' Deserialization runs OnDeserializedMethod on the copy, so the clone comes back with
            ' tracking enabled.
            Return CType(dcs.ReadObject(ms), tblSubject)
        End Using
    End Function

End Class
End Namespace
