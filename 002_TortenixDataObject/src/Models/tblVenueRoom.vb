' Defines a self-tracking venue room entity with a Guid key, a VenueId foreign key and a
' description, linked to one parent tblContact and to child collections of tblProvision and of
' tblDiaryVenue, the latter held twice through two different back-references. Scalar setters log
' original values and mark the entity Modified through OnPropertyChanged, and the key may change
' only while untracked or Added. The tblContact reference and VenueId are kept in step both ways:
' setting tblContact copies its ContactID into VenueId and moves the room between contacts'
' tblVenueRooms lists, while setting a VenueId that no longer matches drops the tblContact
' reference. Collection fixup handlers set each child's back-reference and log changes, and every
' fixup is skipped while deserializing.
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters

Namespace Models
''' <summary>
''' Declares the related types so the DataContractSerializer used in Clone can read them as members
''' of this graph; IsReference keeps the cycles between the room, its contact and its children as
''' references.
''' </summary>
<KnownType(GetType(tblDiaryVenue)), _
 KnownType(GetType(tblProvision)), _
 KnownType(GetType(tblContact)), _
 DataContract([IsReference]:=True),
 Serializable> _
Public Class tblVenueRoom
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"
    Private _venueRoom As Global.System.Guid
    Private _venueId As Global.System.Guid
    Private _roomDsc As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Two collections of the same child type: this one pairs with each diary venue's
    ''' tblVenueRoomByVenueRoom, the next with its tblVenueRoomByOrgVenueRoom.
    ''' </summary>
    Private _tblDiaryVenueByVenueRoom As TrackableCollection(Of tblDiaryVenue)
    Private _tblDiaryVenueByOrgVenueRoom As TrackableCollection(Of tblDiaryVenue)
    Private _tblProvisions As TrackableCollection(Of tblProvision)
    ''' <summary>
    ''' Single parent reference whose ContactID is mirrored in VenueId.
    ''' </summary>
    Private _tblContact As tblContact

#End Region

    ''' <summary>
    ''' Uses the setters: the fresh Guid and the empty description differ from the field defaults
    ''' and run their setter logic, while VenueId = Nothing assigns the type's default value, which
    ''' the field already holds, so that setter does nothing.
    ''' </summary>
    Public Sub New()
        VenueRoom = System.Guid.NewGuid
        VenueId = Nothing
        RoomDsc = ""
    End Sub

    ' EntityKey
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _venueRoom
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Venue Room"
    End Function

    ''' <summary>
    ''' Lists the editable scalars, including the foreign key VenueId but not the key VenueRoom or
    ''' any navigation property.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim RetVal As New List(Of String)
        RetVal.Add("VenueId")
        RetVal.Add("RoomDsc")
        Return RetVal
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The name is lower-cased first, so VenueId, venueid and VENUEID all map to tblContact;
        ' any other name returns Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "venueid"
                Return GetType(tblContact)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblVenueRooms"
    End Function

    ''' <summary>
    ''' Type matching is exact. A tblDiaryVenue is added to tblDiaryVenueByVenueRoom, because the
    ''' first matching case returns at once; a tblProvision goes to tblProvisions; anything else
    ''' returns False. Each add fires the matching fixup handler.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.GetType()
            Case GetType(tblDiaryVenue)
                tblDiaryVenueByVenueRoom.Add(Entity)
                Return True
        End Select

        Select Case Entity.GetType()
            Case GetType(tblDiaryVenue)
                tblDiaryVenueByOrgVenueRoom.Add(Entity)
                Return True
        End Select

        Select Case Entity.GetType()
            Case GetType(tblProvision)
                tblProvisions.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    ''' <summary>
    ''' A tblDiaryVenue is removed from both diary collections in the first case, which then
    ''' returns; removing an item a collection does not hold leaves that collection unchanged. A
    ''' tblProvision leaves tblProvisions, and other types return False.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.GetType()
            Case GetType(tblDiaryVenue)
                tblDiaryVenueByVenueRoom.Remove(Entity)
                tblDiaryVenueByOrgVenueRoom.Remove(Entity)
                Return True
        End Select

        Select Case Entity.GetType()
            Case GetType(tblDiaryVenue)
                tblDiaryVenueByOrgVenueRoom.Remove(Entity)
                Return True
        End Select

        Select Case Entity.GetType()
            Case GetType(tblProvision)
                tblProvisions.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    ' Clone
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' Deep-copies by serializing to memory and reading back, so the clone brings the reachable
        ' contact and children with it, and its OnDeserialized callback enables tracking on the
        ' copy.
        Dim x As New DataContractSerializer(GetType(tblVenueRoom))

        Using s As New System.IO.MemoryStream
            x.WriteObject(s, Me)
            s.Position = 0
            Return CType(x.ReadObject(s), tblVenueRoom)
        End Using

    End Function

#Region "Primitive Properties"

    <DataMember()>
    Public Property VenueRoom() As Global.System.Guid
        Get
            Return _venueRoom
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_venueRoom, value) Then
                ' Key changes are rejected once tracked unless the room is Added; for example, a
                ' tracked Unchanged room throws here.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'VenueRoom' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _venueRoom = value
                OnPropertyChanged("VenueRoom")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property VenueId() As Global.System.Guid
        Get
            Return _venueId
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_venueId, value) Then
                ' Logs the old foreign key before any unlinking, so the tracker keeps the value
                ' from before this edit.
                ChangeTracker.RecordOriginalValue("VenueId", _venueId)
                ' Skipped during deserialization, where VenueId and tblContact arrive separately
                ' and must not clear each other.
                If Not IsDeserializing Then
                    ' Drops a parent that no longer matches: with tblContact holding ContactID A,
                    ' setting VenueId to B sets tblContact to Nothing, whose fixup removes this
                    ' room from that contact's tblVenueRooms; setting VenueId to A keeps the
                    ' reference.
                    If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                        tblContact = Nothing
                    End If

                End If
                _venueId = value
                OnPropertyChanged("VenueId")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RoomDsc() As String
        Get
            Return _roomDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_roomDsc, value) Then
                ChangeTracker.RecordOriginalValue("RoomDsc", _roomDsc)
                _roomDsc = value
                OnPropertyChanged("RoomDsc")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblDiaryVenueByVenueRoom() As TrackableCollection(Of tblDiaryVenue)
        Get
            ' Created on first read and hooked to its fixup handler, so the getter never returns
            ' Nothing.
            If _tblDiaryVenueByVenueRoom Is Nothing Then
                _tblDiaryVenueByVenueRoom = New TrackableCollection(Of tblDiaryVenue)()
                AddHandler _tblDiaryVenueByVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByVenueRoom
            End If
            Return _tblDiaryVenueByVenueRoom
        End Get
        Set(ByVal value As TrackableCollection(Of tblDiaryVenue))
            ' Swapping the collection is allowed only with tracking off; the CollectionChanged
            ' handler moves to the new collection so the old one stops driving fixup.
            If Not Object.ReferenceEquals(_tblDiaryVenueByVenueRoom, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryVenueByVenueRoom IsNot Nothing Then
                    RemoveHandler _tblDiaryVenueByVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByVenueRoom
                End If
                _tblDiaryVenueByVenueRoom = value
                If _tblDiaryVenueByVenueRoom IsNot Nothing Then
                    AddHandler _tblDiaryVenueByVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByVenueRoom
                End If
                OnNavigationPropertyChanged("tblDiaryVenueByVenueRoom")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblDiaryVenueByOrgVenueRoom() As TrackableCollection(Of tblDiaryVenue)
        Get
            If _tblDiaryVenueByOrgVenueRoom Is Nothing Then
                _tblDiaryVenueByOrgVenueRoom = New TrackableCollection(Of tblDiaryVenue)()
                AddHandler _tblDiaryVenueByOrgVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByOrgVenueRoom
            End If
            Return _tblDiaryVenueByOrgVenueRoom
        End Get
        Set(ByVal value As TrackableCollection(Of tblDiaryVenue))
            If Not Object.ReferenceEquals(_tblDiaryVenueByOrgVenueRoom, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryVenueByOrgVenueRoom IsNot Nothing Then
                    RemoveHandler _tblDiaryVenueByOrgVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByOrgVenueRoom
                End If
                _tblDiaryVenueByOrgVenueRoom = value
                If _tblDiaryVenueByOrgVenueRoom IsNot Nothing Then
                    AddHandler _tblDiaryVenueByOrgVenueRoom.CollectionChanged, AddressOf FixuptblDiaryVenueByOrgVenueRoom
                End If
                OnNavigationPropertyChanged("tblDiaryVenueByOrgVenueRoom")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblProvisions() As TrackableCollection(Of tblProvision)
        Get
            If _tblProvisions Is Nothing Then
                _tblProvisions = New TrackableCollection(Of tblProvision)()
                AddHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
            End If
            Return _tblProvisions
        End Get
        Set(ByVal value As TrackableCollection(Of tblProvision))
            If Not Object.ReferenceEquals(_tblProvisions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProvisions IsNot Nothing Then
                    RemoveHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
                End If
                _tblProvisions = value
                If _tblProvisions IsNot Nothing Then
                    AddHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
                End If
                OnNavigationPropertyChanged("tblProvisions")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            ' Compares by reference, so assigning the same contact again does nothing. The field
            ' is written before FixuptblContact runs, so the fixup sees the new parent while still
            ' holding the previous one.
            If Not Object.ReferenceEquals(_tblContact, value) Then
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are kept as they are; any other state becomes Modified on a scalar
        ' edit.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Excluded from binary serialization; DataContract serialization reaches the tracker through
    ''' the ChangeTracker property.
    ''' </summary>
    <NonSerialized>
    Dim _changeTracker As ObjectChangeTracker
    <DataMemberAttribute()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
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
        ' A move to Deleted detaches the room from all its children and from its contact.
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

    <OnDeserializing>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Turns tracking on after the graph is rebuilt, so any deserialized room, clones included,
        ' rejects key changes unless Added and rejects replacing its collections.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblDiaryVenueByVenueRoom.Clear()
        tblDiaryVenueByOrgVenueRoom.Clear()
        tblProvisions.Clear()
        ' Goes through the tblContact setter, so the room also leaves the contact's tblVenueRooms,
        ' and the change is logged when tracking is on.
        tblContact = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblContact(previousValue As tblContact)
        ' During deserialization the link is taken as it arrives; VenueId and the contact's list
        ' are left as deserialized.
        If IsDeserializing Then
            Return
        End If

        ' The Contains checks avoid removing a room that is absent and adding one twice to a
        ' contact's list.
        If previousValue IsNot Nothing AndAlso previousValue.tblVenueRooms.Contains(Me) Then
            previousValue.tblVenueRooms.Remove(Me)
        End If

        If tblContact IsNot Nothing Then
            If Not tblContact.tblVenueRooms.Contains(Me) Then
                tblContact.tblVenueRooms.Add(Me)
            End If

            ' Copies the parent key into the foreign key through the VenueId setter; because the
            ' two values now match, that setter keeps tblContact and only logs and notifies the
            ' change.
            VenueId = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Undo detection: if the recorded original for tblContact is the contact now set, the
            ' link is back where it started and the entry is dropped. For example, starting from
            ' A, setting B records A, and setting A again finds A recorded and removes it.
            ' Otherwise previousValue is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            ' A newly linked contact is made to track as well, so its side of the change is
            ' recorded.
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Items added here get tblVenueRoomByVenueRoom pointed at this room; with tracking on, they
    ''' start tracking too and the addition is logged under the exact property name.
    ''' </summary>
    Private Sub FixuptblDiaryVenueByVenueRoom(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblDiaryVenue In e.NewItems
                newItem.tblVenueRoomByVenueRoom = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryVenueByVenueRoom", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblDiaryVenue In e.OldItems
                ' Clears the back-reference only if it still names this room, so an item already
                ' moved to another room keeps that room.
                If ReferenceEquals(oldItem.tblVenueRoomByVenueRoom, Me) Then
                    oldItem.tblVenueRoomByVenueRoom = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryVenueByVenueRoom", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the previous handler, but writes tblVenueRoomByOrgVenueRoom and
    ''' logs under tblDiaryVenueByOrgVenueRoom.
    ''' </summary>
    Private Sub FixuptblDiaryVenueByOrgVenueRoom(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblDiaryVenue In e.NewItems
                newItem.tblVenueRoomByOrgVenueRoom = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryVenueByOrgVenueRoom", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblDiaryVenue In e.OldItems
                If ReferenceEquals(oldItem.tblVenueRoomByOrgVenueRoom, Me) Then
                    oldItem.tblVenueRoomByOrgVenueRoom = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryVenueByOrgVenueRoom", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps each provision's tblVenueRoom in step with this collection, and logs additions and
    ''' removals under tblProvisions when tracking is on.
    ''' </summary>
    Private Sub FixuptblProvisions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblProvision In e.NewItems
                newItem.tblVenueRoom = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProvisions", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblProvision In e.OldItems
                If ReferenceEquals(oldItem.tblVenueRoom, Me) Then
                    oldItem.tblVenueRoom = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProvisions", oldItem)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
