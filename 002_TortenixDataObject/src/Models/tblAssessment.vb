' Defines an assessment record that tracks its own changes and keeps its child collections linked
' back to it, so a client can edit a graph of records and send the changes back. Scalar setters
' record the old value through the shared ObjectChangeTracker and move the state to Modified. Each
' navigation collection has a CollectionChanged handler that sets the child's back-reference and
' logs additions and removals while tracking is on. Serialization hooks suspend that fixup while
' the object loads and switch tracking on afterwards. The IRecordCard members give generic screens
' key, description, archive, delete, clone and collection routing without knowing the concrete
' type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Collections.Specialized
Imports Tortenix.DataObject.Models

Namespace Models
''' <summary>
''' IsReference keeps object identity in the data contract, so a child whose back-reference points
''' to this assessment serializes as a reference rather than looping. The KnownType list names the
''' item types of the navigation collections.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilProvision))>
<KnownType(GetType(tblTeacherActivity))>
<KnownType(GetType(tblPupilWaitingList))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblAssessment
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged
    Implements IRecordCard

#Region "Primitive Properties"

    ''' <summary>
    ''' Assessment is the entity key. Unlike the other scalars, it records no original value: once
    ''' the object is tracked and not Added, a change is refused outright.
    ''' </summary>
    <DataMember()>
    Public Property Assessment() As System.Guid
        Get
            Return _assessment
        End Get
        Set(ByVal value As System.Guid)
            ' The value comparison means that assigning the current value does nothing: no
            ' exception, no state change and no PropertyChanged event.
            If Not Object.Equals(_assessment, value) Then
                ' A key may be changed only while tracking is off or the object is still Added, as
                ' when the constructor assigns a new GUID.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Assessment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _assessment = value
                OnPropertyChanged("Assessment")
            End If
        End Set
    End Property
    Private _assessment As System.Guid

    <DataMember()>
    Public Property AssessmentCode() As String
        Get
            Return _assessmentCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_assessmentCode, value) Then
                ' The old value is handed to the tracker before the field is overwritten. For
                ' example, changing "A" to "B" passes "A" and then marks the object Modified
                ' through OnPropertyChanged.
                ChangeTracker.RecordOriginalValue("AssessmentCode", _assessmentCode)
                _assessmentCode = value
                OnPropertyChanged("AssessmentCode")
            End If
        End Set
    End Property
    Private _assessmentCode As String

    <DataMember()>
    Public Property AssessmentValue() As Short
        Get
            Return _assessmentValue
        End Get
        Set(ByVal value As Short)
            ' Object.Equals compares the boxed Short values. Setting 5 when the field already
            ' holds 5 is therefore a no-op, and the state stays as it was.
            If Not Object.Equals(_assessmentValue, value) Then
                ChangeTracker.RecordOriginalValue("AssessmentValue", _assessmentValue)
                _assessmentValue = value
                OnPropertyChanged("AssessmentValue")
            End If
        End Set
    End Property
    Private _assessmentValue As Short

    <DataMember()>
    Public Property NQEQUIV() As Short
        Get
            Return _nQEQUIV
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_nQEQUIV, value) Then
                ChangeTracker.RecordOriginalValue("NQEQUIV", _nQEQUIV)
                _nQEQUIV = value
                OnPropertyChanged("NQEQUIV")
            End If
        End Set
    End Property
    Private _nQEQUIV As Short

    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            ' SetArchive in the IRecordCard block routes through this setter, so archiving from a
            ' generic screen is tracked like any other edit.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region
#Region "Navigation Properties"

    ''' <summary>
    ''' The getter creates the collection on first use and attaches the fixup handler at once, so
    ''' any item added through this property gets its back-reference set.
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
            ' Reference comparison means reassigning the same collection instance skips the
            ' handler rewiring and the event.
            If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                ' Replacing a whole collection is refused while tracking is on, because swapping
                ' the instance would bypass the per-item addition and removal records.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler is detached from the old collection before the swap. Without this,
                ' changes to the discarded collection would still rewrite back-references to this
                ' assessment.
                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                ' A navigation change raises PropertyChanged without touching the tracker state,
                ' so swapping a collection does not by itself mark the object Modified.
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property
    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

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
    ''' tblTeacherActivity links to an assessment twice. Items here have their From-side reference
    ''' set to this object, and items in tblTeacherActivityByToAssessment have their To-side
    ''' reference set. One activity can therefore appear in both collections.
    ''' </summary>
    <DataMember()>
    Public Property tblTeacherActivityByFromAssessment() As TrackableCollection(Of tblTeacherActivity)
        Get
            If _tblTeacherActivityByFromAssessment Is Nothing Then
                _tblTeacherActivityByFromAssessment = New TrackableCollection(Of tblTeacherActivity)()
                AddHandler _tblTeacherActivityByFromAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByFromAssessment
            End If
            Return _tblTeacherActivityByFromAssessment
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherActivity))
            If Not Object.ReferenceEquals(_tblTeacherActivityByFromAssessment, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeacherActivityByFromAssessment IsNot Nothing Then
                    RemoveHandler _tblTeacherActivityByFromAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByFromAssessment
                End If
                _tblTeacherActivityByFromAssessment = value
                If _tblTeacherActivityByFromAssessment IsNot Nothing Then
                    AddHandler _tblTeacherActivityByFromAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByFromAssessment
                End If
                OnNavigationPropertyChanged("tblTeacherActivityByFromAssessment")
            End If
        End Set
    End Property
    Private _tblTeacherActivityByFromAssessment As TrackableCollection(Of tblTeacherActivity)

    <DataMember()>
    Public Property tblTeacherActivityByToAssessment() As TrackableCollection(Of tblTeacherActivity)
        Get
            If _tblTeacherActivityByToAssessment Is Nothing Then
                _tblTeacherActivityByToAssessment = New TrackableCollection(Of tblTeacherActivity)()
                AddHandler _tblTeacherActivityByToAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByToAssessment
            End If
            Return _tblTeacherActivityByToAssessment
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherActivity))
            If Not Object.ReferenceEquals(_tblTeacherActivityByToAssessment, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeacherActivityByToAssessment IsNot Nothing Then
                    RemoveHandler _tblTeacherActivityByToAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByToAssessment
                End If
                _tblTeacherActivityByToAssessment = value
                If _tblTeacherActivityByToAssessment IsNot Nothing Then
                    AddHandler _tblTeacherActivityByToAssessment.CollectionChanged, AddressOf FixuptblTeacherActivityByToAssessment
                End If
                OnNavigationPropertyChanged("tblTeacherActivityByToAssessment")
            End If
        End Set
    End Property
    Private _tblTeacherActivityByToAssessment As TrackableCollection(Of tblTeacherActivity)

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
#Region "Change Tracking"

    ''' <summary>
    ''' Every scalar setter that really changes a value ends here. Added and Deleted are kept,
    ''' because an insert or delete must not be downgraded to an update. For example, Unchanged
    ''' becomes Modified, while Added stays Added.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised after the state update, so a listener that reads ChangeTracker.State
        ' already sees Modified.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used only by the collection setters, so bindings refresh while the tracker state is left
    ''' alone.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and reachable only through INotifyPropertyChanged, so binding
    ''' frameworks subscribe via the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The tracker is a DataMember, so its state and recorded values travel with the entity when it
    ''' is serialized by DataContractSerializer.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' It is created lazily, so even the first setter call in the constructor has a tracker
            ' to write to. The state-changing handler is attached at the same moment.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' When the tracker is replaced, the handler moves from the old tracker to the new one.
            ' This way only the current tracker can trigger clearing of the collections. Assigning
            ' Nothing leaves none, and the next read creates a fresh one.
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
    ''' NonSerialized applies only to the Serializable path. DataContractSerializer goes through the
    ''' ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker reports a move to Deleted, every child collection is emptied. Through the
    ''' fixup handlers, this detaches children that still point at this assessment.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' The flag is read by subclasses and the fixup handlers, but only the serialization callbacks
    ''' below set it.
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
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' While set, the fixup handlers return immediately, so items arriving from the stream are
        ' not reassigned or recorded as new additions.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on after loading. From then on, the collection setters throw, and
        ' the key setter throws unless the state is Added.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each collection is reached through its getter, so a collection never used before is created
    ''' empty and then cleared.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblDiaryPupils.Clear()
        tblPupilApplications.Clear()
        tblPupilProvisions.Clear()
        tblTeacherActivityByFromAssessment.Clear()
        tblTeacherActivityByToAssessment.Clear()
        tblPupilWaitingLists.Clear()
        tblOnlineApplicationLines.Clear()
    End Sub
#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Runs on every change to tblDiaryPupils. New items are linked and logged; removed items are
    ''' unlinked and logged. The other Fixup methods follow the same steps for their own collection.
    ''' </summary>
    Private Sub FixuptblDiaryPupils(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.NewItems
                ' The back-reference is set on every new item whether or not tracking is on, so
                ' the graph stays consistent on both sides.
                item.tblAssessment = Me
                ' When this assessment is tracked, a child added to it starts tracking too. That
                ' way, later edits to the child are recorded as well, and the addition is logged
                ' under the collection's name.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.OldItems
                ' The back-reference is cleared only if it still points here. An item already
                ' moved to another assessment keeps its new parent when it is removed from this
                ' collection.
                If ReferenceEquals(item.tblAssessment, Me) Then
                    item.tblAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblAssessment = Me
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
                If ReferenceEquals(item.tblAssessment, Me) Then
                    item.tblAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilProvisions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.NewItems
                item.tblAssessment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilProvision In e.OldItems
                If ReferenceEquals(item.tblAssessment, Me) Then
                    item.tblAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherActivityByFromAssessment(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.NewItems
                ' This collection owns the From side of the activity, so only
                ' tblAssessmentByFromAssessment is set. The To-side reference is left untouched.
                item.tblAssessmentByFromAssessment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherActivityByFromAssessment", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.OldItems
                If ReferenceEquals(item.tblAssessmentByFromAssessment, Me) Then
                    item.tblAssessmentByFromAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherActivityByFromAssessment", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblTeacherActivityByToAssessment(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.NewItems
                ' This collection owns the To side, so only tblAssessmentByToAssessment changes.
                ' An activity whose From and To are both this assessment needs an entry in each
                ' collection to link both sides.
                item.tblAssessmentByToAssessment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherActivityByToAssessment", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherActivity In e.OldItems
                If ReferenceEquals(item.tblAssessmentByToAssessment, Me) Then
                    item.tblAssessmentByToAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherActivityByToAssessment", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblAssessment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblAssessment, Me) Then
                    item.tblAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.NewItems
                item.tblAssessment = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.OldItems
                If ReferenceEquals(item.tblAssessment, Me) Then
                    item.tblAssessment = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
    End Sub

#End Region
    ''' <summary>
    ''' DataContractSerializer does not run constructors, so these defaults apply only to objects
    ''' created in code, not to clones or deserialized copies.
    ''' </summary>
    Public Sub New()

        ' A fresh GUID is assigned through the key setter. This works because the setter allows
        ' key changes while tracking is off or the state is Added.
        Assessment = Guid.NewGuid
        AssessmentCode = ""
        ' The Short fields already hold 0, so this assignment and the next find equal values and
        ' raise no event.
        AssessmentValue = 0
        NQEQUIV = 0

    End Sub


    ''' <summary>
    ''' RecordCardDsc shows the code as the description, and RecordCardID exposes the key, so
    ''' generic record-card screens can list and identify assessments.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return AssessmentCode
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
        Get
            Return Assessment
        End Get
    End Property

    ''' <summary>
    ''' The column name matches the key property's name, which is the same string GetRecordKey
    ''' returns.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Assessment"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the Archive property, so the change is tracked and raises PropertyChanged.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Deletion goes through MarkAsDeleted. If that moves the tracker to Deleted,
    ''' HandleObjectStateChanging empties the child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the field directly rather than the property, giving the same key value without going
    ''' through the getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return _assessment
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Assessment"
    End Function

    ''' <summary>
    ''' Lists the editable scalar properties, leaving out the key and the navigation collections. A
    ''' new list is built on each call, so callers may change it freely.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim listResult As New Generic.List(Of String)
        listResult.Add("AssessmentCode")
        listResult.Add("AssessmentValue")
        listResult.Add("NQEQUIV")
        listResult.Add("Archive")
        Return listResult
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IRecordCard.GetParentEntityType
        ' No case is listed, so every name falls through and the function returns Nothing. A
        ' Nothing argument throws from ToLower before reaching the Select.
        Select Case ForeignKeyPropertyName.ToLower()

        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Routes a child to the matching collection by its exact runtime type, so the fixup handler
    ''' links it back here. It returns True when a type matched and False for any other type,
    ''' including subclasses.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        ' Select Case on a Type compares the type objects for equality, and the first matching
        ' Case wins.
        Select Case Entity.GetType()
            Case GetType(tblDiaryPupil)
                tblDiaryPupils.Add(Entity)
                Return True
            Case GetType(tblPupilApplication)
                tblPupilApplications.Add(Entity)
                Return True
            Case GetType(tblPupilProvision)
                tblPupilProvisions.Add(Entity)
                Return True
            Case GetType(tblTeacherActivity)
                Dim activity = DirectCast(Entity, tblTeacherActivity)
                ' An activity goes to the To collection only when its ToAssessment is this key and
                ' its FromAssessment is not. For example, To = this and From = other goes to the
                ' To collection. When both equal this key, or neither does, the activity is added
                ' to the From collection.
                If Object.Equals(activity.ToAssessment, _assessment) AndAlso Not Object.Equals(activity.FromAssessment, _assessment) Then
                    tblTeacherActivityByToAssessment.Add(activity)
                Else
                    tblTeacherActivityByFromAssessment.Add(activity)
                End If
                Return True
            Case GetType(tblTeacherActivity)
                tblTeacherActivityByToAssessment.Add(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                tblPupilWaitingLists.Add(Entity)
                Return True
            Case GetType(tblOnlineApplicationLine)
                tblOnlineApplicationLines.Add(Entity)
                Return True
        End Select
        ' False tells the caller that this assessment has no collection for the entity's type.
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection. It returns True for any known type, even when the item was
    ''' not in the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblDiaryPupil)
                tblDiaryPupils.Remove(Entity)
                Return True
            Case GetType(tblPupilApplication)
                tblPupilApplications.Remove(Entity)
                Return True
            Case GetType(tblPupilProvision)
                tblPupilProvisions.Remove(Entity)
                Return True
            Case GetType(tblTeacherActivity)
                ' Removal is tried in the From collection first, and the To collection is checked
                ' only if that finds nothing. An activity held in both collections loses only its
                ' From-side entry per call.
                If Not tblTeacherActivityByFromAssessment.Remove(Entity) Then
                    tblTeacherActivityByToAssessment.Remove(Entity)
                End If
                Return True
            Case GetType(tblTeacherActivity)
                tblTeacherActivityByToAssessment.Remove(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                tblPupilWaitingLists.Remove(Entity)
                Return True
            Case GetType(tblOnlineApplicationLine)
                tblOnlineApplicationLines.Remove(Entity)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to a memory stream and reading it back. Children
    ''' reachable through the navigation collections are copied too, since they are DataMembers.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        ' The serializer is built for tblAssessment. It resolves child types through the KnownType
        ' list on the class.
        Dim dataContractSerializer As New DataContractSerializer(GetType(tblAssessment))

        Using stream As New MemoryStream
            dataContractSerializer.WriteObject(stream, Me)

            ' The stream is rewound so ReadObject starts from the first byte written.
            stream.Position = 0

            ' The copy passes through OnDeserializedMethod, so it comes back with tracking enabled
            ' and with the tracker state that was serialized.
            Return CType(dataContractSerializer.ReadObject(stream), tblAssessment)
        End Using
    End Function

End Class
End Namespace
