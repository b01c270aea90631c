' Holds one link between an event and an event category: its own Guid key plus two foreign-key
' Guids, each paired with a navigation reference that is kept in step with it. Setting a reference
' copies its key and updates the parent's tblEventCategoryRelationships collection, while setting
' a key that no longer matches the loaded reference drops that reference. Scalar changes go
' through OnPropertyChanged, which marks the tracker Modified, and a move to Deleted clears both
' references. Deserialization callbacks raise IsDeserializing so fixup is skipped while members
' arrive, then switch tracking on.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml.Linq


Namespace Models
    ''' <summary>
    ''' IsReference:=True makes the serializer write each object once and refer back to it, so the
    ''' cycle between this object and its parents' collections does not loop forever.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblEventCategory))>
    <KnownType(GetType(tblEvent))>
    <Serializable()>
    Public Class tblEventCategoryRelationship
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
        Private _eventCategoryRelationship As Guid
        Private _eventID As Guid
        Private _eventCategory As Guid
        ''' <summary>
        ''' The fields start at Guid.Empty, so assigning Guid.Empty to EventID and EventCategory
        ''' fails the setters' inequality test and does nothing. Only the new relationship key
        ''' passes that test, is stored and raises a change notification.
        ''' </summary>
        Public Sub New()
            EventCategoryRelationship = Guid.NewGuid()
            EventID = Guid.Empty
            EventCategory = Guid.Empty
        End Sub
        ''' <summary>
        ''' Returns the primary key field directly, bypassing the property getter.
        ''' </summary>
        Public Function [EntityKey]() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _eventCategoryRelationship
        End Function
        Public Function [GetRecordKey]() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Event Category Relationship"
        End Function
        ''' <summary>
        ''' Only the two foreign-key names are listed; the primary key is left out.
        ''' </summary>
        Public Function [GetDataboundProperties]() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim L As New List(Of String)
            L.Add("EventID")
            L.Add("EventCategory")
            Return L
        End Function
        ''' <summary>
        ''' The name is lower-cased first, so the match ignores case: "EventID" becomes "eventid"
        ''' and maps to tblEvent. Any other name falls through to return Nothing.
        ''' </summary>
        Public Function [GetParentEntityType](ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "eventcategory"
                    Return GetType(tblEventCategory)
                Case "eventid"
                    Return GetType(tblEvent)
                Case Else
                    'Do nothing
            End Select
            Return Nothing
        End Function
        Public Function [PluralEntityName]() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblEventCategoryRelationships"
        End Function
        Public Function [AddEntityToCollection](Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function
        Public Function [RemoveEntityFromCollection](Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function
        ''' <summary>
        ''' Copies the object by writing it to a memory stream and reading it back. Navigation
        ''' properties and the tracker are data members, so the copy carries the related event and
        ''' category graph with it. The read also runs OnDeserializedMethod, which switches tracking
        ''' on in the copy.
        ''' </summary>
        Public Function [Clone]() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblEventCategoryRelationship))
            Using m As New MemoryStream()
                dcs.WriteObject(m, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find nothing to read.
                m.Position = 0
                Return DirectCast(dcs.ReadObject(m), tblEventCategoryRelationship)
            End Using
        End Function
        <DataMember()>
        Public Property EventCategoryRelationship() As Guid
            Get
                Return _eventCategoryRelationship
            End Get
            Set
                ' The key may change only while tracking is off or the object is still in the
                ' Added state, so an identified tracked row cannot be re-keyed.
                If Not Object.Equals(_eventCategoryRelationship, Value) Then
                    ' Prevent the key property from changing after the object is added to a graph
                    ' where it can be identified.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then Throw New InvalidOperationException("The property 'EventCategoryRelationship' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    _eventCategoryRelationship = Value
                    OnPropertyChanged("EventCategoryRelationship")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property EventID() As Guid
            Get
                Return _eventID
            End Get
            Set
                If Not Object.Equals(_eventID, Value) Then
                    ' The old key is passed to the tracker before the field is overwritten, so the
                    ' earlier value is still available to it.
                    ChangeTracker.RecordOriginalValue("EventID", _eventID)
                    If Not IsDeserializing Then
                        ' If the loaded event has a different key, the reference is dropped before
                        ' the new key is stored. Example: the event has key A and EventID is set
                        ' to B, so tblEvent becomes Nothing. Its fixup sees no current event and
                        ' leaves the key alone, and B is then stored. This step is skipped during
                        ' deserialization, when the reference may not be filled in yet.
                        If tblEvent IsNot Nothing AndAlso Not Object.Equals(tblEvent.EventID, Value) Then
                            tblEvent = Nothing
                        End If
                    End If
                    _eventID = Value
                    OnPropertyChanged("EventID")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property EventCategory() As Guid
            Get
                Return _eventCategory
            End Get
            Set
                If Not Object.Equals(_eventCategory, Value) Then
                    ChangeTracker.RecordOriginalValue("EventCategory", _eventCategory)
                    If Not IsDeserializing Then
                        ' Same rule as EventID: a category whose key differs from the new value is
                        ' detached before the key is stored.
                        If tblEventCategory IsNot Nothing AndAlso Not Object.Equals(tblEventCategory.EventCategory, Value) Then
                            tblEventCategory = Nothing
                        End If
                    End If
                    _eventCategory = Value
                    OnPropertyChanged("EventCategory")
                End If
            End Set
        End Property

#Region "Navigation Properties"
        Private _tblEventCategory As tblEventCategory
        <DataMember()>
        Public Property tblEventCategory() As tblEventCategory
            Get
                Return _tblEventCategory
            End Get
            Set
                ' Reference equality is used, so a different instance with the same key still
                ' counts as a change and runs fixup.
                If Not Object.ReferenceEquals(_tblEventCategory, Value) Then
                    Dim previousValue As tblEventCategory = _tblEventCategory
                    _tblEventCategory = Value
                    ' Fixup runs after the field is set, because it reads the new value through
                    ' the property and receives the old one as an argument.
                    FixuptblEventCategory(previousValue)
                    ' Navigation changes raise a notification without marking the object Modified;
                    ' the key change made during fixup does that.
                    OnNavigationPropertyChanged("tblEventCategory")
                End If
            End Set
        End Property
        Private _tblEvent As tblEvent
        <DataMember()>
        Public Property tblEvent() As tblEvent
            Get
                Return _tblEvent
            End Get
            Set
                If Not Object.ReferenceEquals(_tblEvent, Value) Then
                    Dim previousValue As tblEvent = _tblEvent
                    _tblEvent = Value
                    FixuptblEvent(previousValue)
                    OnNavigationPropertyChanged("tblEvent")
                End If
            End Set
        End Property
#End Region

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' Added and Deleted are kept as they are, so an unsaved row stays an insert and a
            ' deleted row stays a delete.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "ChangeTracking"
        ''' <summary>
        ''' NonSerialized covers binary serialization of the field only; the property's DataMember
        ''' still carries the tracker through DataContract serialization.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily, on first access, and the state handler is
                ' attached at that moment.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The handler is removed from the outgoing tracker so its state changes no longer
                ' reach this object.
                If _changeTracker IsNot Nothing Then RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                _changeTracker = Value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted matters; clearing the references runs fixup, which removes
            ' this object from both parents' collections.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
        ''' <summary>
        ''' A Private Property Used To Set Values During Deserialization
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set
                _isDeserializing = Value
            End Set
        End Property
        ''' <summary>
        ''' Runs before members are read back, so setters see IsDeserializing as True and skip fixup
        ''' and reference checks.
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is turned on after every member has been restored, so the loaded values are
            ' not themselves recorded as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
        Protected Overridable Sub ClearNavigationProperties()
            tblEventCategory = Nothing
            tblEvent = Nothing
        End Sub
#End Region

#Region "Association Fixup"
        ''' <summary>
        ''' Detaches this object from the old category's collection, attaches it to the new one and
        ''' copies the category key. Collection checks keep the steps from adding duplicates or
        ''' removing entries that are absent.
        ''' </summary>
        Private Sub FixuptblEventCategory(previousValue As tblEventCategory)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblEventCategoryRelationships.Contains(Me) Then previousValue.tblEventCategoryRelationships.Remove(Me)
            If tblEventCategory IsNot Nothing Then
                If Not tblEventCategory.tblEventCategoryRelationships.Contains(Me) Then tblEventCategory.tblEventCategoryRelationships.Add(Me)
                EventCategory = tblEventCategory.EventCategory
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the reference returns to the instance recorded as the original, that entry is
                ' removed, so the relationship no longer reads as changed.
                If ChangeTracker.OriginalValues.ContainsKey("tblEventCategory") AndAlso ChangeTracker.OriginalValues("tblEventCategory") Is tblEventCategory Then
                    ' Restoring to original state.
                    ChangeTracker.OriginalValues.Remove("tblEventCategory")
                Else
                    ' Changing from one to another (will also happen the first time a relationship is established
                    ' from a state where no relationship exists, in this case previous value will be null.
                    ChangeTracker.RecordOriginalValue("tblEventCategory", previousValue)
                End If
                ' A newly attached category that is not yet tracked starts tracking, so the
                ' related objects are tracked together.
                If tblEventCategory IsNot Nothing AndAlso Not tblEventCategory.ChangeTracker.ChangeTrackingEnabled Then
                    tblEventCategory.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Mirrors the category fixup for the event: collection membership, copying EventID,
        ''' original-value bookkeeping and starting tracking on the new event.
        ''' </summary>
        Private Sub FixuptblEvent(previousValue As tblEvent)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblEventCategoryRelationships.Contains(Me) Then previousValue.tblEventCategoryRelationships.Remove(Me)
            If tblEvent IsNot Nothing Then
                If Not tblEvent.tblEventCategoryRelationships.Contains(Me) Then tblEvent.tblEventCategoryRelationships.Add(Me)
                EventID = tblEvent.EventID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblEvent") AndAlso ChangeTracker.OriginalValues("tblEvent") Is tblEvent Then
                    ' Restoring to original state.
                    ChangeTracker.OriginalValues.Remove("tblEvent")
                Else
                    ' Changing from one to another (will also happen the first time a relationship is established
                    ' from a state where no relationship exists, in this case previous value will be null.
                    ChangeTracker.RecordOriginalValue("tblEvent", previousValue)
                End If
                If tblEvent IsNot Nothing AndAlso Not tblEvent.ChangeTracker.ChangeTrackingEnabled Then
                    tblEvent.StartTracking()
                End If
            End If
        End Sub
#End Region

    End Class
End Namespace
