' A change-tracked entity for one schedule row: a provision key, creation time, duration, optional
' first lesson time, first lesson day and session count, plus a parent provision reference and two
' child collections of diary venues and teacher contract line details. Scalar setters record the
' old value with the ChangeTracker and mark the object Modified through OnPropertyChanged. The
' navigation setters and the collection handlers run the Fixup methods, which keep both ends of
' each relationship and the foreign key in step. IsDeserializing turns that fixup work off while
' the serializer fills members, and OnDeserializedMethod then enables tracking. When the tracker
' moves to Deleted, the relationships are cleared.
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the DataContractSerializer keep object identity, so the cycle this
    ''' class forms (a schedule points to its provision, whose tblSchedules holds the schedule
    ''' again) serializes without endless recursion; the KnownType entries name the related entity
    ''' types the serializer can meet in the graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDiaryVenue)),
     KnownType(GetType(tblProvision)),
     KnownType(GetType(tblTeacherContractLineDetail))>
    Public Class tblSchedule
        Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Backing fields; _schedule is the entity key that EntityKey returns, and only the
        ''' Schedule setter guards it against change.
        ''' </summary>
        Private _schedule As Guid
        Private _provision As Guid
        Private _createDateTime As Date
        Private _duration As Short
        ''' <summary>
        ''' Nullable, so a schedule may have no first lesson time at all.
        ''' </summary>
        Private _firstLessonTime As System.Nullable(Of Date)
        Private _firstLessonDay As Byte
        Private _noOfSessions As Byte

#Region "Constructors"


        ''' <summary>
        ''' Each assignment goes through its property setter, but only the Schedule line changes
        ''' anything: every other value equals the field's default, so the Object.Equals check in
        ''' that setter skips it and no original value is recorded.
        ''' </summary>
        Public Sub New()

            Me.Schedule = System.Guid.NewGuid()
            Me.Provision = New Guid
            Me.CreateDateTime = New Date
            Me.Duration = 0
            Me.FirstLessonTime = New System.Nullable(Of DateTime)
            Me.FirstLessonDay = 0
            Me.NoOfSessions = 0

        End Sub

#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' Returns the backing field directly, so it always matches the current Schedule property.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._schedule
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Schedule"
        End Function

        ''' <summary>
        ''' Returns a list of property names for properties that use the specified grid ids that are intended for databinding. 
        ''' Avoids returning navigation properties.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' Invoke this method from the ViewModel for a particular data object 
        ''' </remarks>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Only scalar columns are listed; the Schedule key and the three navigation properties
            ' are left out, so binding code gets six names in this fixed order.
            Dim l_List As New List(Of String)

            l_List.Add("Provision")
            l_List.Add("CreateDateTime")
            l_List.Add("Duration")
            l_List.Add("FirstLessonTime")
            l_List.Add("FirstLessonDay")
            l_List.Add("NoOfSessions")

            Return l_List
        End Function

        ''' <summary>
        ''' Returns the Type of the parent of this entity by its Foreign Key Property Name
        ''' </summary>
        ''' <param name="ForeignKeyPropertyName">The name of the foreign key property on this entity.</param>
        ''' <returns></returns>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' l_entity is never assigned, so every name other than "provision" returns Nothing;
            ' ToLower makes "Provision" and "PROVISION" match too, and a Nothing argument throws
            ' on the ToLower call.
            Dim l_entity As Type = Nothing

            Select Case ForeignKeyPropertyName.ToLower
                Case "provision" : Return GetType(tblProvision)

            End Select

            Return l_entity
        End Function

        ''' <summary>
        ''' Matches the name of the collection on tblProvision that holds schedules, which
        ''' FixuptblProvision updates.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblSchedules"
        End Function


        ''' <summary>
        ''' Attempts to add a child entity to the appropriate collection.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns>True if navigation property found and entity added.</returns>
        ''' <remarks></remarks>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Select Case on a Type compares the exact runtime type, so a subclass instance falls
            ' through and returns False. Adding to a collection raises CollectionChanged, and the
            ' Fixup handler sets the child's tblSchedule back to this object.
            Select Case Entity.GetType
                Case GetType(tblDiaryVenue) : Me.tblDiaryVenues.Add(DirectCast(Entity, tblDiaryVenue))
                    Return True
                Case GetType(tblTeacherContractLineDetail) : Me.tblTeacherContractLineDetails.Add(DirectCast(Entity, tblTeacherContractLineDetail))
                    Return True
            End Select

            Return False
        End Function


        ''' <summary>
        ''' Attempts to remove a child entity from the appropriate collection.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns>True if navigation property found and entity removed.</returns>
        ''' <remarks></remarks>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Returns True for a matching type even when the entity was not in the collection,
            ' because the result of Remove is ignored; a real removal runs the Fixup handler,
            ' which clears the child's back-reference.
            Select Case Entity.GetType
                Case GetType(tblDiaryVenue) : Me.tblDiaryVenues.Remove(DirectCast(Entity, tblDiaryVenue))
                    Return True
                Case GetType(tblTeacherContractLineDetail) : Me.tblTeacherContractLineDetails.Remove(DirectCast(Entity, tblTeacherContractLineDetail))
                    Return True
            End Select

            Return False
        End Function


        ''' <summary>
        ''' Clones the object, returning the clone. Be aware that key fields will be cloned too so needs to be re-assigned is this is to be used in WCF to save the entity
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' Copies every DataMember reachable from this object, including the parent provision
            ' and both child collections. ReadObject runs the OnDeserializing and OnDeserialized
            ' callbacks, so the copy comes back with change tracking switched on.
            Dim l_Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblSchedule))

            Using stream As New System.IO.MemoryStream

                l_Serializer.WriteObject(stream, Me)
                ' The stream must be rewound after writing; otherwise ReadObject starts at the end
                ' and finds nothing to read.
                stream.Position = 0
                Return DirectCast(l_Serializer.ReadObject(stream), tblSchedule)

            End Using
        End Function


        <DataMember()>
        Public Property Schedule() As Guid
            Get
                Return _schedule
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_schedule, value) Then
                    ' Key edits are allowed only while tracking is off or the object is Added. For
                    ' example, a schedule that has just been deserialized (tracking on, not Added)
                    ' throws here if given a new Guid.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Schedule' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _schedule = value
                    OnPropertyChanged("Schedule")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Provision() As Guid
            Get
                Return _provision
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_provision, value) Then
                    ' The old key is recorded before it is overwritten, so the tracker keeps the
                    ' value from before the first change.
                    ChangeTracker.RecordOriginalValue("Provision", _provision)

                    ' If the loaded parent has a different key, the reference is dropped so the
                    ' foreign key and the navigation property cannot disagree; this runs
                    ' FixuptblProvision and takes this schedule out of the old parent's list. It
                    ' is skipped during deserialization, when the serializer sets both members on
                    ' its own.
                    If Not IsDeserializing Then
                        If Me.tblProvision IsNot Nothing AndAlso Not Object.Equals(Me.tblProvision.Provision, value) Then
                            Me.tblProvision = Nothing
                        End If
                    End If

                    _provision = value
                    OnPropertyChanged("Provision")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property CreateDateTime() As Date
            Get
                Return _createDateTime
            End Get
            Set(ByVal value As Date)
                ' Object.Equals compares the boxed values, so assigning the same date again
                ' records nothing and leaves the state as it is.
                If Not Object.Equals(_createDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("CreateDateTime", _createDateTime)
                    _createDateTime = value
                    OnPropertyChanged("CreateDateTime")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Duration() As Short
            Get
                Return _duration
            End Get
            Set(ByVal value As Short)
                If Not Object.Equals(_duration, value) Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FirstLessonTime() As System.Nullable(Of Date)
            Get
                Return _firstLessonTime
            End Get
            Set(ByVal value As System.Nullable(Of Date))
                ' Two Nothing values compare equal here, so clearing an already empty time is a
                ' no-op.
                If Not Object.Equals(_firstLessonTime, value) Then
                    ChangeTracker.RecordOriginalValue("FirstLessonTime", _firstLessonTime)
                    _firstLessonTime = value
                    OnPropertyChanged("FirstLessonTime")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FirstLessonDay() As Byte
            Get
                Return _firstLessonDay
            End Get
            Set(ByVal value As Byte)
                ' Byte limits the value to 0 through 255; the same check-record-notify pattern as
                ' the other scalar setters applies.
                If Not Object.Equals(_firstLessonDay, value) Then
                    ChangeTracker.RecordOriginalValue("FirstLessonDay", _firstLessonDay)
                    _firstLessonDay = value
                    OnPropertyChanged("FirstLessonDay")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property NoOfSessions() As Byte
            Get
                Return _noOfSessions
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_noOfSessions, value) Then
                    ChangeTracker.RecordOriginalValue("NoOfSessions", _noOfSessions)
                    _noOfSessions = value
                    OnPropertyChanged("NoOfSessions")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblDiaryVenues() As TrackableCollection(Of tblDiaryVenue)
            Get
                ' The collection is created on first read with its fixup handler attached, so the
                ' getter never returns Nothing; ClearNavigationProperties and
                ' AddEntityToCollection rely on this.
                If _tblDiaryVenues Is Nothing Then
                    _tblDiaryVenues = New TrackableCollection(Of tblDiaryVenue)
                    AddHandler _tblDiaryVenues.CollectionChanged, AddressOf FixuptblDiaryVenues
                End If
                Return _tblDiaryVenues
            End Get
            Set(ByVal value As TrackableCollection(Of tblDiaryVenue))
                ' Replacing the whole collection is allowed only while tracking is off. The
                ' handler moves from the old collection to the new one, so later edits to the old
                ' collection no longer fix up this object. Setting Nothing is allowed, and the
                ' next read creates a fresh empty collection.
                If Not Object.ReferenceEquals(_tblDiaryVenues, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryVenues IsNot Nothing Then
                        RemoveHandler _tblDiaryVenues.CollectionChanged, AddressOf FixuptblDiaryVenues
                    End If
                    _tblDiaryVenues = value
                    If _tblDiaryVenues IsNot Nothing Then
                        AddHandler _tblDiaryVenues.CollectionChanged, AddressOf FixuptblDiaryVenues
                    End If
                    OnNavigationPropertyChanged("tblDiaryVenues")
                End If
            End Set
        End Property
        Private _tblDiaryVenues As TrackableCollection(Of tblDiaryVenue)

        <DataMember()>
        Public Property tblProvision() As tblProvision
            Get
                Return _tblProvision
            End Get
            Set(ByVal value As tblProvision)
                ' Compares by reference and keeps the previous parent before overwriting, so
                ' FixuptblProvision can detach this schedule from it.
                If Not Object.ReferenceEquals(_tblProvision, value) Then
                    Dim previousValue As tblProvision = _tblProvision
                    _tblProvision = value
                    ' Fixup runs before the notification, so listeners see the foreign key and the
                    ' parent's list already updated.
                    FixuptblProvision(previousValue)
                    OnNavigationPropertyChanged("tblProvision")
                End If
            End Set
        End Property
        Private _tblProvision As tblProvision

        <DataMember()>
        Public Property tblTeacherContractLineDetails() As TrackableCollection(Of tblTeacherContractLineDetail)
            Get
                ' Lazy creation with the handler attached, as for tblDiaryVenues; this getter
                ' never returns Nothing either.
                If _tblTeacherContractLineDetails Is Nothing Then
                    _tblTeacherContractLineDetails = New TrackableCollection(Of tblTeacherContractLineDetail)
                    AddHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                End If
                Return _tblTeacherContractLineDetails
            End Get
            Set(ByVal value As TrackableCollection(Of tblTeacherContractLineDetail))
                ' Same rule as the diary venue collection: it cannot be swapped while tracking is
                ' on, and the fixup handler follows the new instance.
                If Not Object.ReferenceEquals(_tblTeacherContractLineDetails, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblTeacherContractLineDetails IsNot Nothing Then
                        RemoveHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                    End If
                    _tblTeacherContractLineDetails = value
                    If _tblTeacherContractLineDetails IsNot Nothing Then
                        AddHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                    End If
                    OnNavigationPropertyChanged("tblTeacherContractLineDetails")
                End If
            End Set
        End Property
        Private _tblTeacherContractLineDetails As TrackableCollection(Of tblTeacherContractLineDetail)

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept as they are, so editing a new row does not turn it into
            ' an update, and editing a deleted row does not bring it back.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises only the notification; relationship changes are recorded in the Fixup methods,
        ''' not through the object state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access with the state-changing handler attached, so every path
                ' that reads ChangeTracker, including the constructor's Schedule assignment, gets
                ' a live tracker.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is moved from the old tracker to the new one, so only the current
                ' tracker's Deleted transition clears the navigation properties.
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
        ''' NonSerialized affects only formatters that serialize fields; the DataContractSerializer
        ''' still carries the tracker through the DataMember property.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Handles the ObjectStateChanging event of the ChangeTracker, ensuring nav property collections are cleared when objects are removed
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">The <see cref="ObjectStateChangingEventArgs" /> instance containing the event data.</param>
        ''' <remarks>This prevents visibility of deleted records appearing in nav property collections of the parent for deleted child objects, eg. in grids.</remarks>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted clears the relationships; other state changes leave them
            ' alone.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "IObjectWithChangeTracker Members"

        ''' <summary>
        ''' A private property used during deserialization
        ''' </summary>
        ''' <value>
        '''   <c>true</c> if this instance is deserializing; otherwise, <c>false</c>.
        ''' </value>
        ''' <remarks></remarks>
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
        ''' Called by the serializer before deserialization begins.
        ''' </summary>
        ''' <param name="context">The streaming context.</param>
        ''' <remarks></remarks>
        <OnDeserializing()> Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set before any member is filled, so the Provision setter and all Fixup methods skip
            ' relationship work while the serializer assigns values one by one.
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called by the serializer after deserialization is complete, sets the change tracker to start tracking changes.
        ''' </summary>
        ''' <param name="context">The streaming context.</param>
        ''' <remarks></remarks>
        <OnDeserialized()> Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
            IsDeserializing = False
            ' From here on, key changes throw unless the object is Added, and the two collection
            ' setters throw.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clears the navigation collections and the parent reference.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Sub ClearNavigationProperties()
            ' Uses the getters, so a collection that was never created is made and then emptied;
            ' setting tblProvision to Nothing runs FixuptblProvision, which removes this schedule
            ' from the parent's list.
            Me.tblDiaryVenues.Clear()
            Me.tblProvision = Nothing
            Me.tblTeacherContractLineDetails.Clear()
        End Sub

        Private Sub FixuptblProvision(ByVal previousValue As tblProvision)
            ' During deserialization the serializer restores both sides of the relationship
            ' itself.
            If IsDeserializing Then Return

            ' Detaches from the old parent first; the Contains check avoids removing an item that
            ' is not there.
            If (previousValue IsNot Nothing AndAlso previousValue.tblSchedules.Contains(Me)) Then
                previousValue.tblSchedules.Remove(Me)
            End If
            If (Me.tblProvision IsNot Nothing) Then
                ' The Contains check stops the same schedule from being added twice to the
                ' parent's list.
                If (Not Me.tblProvision.tblSchedules.Contains(Me)) Then
                    Me.tblProvision.tblSchedules.Add(Me)
                End If
                ' Copies the parent's key into the foreign key through the Provision setter, which
                ' records the original value; because the keys now match, that setter's mismatch
                ' check does not clear the reference again.
                Me.Provision = Me.tblProvision.Provision
            End If

            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' Reassigning back to the recorded original parent drops the entry, so the
                ' relationship no longer looks changed. For example, moving from A to B records A;
                ' moving back from B to A finds A Is the current value and removes the entry.
                If (ChangeTracker.OriginalValues.ContainsKey("tblProvision") AndAlso (ChangeTracker.OriginalValues("tblProvision") Is Me.tblProvision)) Then
                    ChangeTracker.OriginalValues.Remove("tblProvision")
                Else
                    ChangeTracker.RecordOriginalValue("tblProvision", previousValue)
                End If

                ' A parent linked to a tracked schedule starts tracking too, so its later changes
                ' are recorded.
                If (Me.tblProvision IsNot Nothing AndAlso Not Me.tblProvision.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblProvision.StartTracking()
                End If

            End If
        End Sub

        Private Sub FixuptblDiaryVenues(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return

            If e.NewItems IsNot Nothing Then
                ' Each added venue gets its back-reference set to this schedule; if tracking is
                ' on, the venue is made to track as well and its addition is logged under the
                ' collection's name.
                For Each item As tblDiaryVenue In e.NewItems
                    item.tblSchedule = Me


                    If (ChangeTracker.ChangeTrackingEnabled) Then

                        ' Start tracking the new object
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryVenues", item)
                    End If


                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblDiaryVenue In e.OldItems


                    ' The back-reference is cleared only if it still points here, so a venue
                    ' already moved to another schedule keeps its new parent.
                    If Object.ReferenceEquals(item.tblSchedule, Me) Then
                        item.tblSchedule = Nothing
                    End If

                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryVenues", item)
                    End If


                Next
            End If
        End Sub

        Private Sub FixuptblTeacherContractLineDetails(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return

            If e.NewItems IsNot Nothing Then
                ' Same pattern as for diary venues: set the back-reference, start tracking the
                ' child if needed, and log the addition.
                For Each item As tblTeacherContractLineDetail In e.NewItems
                    item.tblSchedule = Me


                    If (ChangeTracker.ChangeTrackingEnabled) Then

                        ' Start tracking the new object
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractLineDetails", item)
                    End If


                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblTeacherContractLineDetail In e.OldItems


                    ' The reference check keeps a line detail that was reassigned elsewhere from
                    ' losing its new schedule; the removal is logged only while tracking is on.
                    If Object.ReferenceEquals(item.tblSchedule, Me) Then
                        item.tblSchedule = Nothing
                    End If

                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractLineDetails", item)
                    End If


                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
