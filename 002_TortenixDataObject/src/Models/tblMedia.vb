' Represents one media record that tracks its own changes and keeps both sides of its
' relationships in step. The scalar setters store each prior value with the ObjectChangeTracker
' and mark the entity Modified through OnPropertyChanged. The key MediaID may change only while
' tracking is off or the entity is Added. The seven child collections are created lazily, and
' their CollectionChanged handlers set each added or removed tblEvent or tblEventSection's back
' reference and record the change. Serialization callbacks hold off all fixups while the graph is
' read and then turn tracking on, and a move to Deleted clears every navigation property.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Linq

Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    
    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer keep shared references. This lets the cycles
    ''' between a media, its events and sections, and its media type round-trip without looping. The
    ''' KnownType entries let those related entities be written through the navigation properties.
    ''' </summary>
    <Serializable(),
     DataContractAttribute(IsReference:=True),
     KnownType(GetType(tblEventSection)),
     KnownType(GetType(tblMediaType)),
     KnownType(GetType(tblEvent))>
    Public Class tblMedia
        Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Every assignment here goes through its property setter. Length and Status already hold
        ''' 0, so their Equals checks find no change and nothing is recorded or raised. MediaName
        ''' goes from Nothing to "", which counts as a change.
        ''' </summary>
        Public Sub New()
            Me.MediaID = System.Guid.NewGuid()
            Me.MediaName = ""
            Me.MediaType = 3
            Length = 0
            Status = 0
        End Sub

        ''' <summary>
        ''' Returns the backing field directly, so the value is the same GUID that MediaID exposes.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey

            Return Me._mediaID

        End Function

        ''' <summary>
        ''' Returns a constant that is the same for every instance.
        ''' </summary>
        Public Overloads Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Media"

        End Function

        ''' <summary>
        ''' Builds a new list on every call, so a caller may change it without affecting later
        ''' calls. It names the four scalar properties in the order Length, Status, MediaName,
        ''' MediaType and leaves out the key MediaID.
        ''' </summary>
        Public Overloads Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim DataboundProperties = New List(Of String)
            DataboundProperties.Add("Length")
            DataboundProperties.Add("Status")
            DataboundProperties.Add("MediaName")
            DataboundProperties.Add("MediaType")
            Return DataboundProperties

        End Function

        ''' <summary>
        ''' The match ignores case because the name is lowered first, so "MediaType" and "MEDIATYPE"
        ''' both return tblMediaType. Any other name returns Nothing, and a Nothing argument fails
        ''' at ToLower.
        ''' </summary>
        Public Overloads Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower
                Case "mediatype"
                    Return GetType(tblMediaType)
            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Returns a constant name for the collection of these entities.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblMedias"
        End Function

        ''' <summary>
        ''' Returns True when the entity was placed in one of the child collections and False for
        ''' any other type. The Add raises CollectionChanged, so the matching Fixup handler sets the
        ''' entity's back reference to this media.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Select Case compares Type objects for equality, so only the exact runtime type
            ' matches. An instance of a subclass falls through to Case Else and is not added.
            Select Case Entity.GetType()
                Case GetType(tblEventSection)
                    ' A record goes into the link whose key names this media; one that names none
                    ' goes into the first link.
                    Dim section = DirectCast(Entity, tblEventSection)
                    ' The image slots are tested in order 1 to 4, and the first one equal to
                    ' MediaID decides the collection. For example, a section whose
                    ' EventSectionImage1 differs but whose EventSectionImage3 equals MediaID lands
                    ' in tblEventSectionByEventSectionImage3. A section naming this media in slots
                    ' 1 and 2 goes only into the first collection.
                    If Object.Equals(section.EventSectionImage1, MediaID) Then
                        tblEventSectionByEventSectionImage1.Add(section)
                    ElseIf Object.Equals(section.EventSectionImage2, MediaID) Then
                        tblEventSectionByEventSectionImage2.Add(section)
                    ElseIf Object.Equals(section.EventSectionImage3, MediaID) Then
                        tblEventSectionByEventSectionImage3.Add(section)
                    ElseIf Object.Equals(section.EventSectionImage4, MediaID) Then
                        tblEventSectionByEventSectionImage4.Add(section)
                    Else
                        tblEventSectionByEventSectionImage1.Add(section)
                    End If
                    Return True
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage2.Add(DirectCast(Entity, tblEventSection))
                    Return True
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage3.Add(DirectCast(Entity, tblEventSection))
                    Return True
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage4.Add(DirectCast(Entity, tblEventSection))
                    Return True
                ' Events follow the same first-match order: EventImage, then Partner1Image, then
                ' Partner2Image. An event that names this media in none of these falls back to
                ' tblEventByEventImage.
                Case GetType(tblEvent)
                    Dim evt = DirectCast(Entity, tblEvent)
                    If Object.Equals(evt.EventImage, MediaID) Then
                        tblEventByEventImage.Add(evt)
                    ElseIf Object.Equals(evt.Partner1Image, MediaID) Then
                        tblEventByPartner1Image.Add(evt)
                    ElseIf Object.Equals(evt.Partner2Image, MediaID) Then
                        tblEventByPartner2Image.Add(evt)
                    Else
                        tblEventByEventImage.Add(evt)
                    End If
                    Return True
                Case GetType(tblEvent)
                    tblEventByPartner1Image.Add(DirectCast(Entity, tblEvent))
                    Return True
                Case GetType(tblEvent)
                    tblEventByPartner2Image.Add(DirectCast(Entity, tblEvent))
                    Return True
                ' Any other type, including tblMediaType, is not held in a child collection here,
                ' so nothing is changed.
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Returns whether the entity was found and removed from a child collection. Each Remove
        ''' raises CollectionChanged when it succeeds, so the Fixup handler clears the back
        ''' reference and records the removal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Select Case Entity.GetType()
                Case GetType(tblEventSection)
                    Dim section = DirectCast(Entity, tblEventSection)
                    ' OrElse stops at the first collection that actually held the section. If the
                    ' same section sat in both collection 1 and collection 3, only its entry in
                    ' collection 1 is removed. It returns False if no collection held it.
                    Return tblEventSectionByEventSectionImage1.Remove(section) OrElse
                        tblEventSectionByEventSectionImage2.Remove(section) OrElse
                        tblEventSectionByEventSectionImage3.Remove(section) OrElse
                        tblEventSectionByEventSectionImage4.Remove(section)
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage2.Remove(DirectCast(Entity, tblEventSection))
                    Return True
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage3.Remove(DirectCast(Entity, tblEventSection))
                    Return True
                Case GetType(tblEventSection)
                    tblEventSectionByEventSectionImage4.Remove(DirectCast(Entity, tblEventSection))
                    Return True
                Case GetType(tblEvent)
                    Dim evt = DirectCast(Entity, tblEvent)
                    ' The same short-circuit applies to events: removal stops at the first of the
                    ' three collections that held the event.
                    Return tblEventByEventImage.Remove(evt) OrElse
                        tblEventByPartner1Image.Remove(evt) OrElse
                        tblEventByPartner2Image.Remove(evt)
                Case GetType(tblEvent)
                    tblEventByPartner1Image.Remove(DirectCast(Entity, tblEvent))
                    Return True
                Case GetType(tblEvent)
                    tblEventByPartner2Image.Remove(DirectCast(Entity, tblEvent))
                    Return True
                ' Other types return False without touching any collection.
                Case Else
                    Return False
            End Select

        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this entity to memory with DataContractSerializer and
        ''' reading it back. Related entities reachable through DataMember navigation properties are
        ''' copied along with it. Because deserialization runs OnDeserializedMethod on the copy, the
        ''' clone comes back with change tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        
            Dim DataContractSer = New DataContractSerializer(GetType(tblMedia))
            Using mstream As New System.IO.MemoryStream()
                DataContractSer.WriteObject(mstream, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                mstream.Position = 0
                Return DirectCast(DataContractSer.ReadObject(mstream), tblMedia)
            End Using
                        
        End Function
        
        ''' <summary>
        ''' This is the entity key. Setting an equal value is a no-op with no event. Unlike the
        ''' other scalars, the setter records no original value.
        ''' </summary>
        <DataMember>
        Public Property MediaID As System.Guid
            Get
                Return _mediaID
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_mediaID, value) Then
                    ' A key change is refused once the entity is tracked in any state but Added.
                    ' An Added entity has no stored key yet, so its key may still be replaced.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'MediaID' is part of the object's key and cannot be changed. Changes to key properties " & 
                             "can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._mediaID = value
                    OnPropertyChanged("MediaID")
                End If
            End Set
        End Property
        Private _mediaID As System.Guid

        ''' <summary>
        ''' RecordOriginalValue is called before the field is overwritten, because after the
        ''' assignment the prior value would be lost.
        ''' </summary>
        <DataMember>
        Public Property Length As Integer
            Get
                Return _length
            End Get
            Set(ByVal value As Integer)
                If Not Equals(_length, value) Then
                    ChangeTracker.RecordOriginalValue("Length", _length)
                    _length = value
                    OnPropertyChanged("Length")
                End If
            End Set
        End Property
        Private _length As Integer
       
        ''' <summary>
        ''' Uses the same record-then-assign order as Length, for a Byte in the range 0 to 255.
        ''' </summary>
        <DataMember>
        Public Property Status As Byte
            Get
                Return _status
            End Get
            Set(ByVal value As Byte)
                If Not Equals(_status, value) Then
                    ChangeTracker.RecordOriginalValue("Status", _status)
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property
        Private _status As Byte
       
        ''' <summary>
        ''' Equals compares the strings by value and is case-sensitive. Changing "a" to "A" counts
        ''' as a change, and so does going between Nothing and "".
        ''' </summary>
        <DataMember>
        Public Property MediaName As String
            Get
                Return _mediaName
            End Get
            Set(ByVal value As String)
                If Not Equals(_mediaName, value) Then
                    ChangeTracker.RecordOriginalValue("MediaName", _mediaName)
                    _mediaName = value
                    OnPropertyChanged("MediaName")
                End If
            End Set
        End Property
        Private _mediaName As String
       
        ''' <summary>
        ''' This is the foreign key to tblMediaType, and it must not contradict the loaded
        ''' reference. For example, if tblMediaType.MediaType is 3 and this is set to 5, the
        ''' reference is set to Nothing. That goes through FixuptblMediaType, which removes this
        ''' media from the old type's tblMedias.
        ''' </summary>
        <DataMember>
        Public Property MediaType As Byte
            Get
                Return _mediaType
            End Get
            Set(ByVal value As Byte)
                If Not Equals(_mediaType, value) Then
                    ChangeTracker.RecordOriginalValue("MediaType", _mediaType)
                    ' The check is skipped while deserializing, because the key and the reference
                    ' may be read in either order. Clearing the reference then would drop a link
                    ' that is still valid.
                    If Not IsDeserializing Then
                        If Me.tblMediaType IsNot Nothing AndAlso Not Object.Equals(Me.tblMediaType.MediaType, value) Then
                            Me.tblMediaType = Nothing
                        End If
                    End If
                    _mediaType = value
                    OnPropertyChanged("MediaType")
                End If
            End Set
        End Property
        Private _mediaType As Byte
           
        ''' <summary>
        ''' The getter creates the collection on first use and attaches its fixup handler, so
        ''' callers never see Nothing. The setter is allowed only while tracking is off and moves
        ''' the handler from the old collection to the new one. Items already inside a collection
        ''' that is swapped in raise no CollectionChanged, so they get no back-reference fixup.
        ''' Setting Nothing is accepted, and the next Get creates a fresh empty collection.
        ''' </summary>
        <DataMember>
        Public Property tblEventSectionByEventSectionImage1 As TrackableCollection(Of tblEventSection)
            Get
                If _tblEventSectionByEventSectionImage1 Is Nothing Then
                    _tblEventSectionByEventSectionImage1 = New TrackableCollection(Of tblEventSection)
                    AddHandler _tblEventSectionByEventSectionImage1.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage1
                End If
                Return _tblEventSectionByEventSectionImage1
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventSection))
                If Not Object.ReferenceEquals(_tblEventSectionByEventSectionImage1, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventSectionByEventSectionImage1 IsNot Nothing) Then
                        RemoveHandler _tblEventSectionByEventSectionImage1.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage1
                    End If
                    _tblEventSectionByEventSectionImage1 = value
                    If (_tblEventSectionByEventSectionImage1 IsNot Nothing) Then
                        AddHandler _tblEventSectionByEventSectionImage1.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage1
                    End If
                    OnNavigationPropertyChanged("tblEventSectionByEventSectionImage1")
                End If
            End Set
        End Property
        Private _tblEventSectionByEventSectionImage1 As TrackableCollection(Of tblEventSection)

        ''' <summary>
        ''' This follows the same lazy-create and handler-swap pattern, bound to
        ''' FixuptblEventSectionByEventSectionImage2. That handler sets each added section's
        ''' tblMediaByEventSectionImage2.
        ''' </summary>
        <DataMember>
        Public Property tblEventSectionByEventSectionImage2 As TrackableCollection(Of tblEventSection)
            Get
                If _tblEventSectionByEventSectionImage2 Is Nothing Then
                    _tblEventSectionByEventSectionImage2 = New TrackableCollection(Of tblEventSection)
                    AddHandler _tblEventSectionByEventSectionImage2.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage2
                End If
                Return _tblEventSectionByEventSectionImage2
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventSection))
                If Not Object.ReferenceEquals(_tblEventSectionByEventSectionImage2, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventSectionByEventSectionImage2 IsNot Nothing) Then
                        RemoveHandler _tblEventSectionByEventSectionImage2.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage2
                    End If
                    _tblEventSectionByEventSectionImage2 = value
                    If (_tblEventSectionByEventSectionImage2 IsNot Nothing) Then
                        AddHandler _tblEventSectionByEventSectionImage2.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage2
                    End If
                    OnNavigationPropertyChanged("tblEventSectionByEventSectionImage2")
                End If
            End Set
        End Property
        Private _tblEventSectionByEventSectionImage2 As TrackableCollection(Of tblEventSection)

        ''' <summary>
        ''' This follows the same pattern for the third image slot. Its handler keeps
        ''' tblMediaByEventSectionImage3 on each member section pointing here.
        ''' </summary>
        <DataMember>
        Public Property tblEventSectionByEventSectionImage3 As TrackableCollection(Of tblEventSection)
            Get
                If _tblEventSectionByEventSectionImage3 Is Nothing Then
                    _tblEventSectionByEventSectionImage3 = New TrackableCollection(Of tblEventSection)
                    AddHandler _tblEventSectionByEventSectionImage3.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage3
                End If
                Return _tblEventSectionByEventSectionImage3
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventSection))
                If Not Object.ReferenceEquals(_tblEventSectionByEventSectionImage3, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventSectionByEventSectionImage3 IsNot Nothing) Then
                        RemoveHandler _tblEventSectionByEventSectionImage3.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage3
                    End If
                    _tblEventSectionByEventSectionImage3 = value
                    If (_tblEventSectionByEventSectionImage3 IsNot Nothing) Then
                        AddHandler _tblEventSectionByEventSectionImage3.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage3
                    End If
                    OnNavigationPropertyChanged("tblEventSectionByEventSectionImage3")
                End If
            End Set
        End Property
        Private _tblEventSectionByEventSectionImage3 As TrackableCollection(Of tblEventSection)

        ''' <summary>
        ''' This follows the same pattern for the fourth image slot, through
        ''' FixuptblEventSectionByEventSectionImage4.
        ''' </summary>
        <DataMember>
        Public Property tblEventSectionByEventSectionImage4 As TrackableCollection(Of tblEventSection)
            Get
                If _tblEventSectionByEventSectionImage4 Is Nothing Then
                    _tblEventSectionByEventSectionImage4 = New TrackableCollection(Of tblEventSection)
                    AddHandler _tblEventSectionByEventSectionImage4.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage4
                End If
                Return _tblEventSectionByEventSectionImage4
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventSection))
                If Not Object.ReferenceEquals(_tblEventSectionByEventSectionImage4, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventSectionByEventSectionImage4 IsNot Nothing) Then
                        RemoveHandler _tblEventSectionByEventSectionImage4.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage4
                    End If
                    _tblEventSectionByEventSectionImage4 = value
                    If (_tblEventSectionByEventSectionImage4 IsNot Nothing) Then
                        AddHandler _tblEventSectionByEventSectionImage4.CollectionChanged, AddressOf FixuptblEventSectionByEventSectionImage4
                    End If
                    OnNavigationPropertyChanged("tblEventSectionByEventSectionImage4")
                End If
            End Set
        End Property
        Private _tblEventSectionByEventSectionImage4 As TrackableCollection(Of tblEventSection)

        ''' <summary>
        ''' The new value is stored before FixuptblMediaType runs, so the fixup reads the new
        ''' reference from the field and gets the old one as an argument. Only reference identity
        ''' counts as a change.
        ''' </summary>
        <DataMember>
        Public Property tblMediaType As tblMediaType
            Get
                Return _tblMediaType
            End Get
            Set(ByVal value As tblMediaType)
                If Not Object.ReferenceEquals(_tblMediaType, value) Then
                    Dim previousValue As tblMediaType = _tblMediaType
                    _tblMediaType = value
                    FixuptblMediaType(previousValue)
                    OnNavigationPropertyChanged("tblMediaType")
                End If
            End Set
        End Property
        Private _tblMediaType As tblMediaType
          
        ''' <summary>
        ''' Events whose main image is this media live here. This uses the same lazy-create and
        ''' handler-swap pattern, with FixuptblEventByEventImage setting tblMediaByEventImage.
        ''' </summary>
        <DataMember>
        Public Property tblEventByEventImage As TrackableCollection(Of tblEvent)
            Get
                If _tblEventByEventImage Is Nothing Then
                    _tblEventByEventImage = New TrackableCollection(Of tblEvent)
                    AddHandler _tblEventByEventImage.CollectionChanged, AddressOf FixuptblEventByEventImage
                End If
                Return _tblEventByEventImage
            End Get
            Set(ByVal value As TrackableCollection(Of tblEvent))
                If Not Object.ReferenceEquals(_tblEventByEventImage, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventByEventImage IsNot Nothing) Then
                        RemoveHandler _tblEventByEventImage.CollectionChanged, AddressOf FixuptblEventByEventImage
                    End If
                    _tblEventByEventImage = value
                    If (_tblEventByEventImage IsNot Nothing) Then
                        AddHandler _tblEventByEventImage.CollectionChanged, AddressOf FixuptblEventByEventImage
                    End If
                    OnNavigationPropertyChanged("tblEventByEventImage")
                End If
            End Set
        End Property
        Private _tblEventByEventImage As TrackableCollection(Of tblEvent)

        ''' <summary>
        ''' This follows the same pattern for the first partner image, through
        ''' FixuptblEventByPartner1Image.
        ''' </summary>
        <DataMember>
        Public Property tblEventByPartner1Image As TrackableCollection(Of tblEvent)
            Get
                If _tblEventByPartner1Image Is Nothing Then
                    _tblEventByPartner1Image = New TrackableCollection(Of tblEvent)
                    AddHandler _tblEventByPartner1Image.CollectionChanged, AddressOf FixuptblEventByPartner1Image
                End If
                Return _tblEventByPartner1Image
            End Get
            Set(ByVal value As TrackableCollection(Of tblEvent))
                If Not Object.ReferenceEquals(_tblEventByPartner1Image, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventByPartner1Image IsNot Nothing) Then
                        RemoveHandler _tblEventByPartner1Image.CollectionChanged, AddressOf FixuptblEventByPartner1Image
                    End If
                    _tblEventByPartner1Image = value
                    If (_tblEventByPartner1Image IsNot Nothing) Then
                        AddHandler _tblEventByPartner1Image.CollectionChanged, AddressOf FixuptblEventByPartner1Image
                    End If
                    OnNavigationPropertyChanged("tblEventByPartner1Image")
                End If
            End Set
        End Property
        Private _tblEventByPartner1Image As TrackableCollection(Of tblEvent)

        ''' <summary>
        ''' This follows the same pattern for the second partner image, through
        ''' FixuptblEventByPartner2Image.
        ''' </summary>
        <DataMember>
        Public Property tblEventByPartner2Image As TrackableCollection(Of tblEvent)
            Get
                If _tblEventByPartner2Image Is Nothing Then
                    _tblEventByPartner2Image = New TrackableCollection(Of tblEvent)
                    AddHandler _tblEventByPartner2Image.CollectionChanged, AddressOf FixuptblEventByPartner2Image
                End If
                Return _tblEventByPartner2Image
            End Get
            Set(ByVal value As TrackableCollection(Of tblEvent))
                If Not Object.ReferenceEquals(_tblEventByPartner2Image, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (_tblEventByPartner2Image IsNot Nothing) Then
                        RemoveHandler _tblEventByPartner2Image.CollectionChanged, AddressOf FixuptblEventByPartner2Image
                    End If
                    _tblEventByPartner2Image = value
                    If (_tblEventByPartner2Image IsNot Nothing) Then
                        AddHandler _tblEventByPartner2Image.CollectionChanged, AddressOf FixuptblEventByPartner2Image
                    End If
                    OnNavigationPropertyChanged("tblEventByPartner2Image")
                End If
            End Set
        End Property
        Private _tblEventByPartner2Image As TrackableCollection(Of tblEvent)

        ''' <summary>
        ''' Added and Deleted states are kept as they are, so an Added entity stays Added after
        ''' edits and a Deleted one stays Deleted. Any other state becomes Modified before listeners
        ''' are notified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only raise the event and leave the entity state alone. Relationship
        ''' changes are recorded separately by the fixup methods.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' The event is private, so listeners can subscribe only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The tracker is created on first read, and the state-change handler is attached at once,
        ''' so a move to Deleted always reaches HandleObjectStateChanging. Replacing the tracker
        ''' moves the handler. Setting Nothing leaves none until the next Get creates a fresh
        ''' tracker.
        ''' </summary>
        <DataMember>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    Dim objectTracker = New ObjectChangeTracker()
                    AddHandler objectTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                    _changeTracker = objectTracker
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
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

        ''' <summary>
        ''' Entering Deleted clears every navigation property. Through the fixups, this unlinks
        ''' related entities and records those removals.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' The flag is set only by the serialization callbacks below. It tells setters and fixups
        ''' to skip relationship repair while members are being read.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' This runs before any member is populated, so every setter and fixup that checks the flag
        ''' skips its work while the graph is read.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' This runs after all members are set. It clears the flag and turns tracking on, so any
        ''' entity read back this way, including a Clone result, starts out tracked.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each Clear goes through the collection's change notification, and setting tblMediaType
        ''' to Nothing goes through its setter. This lets the normal fixups unlink the other side
        ''' rather than just emptying the lists here.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblEventSectionByEventSectionImage1.Clear()
            tblEventSectionByEventSectionImage2.Clear()
            tblEventSectionByEventSectionImage3.Clear()
            tblEventSectionByEventSectionImage4.Clear()
            tblMediaType = Nothing
            tblEventByEventImage.Clear()
            tblEventByPartner1Image.Clear()
            tblEventByPartner2Image.Clear()
        End Sub

        ''' <summary>
        ''' This keeps the media type's tblMedias in step with this reference. It does nothing
        ''' during deserialization, when both sides are read as stored.
        ''' </summary>
        Private Sub FixuptblMediaType(previousValue As tblMediaType)
            If IsDeserializing Then
                Return
            End If
            ' The Contains checks keep this media from being removed twice or from appearing twice
            ' in a type's tblMedias.
            If previousValue IsNot Nothing AndAlso previousValue.tblMedias.Contains(Me) Then
                previousValue.tblMedias.Remove(Me)
            End If
            If _tblMediaType IsNot Nothing Then
                If Not _tblMediaType.tblMedias.Contains(Me) Then
                    _tblMediaType.tblMedias.Add(Me)
                End If
                ' The foreign key is copied from the new reference. For example, with _mediaType 3
                ' and a reference whose MediaType is 2, MediaType becomes 2. The setter then sees
                ' the reference matches 2 and leaves it in place.
                MediaType = _tblMediaType.MediaType
            End If
            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' If the stored original already equals the new reference, the relationship is
                ' back where it started, so the entry is dropped. Otherwise the previous reference
                ' is recorded. For example, A to B records A, and then B to A finds A and removes
                ' the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblMediaType") AndAlso ChangeTracker.OriginalValues("tblMediaType") Is Me.tblMediaType Then
                    ChangeTracker.OriginalValues.Remove("tblMediaType")
                Else
                    ChangeTracker.RecordOriginalValue("tblMediaType", previousValue)
                End If
                ' The newly linked media type is started as well, so its own changes are tracked
                ' alongside this one.
                If _tblMediaType IsNot Nothing AndAlso Not _tblMediaType.ChangeTracker.ChangeTrackingEnabled Then
                    _tblMediaType.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Added sections get their back reference set to this media. If this entity is tracked,
        ''' each added section is also started and the addition is recorded. New items are handled
        ''' before old ones, so a replace links the new item first.
        ''' </summary>
        Private Sub FixuptblEventSectionByEventSectionImage1(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEventSection In e.NewItems
                    item.tblMediaByEventSectionImage1 = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventSectionByEventSectionImage1", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEventSection In e.OldItems
                    ' The back reference is cleared only if it still points here. The section may
                    ' already have been moved to another media, and clearing it would break that
                    ' newer link.
                    If ReferenceEquals(item.tblMediaByEventSectionImage1, Me) Then
                        item.tblMediaByEventSectionImage1 = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSectionByEventSectionImage1", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This mirrors FixuptblEventSectionByEventSectionImage1 for the second image slot, keeping
        ''' tblMediaByEventSectionImage2 and the tracker's records in step.
        ''' </summary>
        Private Sub FixuptblEventSectionByEventSectionImage2(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEventSection In e.NewItems
                    item.tblMediaByEventSectionImage2 = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventSectionByEventSectionImage2", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEventSection In e.OldItems
                    ' A removed section's slot-2 reference is reset only when it still names this
                    ' media.
                    If ReferenceEquals(item.tblMediaByEventSectionImage2, Me) Then
                        item.tblMediaByEventSectionImage2 = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSectionByEventSectionImage2", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This mirrors the slot-1 handler for the third image slot and records changes under
        ''' "tblEventSectionByEventSectionImage3".
        ''' </summary>
        Private Sub FixuptblEventSectionByEventSectionImage3(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEventSection In e.NewItems
                    item.tblMediaByEventSectionImage3 = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventSectionByEventSectionImage3", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEventSection In e.OldItems
                    ' The slot-3 link is cleared only when the section has not already been moved
                    ' to another media.
                    If ReferenceEquals(item.tblMediaByEventSectionImage3, Me) Then
                        item.tblMediaByEventSectionImage3 = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSectionByEventSectionImage3", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This mirrors the slot-1 handler for the fourth image slot.
        ''' </summary>
        Private Sub FixuptblEventSectionByEventSectionImage4(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEventSection In e.NewItems
                    item.tblMediaByEventSectionImage4 = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventSectionByEventSectionImage4", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEventSection In e.OldItems
                    If ReferenceEquals(item.tblMediaByEventSectionImage4, Me) Then
                        item.tblMediaByEventSectionImage4 = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSectionByEventSectionImage4", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Added events get tblMediaByEventImage set to this media and are started if this entity
        ''' is tracked. Removed events lose the link only if it still points here.
        ''' </summary>
        Private Sub FixuptblEventByEventImage(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEvent In e.NewItems
                    item.tblMediaByEventImage = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventByEventImage", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEvent In e.OldItems
                    ' This guard keeps an event that was already moved to another media from
                    ' having its new main-image link cleared.
                    If ReferenceEquals(item.tblMediaByEventImage, Me) Then
                        item.tblMediaByEventImage = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventByEventImage", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This applies the same add and remove fixups to tblMediaByPartner1Image. Changes are
        ''' recorded under "tblEventByPartner1Image" only while tracking is enabled.
        ''' </summary>
        Private Sub FixuptblEventByPartner1Image(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEvent In e.NewItems
                    item.tblMediaByPartner1Image = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventByPartner1Image", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEvent In e.OldItems
                    If ReferenceEquals(item.tblMediaByPartner1Image, Me) Then
                        item.tblMediaByPartner1Image = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventByPartner1Image", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This applies the same fixups to tblMediaByPartner2Image, with changes recorded under
        ''' "tblEventByPartner2Image".
        ''' </summary>
        Private Sub FixuptblEventByPartner2Image(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblEvent In e.NewItems
                    item.tblMediaByPartner2Image = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblEventByPartner2Image", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblEvent In e.OldItems
                    ' The second partner link is cleared only when it still names this media.
                    If ReferenceEquals(item.tblMediaByPartner2Image, Me) Then
                        item.tblMediaByPartner2Image = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblEventByPartner2Image", item)
                    End If
                Next
            End If
        End Sub
        
    End Class

End Namespace
