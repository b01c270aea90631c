' Defines the pay-scale entity as a self-tracking, data-contract-serializable record with four
' editable scalar columns, a Guid key and six child collections. Each scalar setter records the
' old value in the ChangeTracker and marks the entity Modified through OnPropertyChanged. Each
' child collection is created on first read and wired to a Fixup handler, which keeps the child's
' back-reference pointing at this pay scale and records additions and removals while tracking is
' enabled. Deserialization suppresses those handlers and then turns tracking on, which is also how
' Clone produces its copy. Moving to the Deleted state empties every child collection, and
' tblTeacherPayScale children also receive this entity's state-change events.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference makes the serializer preserve object identity, so a child whose tblPayScale
    ''' points back at this entity is written as a reference rather than recursing; the KnownType
    ''' list covers the element types of the six child collections.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDiaryTeacher))>
    <KnownType(GetType(tblEventScheduleTeacher))>
    <KnownType(GetType(tblPayScalePoint))>
    <KnownType(GetType(tblTeacherContractLineDetail))>
    <KnownType(GetType(tblTeacherPayScale))>
    <KnownType(GetType(tblTeacherPayClaim))>
    Public Class tblPayScale
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Visual Basic names are case-insensitive, so the property code's _PayScale, _PayScaleDsc,
        ''' _IsHourlyRate, _Archive and _PayScaleShortDsc are these same fields.
        ''' </summary>
        Private _payScale As Guid
        Private _payScaleDsc As String
        Private _isHourlyRate As Boolean
        Private _archive As Boolean
        Private _payScaleShortDsc As String
        ''' <summary>
        ''' The six collection fields start as Nothing and are created by their property getters on
        ''' first read, which also attaches the matching Fixup handler.
        ''' </summary>
        Private _tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)
        Private _tblEventScheduleTeachers As TrackableCollection(Of tblEventScheduleTeacher)
        Private _tblPayScalePoints As TrackableCollection(Of tblPayScalePoint)
        Private _tblTeacherContractLineDetails As TrackableCollection(Of tblTeacherContractLineDetail)
        Private _tblTeacherPayScales As TrackableCollection(Of tblTeacherPayScale)
        Private _tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)

#Region "IRecordCard Interface"

        ''' <summary>
        ''' The record-card members expose the description and key properties unchanged, so they
        ''' show the current values, including unsaved edits.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.PayScaleDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.PayScale
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Payscale"
            End Get
        End Property

        ''' <summary>
        ''' Goes through the Archive property rather than the field, so the old value is recorded
        ''' and the entity is marked Modified when the value actually changes.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive

            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive

            Return Me.Archive
        End Function
        Public Sub Delete() Implements IRecordCard.Delete

            Me.MarkAllAsDeleted()
        End Sub
#End Region

#Region "IGeneratedEntity"
        ''' <summary>
        ''' Reads the backing field directly, giving the same value as the PayScale property and
        ''' RecordCardID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

            Return Me._payScale
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Pay Scale"
        End Function

        ''' <summary>
        ''' Lists only the four editable scalar columns; the key and the navigation collections are
        ''' left out. A new list is built on each call, so a caller can change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim lst As New List(Of String)
            lst.Add("PayScaleDsc")
            lst.Add("IsHourlyRate")
            lst.Add("Archive")
            lst.Add("PayScaleShortDsc")
            Return lst
        End Function

        ''' <summary>
        ''' The Select Case has no branches, so every foreign-key name yields Nothing; a Nothing
        ''' argument fails at ToLower before that.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Dim Key As String = ForeignKeyPropertyName.ToLower
            Select Case Key
            End Select
            Return Nothing
        End Function

#Region "IChangeTrackEntity"
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Return ""
        End Function

        ''' <summary>
        ''' Routes the entity by its exact runtime type, so a subclass of a listed type falls
        ''' through and returns False. For example, passing a tblPayScalePoint adds it to
        ''' tblPayScalePoints, whose CollectionChanged event then runs FixuptblPayScalePoints to set
        ''' its back-reference and, under tracking, record the addition.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim tctype As Type = Entity.GetType
            If tctype = GetType(tblDiaryTeacher) Then

                Me.tblDiaryTeachers.Add(Entity)
                Return True
            ElseIf tctype = GetType(tblEventScheduleTeacher) Then

                Me.tblEventScheduleTeachers.Add(Entity)
                Return True
            ElseIf tctype = GetType(tblPayScalePoint) Then

                Me.tblPayScalePoints.Add(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherContractLineDetail) Then

                Me.tblTeacherContractLineDetails.Add(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherPayScale) Then

                Me.tblTeacherPayScales.Add(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherPayClaim) Then

                Me.tblTeacherPayClaims.Add(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection. It returns True whenever the type matches, whether or not
        ''' the entity was in the collection, because the result of Remove is not checked. A removal
        ''' that happens goes through the Fixup handler's OldItems path.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim tctype As Type = Entity.GetType
            If tctype = GetType(tblDiaryTeacher) Then

                Me.tblDiaryTeachers.Remove(Entity)
                Return True
            ElseIf tctype = GetType(tblEventScheduleTeacher) Then

                Me.tblEventScheduleTeachers.Remove(Entity)
                Return True
            ElseIf tctype = GetType(tblPayScalePoint) Then

                Me.tblPayScalePoints.Remove(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherContractLineDetail) Then

                Me.tblTeacherContractLineDetails.Remove(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherPayScale) Then

                Me.tblTeacherPayScales.Remove(Entity)
                Return True
            ElseIf tctype = GetType(tblTeacherPayClaim) Then

                Me.tblTeacherPayClaims.Remove(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Copies the entity by writing it to memory with DataContractSerializer and reading it
        ''' back, so every DataMember is carried over, including the child collections and the graph
        ''' they reach. OnDeserializedMethod runs on the copy, so the clone comes back with change
        ''' tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim s As New System.Runtime.Serialization.DataContractSerializer(GetType(tblPayScale))
            Using m As New System.IO.MemoryStream()
                s.WriteObject(m, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                m.Position = 0
                Return DirectCast(s.ReadObject(m), tblPayScale)
            End Using
        End Function

#End Region
#End Region
        ''' <summary>
        ''' Assigns through the properties, so the first reads of ChangeTracker create the tracker.
        ''' PayScale gets a fresh Guid and PayScaleDsc an empty string; PayScaleShortDsc is left as
        ''' Nothing.
        ''' </summary>
        Public Sub New()
            Me.PayScale = Guid.NewGuid
            Me.PayScaleDsc = ""
            Me.IsHourlyRate = False
        End Sub

        <DataMember()>
        Public Property PayScale() As Guid
            Get
                Return _PayScale
            End Get
            Set(ByVal value As Guid)

                ' Assigning the value it already holds is a no-op, with no exception and no event.
                If (Not Object.Equals(_PayScale, value)) Then
                    ' Once tracking is on, the key may change only while the entity is still
                    ' Added, because after that its key identifies an existing row.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then

                        Throw New InvalidOperationException("The property 'PayScale' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _PayScale = value
                    OnPropertyChanged("PayScale")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property PayScaleDsc() As String
            Get
                Return _PayScaleDsc
            End Get
            Set(ByVal value As String)

                ' The remaining scalar setters follow this pattern: compare with Object.Equals,
                ' record the original value, assign, then call OnPropertyChanged to update the
                ' state and notify listeners.
                If (Not Object.Equals(_PayScaleDsc, value)) Then

                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' keeps the value from before the first change.
                    ChangeTracker.RecordOriginalValue("PayScaleDsc", _PayScaleDsc)
                    _PayScaleDsc = value
                    OnPropertyChanged("PayScaleDsc")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property IsHourlyRate() As Boolean
            Get
                Return _IsHourlyRate
            End Get
            Set(ByVal value As Boolean)

                If (Not Object.Equals(_IsHourlyRate, value)) Then

                    ChangeTracker.RecordOriginalValue("IsHourlyRate", _IsHourlyRate)
                    _IsHourlyRate = value
                    OnPropertyChanged("IsHourlyRate")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _Archive
            End Get
            Set(ByVal value As Boolean)

                ' SetArchive and GetArchive go through this property, so archiving is tracked like
                ' any other edit.
                If (Not Object.Equals(_Archive, value)) Then

                    ChangeTracker.RecordOriginalValue("Archive", _Archive)
                    _Archive = value
                    OnPropertyChanged("Archive")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property PayScaleShortDsc() As String
            Get
                Return _PayScaleShortDsc
            End Get
            Set(ByVal value As String)

                If (Not Object.Equals(_PayScaleShortDsc, value)) Then

                    ChangeTracker.RecordOriginalValue("PayScaleShortDsc", _PayScaleShortDsc)
                    _PayScaleShortDsc = value
                    OnPropertyChanged("PayScaleShortDsc")
                End If

            End Set
        End Property

        ''' <summary>
        ''' The six collection properties share one pattern. The getter never returns Nothing
        ''' because it creates an empty collection on demand. The setter swaps the whole collection
        ''' only while tracking is off and moves the Fixup handler to the new instance.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryTeachers() As TrackableCollection(Of tblDiaryTeacher)
            Get

                If _tblDiaryTeachers Is Nothing Then

                    _tblDiaryTeachers = New TrackableCollection(Of tblDiaryTeacher)
                    AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                End If
                Return _tblDiaryTeachers
            End Get
            Set(ByVal value As TrackableCollection(Of tblDiaryTeacher))

                If Not Object.ReferenceEquals(_tblDiaryTeachers, value) Then
                    ' Replacing the collection while tracking is on would skip the per-item
                    ' addition and removal records, so the setter refuses it.
                    If ChangeTracker.ChangeTrackingEnabled Then

                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is detached from the old collection, so later edits to that
                    ' collection no longer reset back-references to this entity.
                    If _tblDiaryTeachers IsNot Nothing Then

                        RemoveHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If
                    _tblDiaryTeachers = value
                    If _tblDiaryTeachers IsNot Nothing Then

                        AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If
                    ' Raises PropertyChanged without marking the entity Modified; membership
                    ' changes are recorded per item by the Fixup handlers instead.
                    OnNavigationPropertyChanged("tblDiaryTeachers")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property tblEventScheduleTeachers() As TrackableCollection(Of tblEventScheduleTeacher)
            Get

                If _tblEventScheduleTeachers Is Nothing Then

                    _tblEventScheduleTeachers = New TrackableCollection(Of tblEventScheduleTeacher)
                    AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                End If
                Return _tblEventScheduleTeachers
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventScheduleTeacher))

                If Not Object.ReferenceEquals(_tblEventScheduleTeachers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then

                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblEventScheduleTeachers IsNot Nothing Then

                        RemoveHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                    End If
                    _tblEventScheduleTeachers = value
                    If _tblEventScheduleTeachers IsNot Nothing Then

                        AddHandler _tblEventScheduleTeachers.CollectionChanged, AddressOf FixuptblEventScheduleTeachers
                    End If
                    OnNavigationPropertyChanged("tblEventScheduleTeachers")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property tblPayScalePoints() As TrackableCollection(Of tblPayScalePoint)
            Get

                If _tblPayScalePoints Is Nothing Then

                    _tblPayScalePoints = New TrackableCollection(Of tblPayScalePoint)
                    AddHandler _tblPayScalePoints.CollectionChanged, AddressOf FixuptblPayScalePoints
                End If
                Return _tblPayScalePoints
            End Get
            Set(ByVal value As TrackableCollection(Of tblPayScalePoint))

                If Not Object.ReferenceEquals(_tblPayScalePoints, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then

                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblPayScalePoints IsNot Nothing Then

                        RemoveHandler _tblPayScalePoints.CollectionChanged, AddressOf FixuptblPayScalePoints
                    End If
                    _tblPayScalePoints = value
                    If _tblPayScalePoints IsNot Nothing Then

                        AddHandler _tblPayScalePoints.CollectionChanged, AddressOf FixuptblPayScalePoints
                    End If
                    OnNavigationPropertyChanged("tblPayScalePoints")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property tblTeacherContractLineDetails() As TrackableCollection(Of tblTeacherContractLineDetail)
            Get

                If _tblTeacherContractLineDetails Is Nothing Then

                    _tblTeacherContractLineDetails = New TrackableCollection(Of tblTeacherContractLineDetail)
                    AddHandler _tblTeacherContractLineDetails.CollectionChanged, AddressOf FixuptblTeacherContractLineDetails
                End If
                Return _tblTeacherContractLineDetails
            End Get
            Set(ByVal value As TrackableCollection(Of tblTeacherContractLineDetail))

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

        ''' <summary>
        ''' The setter also moves each child's HandleCascadeDelete subscription on this entity's
        ''' ObjectStateChanging, so only members of the current collection hear about this entity's
        ''' state changes.
        ''' </summary>
        <DataMember()>
        Public Property tblTeacherPayScales() As TrackableCollection(Of tblTeacherPayScale)
            Get

                If _tblTeacherPayScales Is Nothing Then

                    _tblTeacherPayScales = New TrackableCollection(Of tblTeacherPayScale)
                    AddHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
                End If
                Return _tblTeacherPayScales
            End Get
            Set(ByVal value As TrackableCollection(Of tblTeacherPayScale))

                If Not Object.ReferenceEquals(_tblTeacherPayScales, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then

                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' Unsubscribes the old members before the collection is replaced, while they
                    ' can still be enumerated.
                    If _tblTeacherPayScales IsNot Nothing Then

                        RemoveHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
                        For Each item In _tblTeacherPayScales

                            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    _tblTeacherPayScales = value
                    If _tblTeacherPayScales IsNot Nothing Then

                        AddHandler _tblTeacherPayScales.CollectionChanged, AddressOf FixuptblTeacherPayScales
                        For Each item In _tblTeacherPayScales

                            AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                        Next
                    End If
                    OnNavigationPropertyChanged("tblTeacherPayScales")
                End If

            End Set
        End Property

        <DataMember()>
        Public Property tblTeacherPayClaims() As TrackableCollection(Of tblTeacherPayClaim)
            Get

                If _tblTeacherPayClaims Is Nothing Then

                    _tblTeacherPayClaims = New TrackableCollection(Of tblTeacherPayClaim)
                    AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                Return _tblTeacherPayClaims
            End Get
            Set(ByVal value As TrackableCollection(Of tblTeacherPayClaim))

                If Not Object.ReferenceEquals(_tblTeacherPayClaims, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then

                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblTeacherPayClaims IsNot Nothing Then

                        RemoveHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                    End If
                    _tblTeacherPayClaims = value
                    If _tblTeacherPayClaims IsNot Nothing Then

                        AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                    End If
                    OnNavigationPropertyChanged("tblTeacherPayClaims")
                End If

            End Set
        End Property

        ''' <summary>
        ''' The first change to an Unchanged entity moves it to Modified. Added and Deleted are
        ''' kept, so a new row is still inserted and a deleted row still deleted.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As [String])

            If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify listeners and leave the tracker state alone.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private, so listeners subscribe through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker is created on first read and HandleObjectStateChanging is attached to it, so
        ''' the cascade of a delete to the child collections works whichever code first touches
        ''' ChangeTracker.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get

                If _ChangeTracker Is Nothing Then

                    _ChangeTracker = New ObjectChangeTracker()
                    AddHandler _ChangeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _ChangeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)

                ' The state handler moves to the replacement tracker. The tblTeacherPayScales
                ' children's HandleCascadeDelete subscriptions are not moved by this setter.
                If _ChangeTracker IsNot Nothing Then

                    RemoveHandler _ChangeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _ChangeTracker = value
                If _ChangeTracker IsNot Nothing Then

                    AddHandler _ChangeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

            End Set
        End Property
        ''' <summary>
        ''' NonSerialized applies only to formatters that serialize fields; DataContractSerializer
        ''' reaches the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized()>
        Private _ChangeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Reacts only to a change into Deleted, emptying the child collections so the children no
        ''' longer point at this entity.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then

                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks; the Fixup handlers
        ''' check it to ignore items loaded by the serializer.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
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
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Tracking is switched on after every deserialization, whatever it was set to when the
        ''' entity was written, so edits made after loading or cloning are recorded.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each collection is read through its getter, which creates it if absent, so Clear never
        ''' runs on Nothing.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

            tblDiaryTeachers.Clear()
            tblEventScheduleTeachers.Clear()
            tblPayScalePoints.Clear()
            tblTeacherContractLineDetails.Clear()
            tblTeacherPayScales.Clear()
            tblTeacherPayClaims.Clear()
        End Sub

        ''' <summary>
        ''' The six Fixup handlers keep both sides of the relationship consistent. Added items get
        ''' their back-reference set and, under tracking, are made to track and recorded as
        ''' additions. Removed items lose the back-reference if it still points here and are
        ''' recorded as removals.
        ''' </summary>
        Private Sub FixuptblDiaryTeachers(sender As Object, e As NotifyCollectionChangedEventArgs)

            ' During deserialization the back-references and collection contents arrive from the
            ' stream, so no fixup or change record is made.
            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblDiaryTeacher In e.NewItems
                    ' The back-reference is set whether or not tracking is enabled, so the object
                    ' graph stays consistent for untracked entities too.
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked parent starts tracking itself, so its own
                        ' later edits are recorded along with the addition.
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeachers", item)

                    End If
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblDiaryTeacher In e.OldItems
                    ' Cleared only when it still points at this entity, so an item already given
                    ' another parent keeps it.
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeachers", item)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryTeachers, applied to the tblEventScheduleTeachers collection.
        ''' </summary>
        Private Sub FixuptblEventScheduleTeachers(sender As Object, e As NotifyCollectionChangedEventArgs)

            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblEventScheduleTeacher In e.NewItems
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventScheduleTeachers", item)

                    End If
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblEventScheduleTeacher In e.OldItems
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventScheduleTeachers", item)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same fixup, applied to tblPayScalePoints.
        ''' </summary>
        Private Sub FixuptblPayScalePoints(sender As Object, e As NotifyCollectionChangedEventArgs)

            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblPayScalePoint In e.NewItems
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblPayScalePoints", item)

                    End If
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblPayScalePoint In e.OldItems
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPayScalePoints", item)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same fixup, applied to tblTeacherContractLineDetails.
        ''' </summary>
        Private Sub FixuptblTeacherContractLineDetails(sender As Object, e As NotifyCollectionChangedEventArgs)

            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblTeacherContractLineDetail In e.NewItems
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractLineDetails", item)

                    End If
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblTeacherContractLineDetail In e.OldItems
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractLineDetails", item)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same fixup as the other handlers, plus managing each child's HandleCascadeDelete
        ''' subscription to this entity's state changes.
        ''' </summary>
        Private Sub FixuptblTeacherPayScales(sender As Object, e As NotifyCollectionChangedEventArgs)

            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblTeacherPayScale In e.NewItems
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayScales", item)

                    End If
                    ' Subscribed whether or not tracking is enabled, so every current member is
                    ' notified when this entity's state changes, for example when it is deleted.
                    AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblTeacherPayScale In e.OldItems
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayScales", item)
                    End If
                    ' Unsubscribed on removal, so an item taken out of the collection no longer
                    ' reacts to this entity's state changes.
                    RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                Next
            End If

        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblDiaryTeachers, applied to tblTeacherPayClaims.
        ''' </summary>
        Private Sub FixuptblTeacherPayClaims(sender As Object, e As NotifyCollectionChangedEventArgs)

            If IsDeserializing Then Return
            If (e.NewItems IsNot Nothing) Then

                For Each item As tblTeacherPayClaim In e.NewItems
                    item.tblPayScale = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then

                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayClaims", item)

                    End If
                Next
            End If
            If (e.OldItems IsNot Nothing) Then

                For Each item As tblTeacherPayClaim In e.OldItems
                    If ReferenceEquals(item.tblPayScale, Me) Then
                        item.tblPayScale = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then

                        ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayClaims", item)
                    End If
                Next
            End If

        End Sub

    End Class
End Namespace
