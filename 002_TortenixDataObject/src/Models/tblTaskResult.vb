' Defines a change-tracked entity keyed by a Guid, with descriptive flags and five child
' collections of diary records that point back to it. Primitive setters skip equal values, pass
' the old value to the change tracker, then raise PropertyChanged, which can move the tracker's
' state to Modified. Collection changes go through the Fixup handlers, which set or clear each
' child's tblTaskResult back-reference and, while tracking is on, record additions and removals.
' The IRecordCard members expose the key, description and archive flag to generic record-handling
' code. Clone and deserialization both use DataContract serialization, and IsDeserializing keeps
' the Fixup handlers idle while a graph is being read.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace Models

    ''' <summary>
    ''' IsReference:=True keeps object identity during DataContract serialization, which the graph
    ''' needs because each child in the collections refers back to this object; the KnownType
    ''' entries let the serializer resolve the five child types carried in those collections.
    ''' </summary>
    <Serializable, DataContract(IsReference:=True), KnownType(GetType(tblDiaryActivity)), KnownType(GetType(tblDiaryTeacher)), KnownType(GetType(tblDiaryTeacherActivity)), KnownType(GetType(tblDiaryUser)), KnownType(GetType(tblDiaryVenue))>
    Public Class tblTaskResult
        Implements IRecordCard
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' Backing field for the primary key; EntityKey and RecordCardID both read this same value.
        ''' </summary>
        Private _taskResult As Guid
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TaskResult As Guid
            Get
                Return _taskResult
            End Get
            Set(value As Guid)
                ' Unlike the other setters, this one never calls RecordOriginalValue, so no
                ' previous key value is kept by the tracker.
                If Not Object.Equals(Me._taskResult, value) Then
                    ' Changing the key is refused while tracking is on, unless the object is still
                    ' in the Added state; an untracked or newly added object may take a new Guid
                    ' freely.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TaskResult' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._taskResult = value
                    OnPropertyChanged("TaskResult")
                End If
            End Set
        End Property

        Private _taskResultDsc As String
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TaskResultDsc As String
            Get
                Return _taskResultDsc
            End Get
            Set(value As String)
                ' Object.Equals compares string contents, so assigning the same text is a no-op,
                ' but Nothing and "" count as different values and do trigger a change.
                If Not Object.Equals(Me._taskResultDsc, value) Then
                    ' The old value goes to the tracker before the field is overwritten, so the
                    ' tracker holds what was there before this edit.
                    Me.ChangeTracker.RecordOriginalValue("TaskResultDsc", Me._taskResultDsc)
                    Me._taskResultDsc = value
                    OnPropertyChanged("TaskResultDsc")
                End If
            End Set
        End Property

        Private _colour As String
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Colour As String
            Get
                Return _colour
            End Get
            Set(value As String)
                If Not Object.Equals(Me._colour, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Colour", Me._colour)
                    Me._colour = value
                    OnPropertyChanged("Colour")
                End If
            End Set
        End Property

        Private _payTeacher As Boolean
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property PayTeacher As Boolean
            Get
                Return _payTeacher
            End Get
            Set(value As Boolean)
                ' Both Booleans are boxed and compared by value, so setting False on a field
                ' already False raises no event and leaves the tracker state alone.
                If Not Object.Equals(Me._payTeacher, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PayTeacher", Me._payTeacher)
                    Me._payTeacher = value
                    OnPropertyChanged("PayTeacher")
                End If
            End Set
        End Property

        Private _chargeCustomer As Boolean
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ChargeCustomer As Boolean
            Get
                Return _chargeCustomer
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._chargeCustomer, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ChargeCustomer", Me._chargeCustomer)
                    Me._chargeCustomer = value
                    OnPropertyChanged("ChargeCustomer")
                End If
            End Set
        End Property

        Private _makeupRequired As Boolean
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property MakeupRequired As Boolean
            Get
                Return _makeupRequired
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._makeupRequired, value) Then
                    Me.ChangeTracker.RecordOriginalValue("MakeupRequired", Me._makeupRequired)
                    Me._makeupRequired = value
                    OnPropertyChanged("MakeupRequired")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read and written through GetArchive and SetArchive, so archiving goes through the same
        ''' change tracking as any other edit.
        ''' </summary>
        Private _archive As Boolean
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._archive, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                    Me._archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _colourHex As String
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ColourHex As String
            Get
                Return _colourHex
            End Get
            Set(value As String)
                If Not Object.Equals(Me._colourHex, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ColourHex", Me._colourHex)
                    Me._colourHex = value
                    OnPropertyChanged("ColourHex")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like Archive, ColourHex and AvailableOnline, this field is not set in the constructor
        ''' and keeps its type default until assigned.
        ''' </summary>
        Private _availableOnline As Boolean
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property AvailableOnline As Boolean
            Get
                Return _availableOnline
            End Get
            Set(value As Boolean)
                If Not Object.Equals(Me._availableOnline, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AvailableOnline", Me._availableOnline)
                    Me._availableOnline = value
                    OnPropertyChanged("AvailableOnline")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Child collection; the getter creates it on first access, so callers never see Nothing
        ''' even on a fresh object.
        ''' </summary>
        Private _tblDiaryActivities As TrackableCollection(Of tblDiaryActivity)
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property tblDiaryActivities As TrackableCollection(Of tblDiaryActivity)
            Get
                If _tblDiaryActivities Is Nothing Then
                    _tblDiaryActivities = New TrackableCollection(Of tblDiaryActivity)()
                    ' The Fixup handler is attached at creation, so every later Add, Remove or
                    ' Clear keeps back-references and tracking in step.
                    AddHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
                End If
                Return _tblDiaryActivities
            End Get
            Set(value As TrackableCollection(Of tblDiaryActivity))
                If Not Object.ReferenceEquals(_tblDiaryActivities, value) Then
                    ' The whole collection may only be swapped while tracking is off, such as
                    ' during deserialization; with tracking on, callers must add and remove items
                    ' instead.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryActivities IsNot Nothing Then
                        ' Detaching from the old collection stops it from fixing up this object
                        ' after it has been replaced.
                        RemoveHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
                    End If

                    _tblDiaryActivities = value

                    If _tblDiaryActivities IsNot Nothing Then
                        AddHandler _tblDiaryActivities.CollectionChanged, AddressOf FixuptblDiaryActivities
                    End If

                    ' Raises PropertyChanged without touching the tracker state, because replacing
                    ' a collection is not a scalar edit.
                    OnNavigationPropertyChanged("tblDiaryActivities")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy-creation and swap rules as tblDiaryActivities, wired to FixuptblDiaryTeachers.
        ''' </summary>
        Private _tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)
            Get
                If _tblDiaryTeachers Is Nothing Then
                    _tblDiaryTeachers = New TrackableCollection(Of tblDiaryTeacher)()
                    AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                End If
                Return _tblDiaryTeachers
            End Get
            Set(value As TrackableCollection(Of tblDiaryTeacher))
                If Not Object.ReferenceEquals(_tblDiaryTeachers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryTeachers IsNot Nothing Then
                        RemoveHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If

                    _tblDiaryTeachers = value

                    If _tblDiaryTeachers IsNot Nothing Then
                        AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If

                    OnNavigationPropertyChanged("tblDiaryTeachers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy-creation and swap rules as tblDiaryActivities, wired to
        ''' FixuptblDiaryTeacherActivities.
        ''' </summary>
        Private _tblDiaryTeacherActivities As TrackableCollection(Of tblDiaryTeacherActivity)
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property tblDiaryTeacherActivities As TrackableCollection(Of tblDiaryTeacherActivity)
            Get
                If _tblDiaryTeacherActivities Is Nothing Then
                    _tblDiaryTeacherActivities = New TrackableCollection(Of tblDiaryTeacherActivity)()
                    AddHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                End If
                Return _tblDiaryTeacherActivities
            End Get
            Set(value As TrackableCollection(Of tblDiaryTeacherActivity))
                If Not Object.ReferenceEquals(_tblDiaryTeacherActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryTeacherActivities IsNot Nothing Then
                        RemoveHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                    End If

                    _tblDiaryTeacherActivities = value

                    If _tblDiaryTeacherActivities IsNot Nothing Then
                        AddHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                    End If

                    OnNavigationPropertyChanged("tblDiaryTeacherActivities")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy-creation and swap rules as tblDiaryActivities, wired to FixuptblDiaryUsers.
        ''' </summary>
        Private _tblDiaryUsers As TrackableCollection(Of tblDiaryUser)
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property tblDiaryUsers As TrackableCollection(Of tblDiaryUser)
            Get
                If _tblDiaryUsers Is Nothing Then
                    _tblDiaryUsers = New TrackableCollection(Of tblDiaryUser)()
                    AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                End If
                Return _tblDiaryUsers
            End Get
            Set(value As TrackableCollection(Of tblDiaryUser))
                If Not Object.ReferenceEquals(_tblDiaryUsers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDiaryUsers IsNot Nothing Then
                        RemoveHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If

                    _tblDiaryUsers = value

                    If _tblDiaryUsers IsNot Nothing Then
                        AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If

                    OnNavigationPropertyChanged("tblDiaryUsers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy-creation and swap rules as tblDiaryActivities, wired to FixuptblDiaryVenues.
        ''' </summary>
        Private _tblDiaryVenues As TrackableCollection(Of tblDiaryVenue)
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property tblDiaryVenues As TrackableCollection(Of tblDiaryVenue)
            Get
                If _tblDiaryVenues Is Nothing Then
                    _tblDiaryVenues = New TrackableCollection(Of tblDiaryVenue)()
                    AddHandler _tblDiaryVenues.CollectionChanged, AddressOf FixuptblDiaryVenues
                End If
                Return _tblDiaryVenues
            End Get
            Set(value As TrackableCollection(Of tblDiaryVenue))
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

#End Region

        ''' <summary>
        ''' Each assignment runs through its setter, which creates the change tracker on first use
        ''' and calls OnPropertyChanged for any value that actually changes.
        ''' </summary>
        Public Sub New()
            ' The key is assigned first; Guid.Empty differs from any new Guid, so the key guard
            ' runs against the newly created tracker.
            TaskResult = Guid.NewGuid
            ' The field starts as Nothing, so assigning "" counts as a change, the same as Colour
            ' below.
            TaskResultDsc = ""

            ' These three fields already hold False, so the equality check makes each of these
            ' lines a no-op that raises no event.
            PayTeacher = False
            ChargeCustomer = False
            MakeupRequired = False
            Colour = ""
        End Sub

#Region "IRecordCard"

        ''' <summary>
        ''' Generic record code displays the description as the record's text.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return TaskResultDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return TaskResult
            End Get
        End Property

        ''' <summary>
        ''' Must match the key property's name, because generic code looks the key up by this column
        ''' name.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "TaskResult"
            End Get
        End Property

        ''' <summary>
        ''' Sets the property, not the field, so the change is recorded and PropertyChanged is
        ''' raised.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Hands deletion to MarkAsDeleted; if that moves the tracker to Deleted,
        ''' HandleObjectStateChanging then empties the child collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
            Return _taskResult
        End Function


        ''' <summary>
        ''' Returns unique record name - e.g. Customer Type
        ''' </summary>
        Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
            Return "Task Result"
        End Function


        ''' <summary>
        ''' A new list is built on every call; it holds the eight editable scalar properties and
        ''' leaves out the TaskResult key and the collections.
        ''' </summary>
        Public Function GetDataboundProperties() As Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
            Dim CriteriaColumns As Generic.List(Of String) = New Generic.List(Of String)
            CriteriaColumns.Add("TaskResultDsc")
            CriteriaColumns.Add("Colour")
            CriteriaColumns.Add("PayTeacher")
            CriteriaColumns.Add("ChargeCustomer")
            CriteriaColumns.Add("MakeupRequired")
            CriteriaColumns.Add("Archive")
            CriteriaColumns.Add("ColourHex")
            CriteriaColumns.Add("AvailableOnline")

            Return CriteriaColumns
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
            ' The Select has no Case branches, so every name falls through to Return Nothing; a
            ' Nothing argument throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Return collection name e.g. for collection readonly property 
        ''' </summary>
        Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
            ' An empty string is returned for every call.
            Return ""
        End Function

        ''' <summary>
        ''' Routes an entity to the matching child collection; the Add call raises
        ''' CollectionChanged, so the Fixup handler sets the child's back-reference to this object.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection

            ' The comparison uses the exact runtime type, so only objects whose type is exactly
            ' one of the five listed classes are accepted; a Nothing Entity throws at GetType.
            Select Case Entity.GetType
                Case GetType(tblDiaryActivity)
                    tblDiaryActivities.Add(Entity)
                    Return True
                Case GetType(tblDiaryTeacher)
                    tblDiaryTeachers.Add(Entity)
                    Return True
                Case GetType(tblDiaryTeacherActivity)
                    tblDiaryTeacherActivities.Add(Entity)
                    Return True
                Case GetType(tblDiaryUser)
                    tblDiaryUsers.Add(Entity)
                    Return True
                Case GetType(tblDiaryVenue)
                    tblDiaryVenues.Add(Entity)
                    Return True
                Case Else
                    ' Nothing converts to False for a Boolean return, so an unmatched type reports
                    ' False.
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' The result is True for every matched type, even when the entity was not in the
        ''' collection, because the Boolean returned by Remove is discarded.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection

            Select Case Entity.GetType
                Case GetType(tblDiaryActivity)
                    ' A successful Remove raises CollectionChanged, and FixuptblDiaryActivities
                    ' clears the back-reference if it still points here.
                    tblDiaryActivities.Remove(Entity)
                    Return True
                Case GetType(tblDiaryTeacher)
                    tblDiaryTeachers.Remove(Entity)
                    Return True
                Case GetType(tblDiaryTeacherActivity)
                    tblDiaryTeacherActivities.Remove(Entity)
                    Return True
                Case GetType(tblDiaryUser)
                    tblDiaryUsers.Remove(Entity)
                    Return True
                Case GetType(tblDiaryVenue)
                    tblDiaryVenues.Remove(Entity)
                    Return True
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object to memory and reading it back, so the child
        ''' collections and their items are copied as well.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone

            ' The serializer is built for this type only; the class-level KnownType attributes let
            ' it resolve the child entity types.
            Dim Serializer As DataContractSerializer = New DataContractSerializer(GetType(tblTaskResult))
            Using ms As IO.MemoryStream = New IO.MemoryStream
                Serializer.WriteObject(ms, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                ms.Position = 0
                ' Reading the copy runs OnDeserializedMethod, so the clone comes back with change
                ' tracking switched on.
                Return CType(Serializer.ReadObject(ms), tblTaskResult)
            End Using
        End Function


#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are preserved, so a new or deleted object is not downgraded to
        ''' Modified by a scalar edit.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Reports the change to listeners but leaves the tracker state unchanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so listeners can subscribe only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ObjectWithChangeTracker"

        ''' <summary>
        ''' NonSerialized removes the field from field-based formatters, while the DataMember on the
        ''' property still carries the tracker through DataContract serialization.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker
        <Global.System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created lazily, so the key and property setters always find a tracker, even
                ' inside the constructor.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so only the current
                ' tracker's state changes can trigger ClearNavigationProperties.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted matters here; the object's links to its children are cut so
            ' they no longer refer to a deleted parent.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod; the Fixup handlers
        ''' check it and return early during that time.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set before any members are read, so collections filled by the serializer do not
            ' trigger back-reference updates or tracking records.
            IsDeserializing = True
        End Sub

        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on only after the whole object is read, so a deserialized copy
            ' starts recording from its loaded state.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clearing each collection goes through its Fixup handler, which resets any back-reference
        ''' that still points to this object.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblDiaryActivities.Clear()
            tblDiaryTeachers.Clear()
            tblDiaryTeacherActivities.Clear()
            tblDiaryUsers.Clear()
            tblDiaryVenues.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblDiaryActivities(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' While deserializing, the serializer restores both ends of each link itself, so no
            ' fixup or tracking is done here.
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each Item As tblDiaryActivity In e.NewItems
                    ' The back-reference is set before tracking starts, so the child already
                    ' points here when its tracker begins.
                    Item.tblTaskResult = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked parent is made tracked too, so its own later
                        ' edits are recorded.
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If
                        ' Recorded under the collection's property name, so the tracker can tell
                        ' which collection gained the item.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryActivities", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDiaryActivity In e.OldItems
                    ' The back-reference is cleared only if it still points here; a child already
                    ' moved to another parent keeps its new link.
                    If ReferenceEquals(Item.tblTaskResult, Me) Then
                        Item.tblTaskResult = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Removals are recorded only while this object's tracking is on, matching
                        ' how additions are recorded above.
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryActivities", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove fixup as FixuptblDiaryActivities, recorded under "tblDiaryTeachers".
        ''' </summary>
        Private Sub FixuptblDiaryTeachers(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each Item As tblDiaryTeacher In e.NewItems
                    Item.tblTaskResult = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeachers", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDiaryTeacher In e.OldItems
                    If ReferenceEquals(Item.tblTaskResult, Me) Then
                        Item.tblTaskResult = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeachers", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove fixup as FixuptblDiaryActivities, recorded under
        ''' "tblDiaryTeacherActivities".
        ''' </summary>
        Private Sub FixuptblDiaryTeacherActivities(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each Item As tblDiaryTeacherActivity In e.NewItems
                    Item.tblTaskResult = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeacherActivities", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDiaryTeacherActivity In e.OldItems
                    If ReferenceEquals(Item.tblTaskResult, Me) Then
                        Item.tblTaskResult = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeacherActivities", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove fixup as FixuptblDiaryActivities, recorded under "tblDiaryUsers".
        ''' </summary>
        Private Sub FixuptblDiaryUsers(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each Item As tblDiaryUser In e.NewItems
                    Item.tblTaskResult = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryUsers", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDiaryUser In e.OldItems
                    If ReferenceEquals(Item.tblTaskResult, Me) Then
                        Item.tblTaskResult = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryUsers", Item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same add and remove fixup as FixuptblDiaryActivities, recorded under "tblDiaryVenues".
        ''' </summary>
        Private Sub FixuptblDiaryVenues(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each Item As tblDiaryVenue In e.NewItems
                    Item.tblTaskResult = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                            Item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryVenues", Item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each Item As tblDiaryVenue In e.OldItems
                    ' A venue now linked to a different task result keeps that link; only a
                    ' reference to this object is reset to Nothing.
                    If ReferenceEquals(Item.tblTaskResult, Me) Then
                        Item.tblTaskResult = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryVenues", Item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
