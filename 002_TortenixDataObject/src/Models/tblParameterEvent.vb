' Self-tracking entity holding a set of event parameter switches, keyed by a Guid, with a default
' billing type kept both as a Guid foreign key and as a tblBillingType reference. Each scalar
' setter records the old value in the ChangeTracker, stores the new one and calls
' OnPropertyChanged, which marks the entity Modified and raises PropertyChanged. The reference
' setter hands off to FixuptblBillingType, which keeps the foreign key, the billing type's
' tblParameterEvents collection and the tracked original values in agreement. During
' deserialization the IsDeserializing flag suppresses that fixup and the key check in
' DefaultBillingType, and tracking is switched on once the object is complete.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference makes DataContractSerializer write shared objects once and refer to them by id, so
''' the cycle between this entity and its billing type's tblParameterEvents collection can be
''' serialized; KnownType lets tblBillingType appear in the graph.
''' </summary>
<Serializable(),
DataContract(IsReference:=True),
KnownType(GetType(tblBillingType))>
Public Class tblParameterEvent
    Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Primitive Properties"

    <DataMember()>
    Public Property ID As Guid
        Get
            Return _iD
        End Get
        Set(value As Guid)
            If Not Object.Equals(_iD, value) Then
                ' ID is the key, so once tracking is on it may only change while the entity is
                ' still Added; an Unchanged or Modified entity throws instead. No original value
                ' is recorded for it.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _iD = value
                OnPropertyChanged("ID")
            End If
        End Set
    End Property
    Private _iD As Guid

    <DataMember()>
    Public Property UseEventType As Boolean
        Get
            Return _useEventType
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_useEventType, value) Then
                ' The old value is recorded before the field is overwritten, so the tracker keeps
                ' the value that held before this change.
                ChangeTracker.RecordOriginalValue("UseEventType", _useEventType)
                _useEventType = value
                OnPropertyChanged("UseEventType")
            End If
        End Set
    End Property
    Private _useEventType As Boolean

    <DataMember()>
    Public Property UseEventLevel As Boolean
        Get
            Return _useEventLevel
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_useEventLevel, value) Then
                ChangeTracker.RecordOriginalValue("UseEventLevel", _useEventLevel)
                _useEventLevel = value
                OnPropertyChanged("UseEventLevel")
            End If
        End Set
    End Property
    Private _useEventLevel As Boolean

    <DataMember()>
    Public Property UseEventCategory As Boolean
        Get
            Return _useEventCategory
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_useEventCategory, value) Then
                ChangeTracker.RecordOriginalValue("UseEventCategory", _useEventCategory)
                _useEventCategory = value
                OnPropertyChanged("UseEventCategory")
            End If
        End Set
    End Property
    Private _useEventCategory As Boolean

    <DataMember()>
    Public Property UseEventPeriod As Boolean
        Get
            Return _useEventPeriod
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_useEventPeriod, value) Then
                ChangeTracker.RecordOriginalValue("UseEventPeriod", _useEventPeriod)
                _useEventPeriod = value
                OnPropertyChanged("UseEventPeriod")
            End If
        End Set
    End Property
    Private _useEventPeriod As Boolean

    <DataMember()>
    Public Property UseEventInterestSource As Boolean
        Get
            Return _useEventInterestSource
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_useEventInterestSource, value) Then
                ChangeTracker.RecordOriginalValue("UseEventInterestSource", _useEventInterestSource)
                _useEventInterestSource = value
                OnPropertyChanged("UseEventInterestSource")
            End If
        End Set
    End Property
    Private _useEventInterestSource As Boolean

    ''' <summary>
    ''' The default billing type for an event.
    ''' </summary>
    <DataMember()>
    Public Property DefaultBillingType As Guid
        Get
            Return _defaultBillingType
        End Get
        Set(value As Guid)
            If Not Object.Equals(_defaultBillingType, value) Then
                ChangeTracker.RecordOriginalValue("DefaultBillingType", _defaultBillingType)
                ' Skipped while deserializing, so the key and reference read from the stream are
                ' left as they arrive.
                If Not IsDeserializing Then
                    ' If the attached billing type no longer matches the new key, the reference is
                    ' dropped so the two cannot disagree; setting it to Nothing runs
                    ' FixuptblBillingType, which removes this entity from the old billing type's
                    ' collection.
                    If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _defaultBillingType = value
                OnPropertyChanged("DefaultBillingType")
            End If
        End Set
    End Property
    Private _defaultBillingType As Guid

    <DataMember()>
    Public Property ShowPastEvents As Boolean
        Get
            Return _showPastEvents
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_showPastEvents, value) Then
                ChangeTracker.RecordOriginalValue("ShowPastEvents", _showPastEvents)
                _showPastEvents = value
                OnPropertyChanged("ShowPastEvents")
            End If
        End Set
    End Property
    Private _showPastEvents As Boolean

    ''' <summary>
    ''' Allocate places to access levels.
    ''' </summary>
    <DataMember()>
    Public Property AllocatePlacesToAccess As Boolean
        Get
            Return _allocatePlacesToAccess
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_allocatePlacesToAccess, value) Then
                ChangeTracker.RecordOriginalValue("AllocatePlacesToAccess", _allocatePlacesToAccess)
                _allocatePlacesToAccess = value
                OnPropertyChanged("AllocatePlacesToAccess")
            End If
        End Set
    End Property
    Private _allocatePlacesToAccess As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblBillingType As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            ' Reference equality means assigning the same instance does nothing; the previous
            ' value is kept so the fixup can detach from it.
            If Not Object.ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue As tblBillingType = Me._tblBillingType
                Me._tblBillingType = value
                FixuptblBillingType(previousValue)
                ' This does not mark the entity Modified; that happens through the
                ' DefaultBillingType assignment made inside the fixup.
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

#End Region

#Region "Change Tracking"

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted take precedence; any other state becomes Modified on the first
        ' property change.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read and hooked up, so the getter never returns Nothing, even after
            ' the setter has been given Nothing.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The old tracker is unhooked before the swap so that its later state changes no
            ' longer clear this entity's navigation.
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
    ''' The field is excluded from binary serialization; the DataMember on the ChangeTracker
    ''' property still carries the tracker through DataContract serialization.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On deletion the billing type reference is cleared, which through the fixup removes this
        ' entity from that billing type's collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <returns>Returns key of parameter.</returns>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _iD
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Parameter Event"
    End Function
    ''' <summary>
    ''' Lookup properties that are databound to the object.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim dataBoundProperties As New List(Of String)
        dataBoundProperties.Add("UseEventType")
        dataBoundProperties.Add("UseEventLevel")
        dataBoundProperties.Add("UseEventCategory")
        dataBoundProperties.Add("UseEventPeriod")
        dataBoundProperties.Add("UseEventInterestSource")
        dataBoundProperties.Add("DefaultBillingType")
        dataBoundProperties.Add("ShowPastEvents")
        dataBoundProperties.Add("AllocatePlacesToAccess")
        Return dataBoundProperties
    End Function
    ''' <param name="ForeignKeyPropertyName">The name of the foreign key property or the navigation property.</param>
    ''' <returns>Return the type of the parent class associated with the foreign key or navigtion property name.</returns>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive; only the foreign key name is recognised, and any other
        ' name gives Nothing. A Nothing argument throws on ToLower.
        Select Case ForeignKeyPropertyName.ToLower
            Case "defaultbillingtype"
                Return GetType(tblBillingType)
            Case Else
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' Get plural name of entity.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblParameterEvents"
    End Function
    ''' <summary>
    ''' This function adds an Entity of a specific type.
    ''' </summary>
    ''' <param name="Entity">The Entity to Add to the appropriate collection</param>
    ''' <returns>This function returns True if the operation is successful, False if the record already exists in the collection</returns>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' There are no Case arms, so every entity is rejected with False and nothing is added;
        ' this entity has no child collections.
        Dim EntityType As Type = Entity.GetType()
        Select Case EntityType
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' This function removes an Entity of a specific type from the appropriate collection
    ''' </summary>
    ''' <param name="Entity">The Entity to remove from the appropriate collection</param>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' As with adding, every entity gives False and nothing is removed.
        Dim EntityType As Type = Entity.GetType()
        Select Case EntityType
            Case Else
                Return False
        End Select
    End Function
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Makes a deep copy by writing to and reading back from memory. Because the tracker and
        ' billing type are DataMembers, the copy gets its own tracker and its own copy of the
        ' related billing type, and OnDeserializedMethod enables tracking on the copy.
        Dim serializer = New DataContractSerializer(GetType(tblParameterEvent))
        Using ms = New IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblParameterEvent)
        End Using
    End Function
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before any member is read, so property setters invoked by the serializer skip the
        ' fixup and the key check.
        IsDeserializing = True
    End Sub
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Every deserialized instance, including clones, starts with tracking enabled on the
        ' tracker read from the stream, or on a new one if none was read.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    Protected Overridable Sub ClearNavigationProperties()
        ' Goes through the property setter rather than the field so the fixup runs and the entity
        ' is detached from its billing type.
        Me.tblBillingType = Nothing
    End Sub

    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        ' The relationship links come from the stream, so no collection or key changes are made
        ' while reading.
        If Me.IsDeserializing Then
            Return
        End If
        ' Detaches this entity from the billing type it was linked to before.
        If (previousValue IsNot Nothing) Then
            If (previousValue.tblParameterEvents.Contains(Me)) Then
                previousValue.tblParameterEvents.Remove(Me)
            End If
        End If
        If (Me.tblBillingType IsNot Nothing) Then
            ' The new billing type's collection gains this entity once, then its BillingType is
            ' copied into the foreign key. For a billing type X whose BillingType is g,
            ' DefaultBillingType becomes g, and its setter sees that X.BillingType already equals
            ' g, so it does not clear the reference again.
            If (Not Me.tblBillingType.tblParameterEvents.Contains(Me)) Then
                Me.tblBillingType.tblParameterEvents.Add(Me)
            End If
            Me.DefaultBillingType = Me.tblBillingType.BillingType
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' A change back to the reference stored as the original value cancels out and its
            ' entry is removed. Otherwise the previous reference is recorded. For example,
            ' changing A to B records A; changing B back to A finds A stored and removes it.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            ' A newly attached billing type that is not yet tracking is told to start, so changes
            ' on both sides of the link are tracked.
            If (Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

#End Region
End Class
End Namespace
