' An entity for an event-section record: a Guid key, a description, four narrative texts, an
' archive flag, and four optional image links to tblMedia. Every tracked setter records the old
' value in an ObjectChangeTracker, moves the state to Modified and raises PropertyChanged. Each
' image link exists twice, as a nullable Guid key and as a tblMedia reference. Setting a reference
' runs a fixup that keeps the media's back-collection, the key and the tracker's original values
' in step. Setting a key drops a reference whose MediaID no longer matches. Deserialization
' callbacks turn these side effects off while data is read, then turn tracking on.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable()> _
<DataContract(IsReference := True)> _
<KnownType(GetType(tblMedia))> _
Public Class tblEventSection
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Every new instance gets a fresh random key. Each string setter sees Nothing change to "", so
    ''' it records Nothing as the original value and calls OnPropertyChanged, which creates the
    ''' tracker on first access. The image assignments do nothing, because the fields already hold
    ''' Nothing and Object.Equals(Nothing, Nothing) is True.
    ''' </summary>
    Public Sub New()
        EventSection = System.Guid.NewGuid()
        EventSectionDsc = ""
        EventSectionNarrative1 = ""
        EventSectionNarrative2 = ""
        EventSectionNarrative3 = ""
        EventSectionNarrative4 = ""
        EventSectionImage1 = Nothing
        EventSectionImage2 = Nothing
        EventSectionImage3 = Nothing
        EventSectionImage4 = Nothing
    End Sub

#Region "Primitive Properties"

    <DataMember()> _
    Public Property EventSection() As System.Guid
        Get
            Return _eventSection
        End Get
        Set(ByVal value As System.Guid)
            ' The key may change only while tracking is off or the object is Added. For example,
            ' an object still Added may take a new Guid, but a tracked object in any other state
            ' throws.
            If (Not Object.Equals(_eventSection, value)) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New System.InvalidOperationException("The property 'EventSection' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' No original value is recorded for the key, unlike every other primitive property
                ' here.
                _eventSection = value
                OnPropertyChanged("EventSection")
            End If
        End Set
    End Property
    Private _eventSection As System.Guid

    <DataMember()> _
    Public Property EventSectionDsc() As String
        Get
            Return _eventSectionDsc
        End Get
        Set(ByVal value As String)
            ' Assigning the same text is a no-op: nothing is recorded and no state change occurs.
            ' Nothing and "" count as different values.
            If (Not Object.Equals(_eventSectionDsc, value)) Then
                ' The old value must be recorded before the field is overwritten, or the tracker
                ' would keep the new value as the original.
                ChangeTracker.RecordOriginalValue("EventSectionDsc", _eventSectionDsc)
                _eventSectionDsc = value
                OnPropertyChanged("EventSectionDsc")
            End If
        End Set
    End Property
    Private _eventSectionDsc As String

    <DataMember()> _
    Public Property EventSectionNarrative1() As String
        Get
            Return _eventSectionNarrative1
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(_eventSectionNarrative1, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionNarrative1", _eventSectionNarrative1)
                _eventSectionNarrative1 = value
                OnPropertyChanged("EventSectionNarrative1")
            End If
        End Set
    End Property
    Private _eventSectionNarrative1 As String

    <DataMember()> _
    Public Property EventSectionNarrative2() As String
        Get
            Return _eventSectionNarrative2
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(_eventSectionNarrative2, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionNarrative2", _eventSectionNarrative2)
                _eventSectionNarrative2 = value
                OnPropertyChanged("EventSectionNarrative2")
            End If
        End Set
    End Property
    Private _eventSectionNarrative2 As String

    <DataMember()> _
    Public Property EventSectionNarrative3() As String
        Get
            Return _eventSectionNarrative3
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(_eventSectionNarrative3, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionNarrative3", _eventSectionNarrative3)
                _eventSectionNarrative3 = value
                OnPropertyChanged("EventSectionNarrative3")
            End If
        End Set
    End Property
    Private _eventSectionNarrative3 As String

    <DataMember()> _
    Public Property EventSectionNarrative4() As String
        Get
            Return _eventSectionNarrative4
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(_eventSectionNarrative4, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionNarrative4", _eventSectionNarrative4)
                _eventSectionNarrative4 = value
                OnPropertyChanged("EventSectionNarrative4")
            End If
        End Set
    End Property
    Private _eventSectionNarrative4 As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            ' The Boolean is boxed, and Object.Equals compares the values, so assigning the
            ' current flag again changes nothing.
            If (Not Object.Equals(_archive, value)) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property EventSectionImage1() As System.Nullable(Of System.Guid)
        Get
            Return _eventSectionImage1
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Nullable values compare by content, so Nothing to Nothing or the same Guid twice
            ' skips all tracking.
            If (Not Object.Equals(_eventSectionImage1, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionImage1", _eventSectionImage1)
                ' While data is being read, the key and the reference can arrive in either order,
                ' so a mismatch here is expected and left alone.
                If (Not IsDeserializing) Then
                    ' For example, if the reference's MediaID is A and the key is set to B, the
                    ' reference is cleared. Its fixup detaches this object from the media and
                    ' re-enters this setter with Nothing. This setter then stores B, so the key
                    ' ends as B and the reference as Nothing.
                    If (Me.tblMediaByEventSectionImage1 IsNot Nothing AndAlso Not Object.Equals(Me.tblMediaByEventSectionImage1.MediaID, value)) Then
                        Me.tblMediaByEventSectionImage1 = Nothing
                    End If
                End If
                _eventSectionImage1 = value
                OnPropertyChanged("EventSectionImage1")
            End If
        End Set
    End Property
    Private _eventSectionImage1 As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property EventSectionImage2() As System.Nullable(Of System.Guid)
        Get
            Return _eventSectionImage2
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If (Not Object.Equals(_eventSectionImage2, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionImage2", _eventSectionImage2)
                If (Not IsDeserializing) Then
                    If (Me.tblMediaByEventSectionImage2 IsNot Nothing AndAlso Not Object.Equals(Me.tblMediaByEventSectionImage2.MediaID, value)) Then
                        Me.tblMediaByEventSectionImage2 = Nothing
                    End If
                End If
                _eventSectionImage2 = value
                OnPropertyChanged("EventSectionImage2")
            End If
        End Set
    End Property
    Private _eventSectionImage2 As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property EventSectionImage3() As System.Nullable(Of System.Guid)
        Get
            Return _eventSectionImage3
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If (Not Object.Equals(_eventSectionImage3, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionImage3", _eventSectionImage3)
                If (Not IsDeserializing) Then
                    If (Me.tblMediaByEventSectionImage3 IsNot Nothing AndAlso Not Object.Equals(Me.tblMediaByEventSectionImage3.MediaID, value)) Then
                        Me.tblMediaByEventSectionImage3 = Nothing
                    End If
                End If
                _eventSectionImage3 = value
                OnPropertyChanged("EventSectionImage3")
            End If
        End Set
    End Property
    Private _eventSectionImage3 As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property EventSectionImage4() As System.Nullable(Of System.Guid)
        Get
            Return _eventSectionImage4
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If (Not Object.Equals(_eventSectionImage4, value)) Then
                ChangeTracker.RecordOriginalValue("EventSectionImage4", _eventSectionImage4)
                If (Not IsDeserializing) Then
                    If (Me.tblMediaByEventSectionImage4 IsNot Nothing AndAlso Not Object.Equals(Me.tblMediaByEventSectionImage4.MediaID, value)) Then
                        Me.tblMediaByEventSectionImage4 = Nothing
                    End If
                End If
                _eventSectionImage4 = value
                OnPropertyChanged("EventSectionImage4")
            End If
        End Set
    End Property
    Private _eventSectionImage4 As System.Nullable(Of System.Guid)

#End Region

#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblMediaByEventSectionImage1() As tblMedia
        Get
            Return _tblMediaByEventSectionImage1
        End Get
        Set(ByVal value As tblMedia)
            ' The comparison is by reference, so a different tblMedia instance with the same
            ' MediaID still counts as a change.
            If (Not Object.ReferenceEquals(_tblMediaByEventSectionImage1, value)) Then
                ' The old reference is kept so the fixup can remove this object from the old
                ' media's collection. The field is assigned first because the fixup reads the new
                ' value through the property.
                Dim previousValue As tblMedia = Me._tblMediaByEventSectionImage1
                _tblMediaByEventSectionImage1 = value
                FixuptblMediaByEventSectionImage1(previousValue)
                ' This only raises the event. Any change to the state comes from the fixup's write
                ' to the key property.
                OnNavigationPropertyChanged("tblMediaByEventSectionImage1")
            End If
        End Set
    End Property
    Private _tblMediaByEventSectionImage1 As tblMedia

    <DataMember()> _
    Public Property tblMediaByEventSectionImage2() As tblMedia
        Get
            Return _tblMediaByEventSectionImage2
        End Get
        Set(ByVal value As tblMedia)
            If (Not Object.ReferenceEquals(_tblMediaByEventSectionImage2, value)) Then
                Dim previousValue As tblMedia = Me._tblMediaByEventSectionImage2
                _tblMediaByEventSectionImage2 = value
                FixuptblMediaByEventSectionImage2(previousValue)
                OnNavigationPropertyChanged("tblMediaByEventSectionImage2")
            End If
        End Set
    End Property
    Private _tblMediaByEventSectionImage2 As tblMedia

    <DataMember()> _
    Public Property tblMediaByEventSectionImage3() As tblMedia
        Get
            Return _tblMediaByEventSectionImage3
        End Get
        Set(ByVal value As tblMedia)
            If (Not Object.ReferenceEquals(_tblMediaByEventSectionImage3, value)) Then
                Dim previousValue As tblMedia = Me._tblMediaByEventSectionImage3
                _tblMediaByEventSectionImage3 = value
                FixuptblMediaByEventSectionImage3(previousValue)
                OnNavigationPropertyChanged("tblMediaByEventSectionImage3")
            End If
        End Set
    End Property
    Private _tblMediaByEventSectionImage3 As tblMedia

    <DataMember()> _
    Public Property tblMediaByEventSectionImage4() As tblMedia
        Get
            Return _tblMediaByEventSectionImage4
        End Get
        Set(ByVal value As tblMedia)
            If (Not Object.ReferenceEquals(_tblMediaByEventSectionImage4, value)) Then
                Dim previousValue As tblMedia = Me._tblMediaByEventSectionImage4
                _tblMediaByEventSectionImage4 = value
                FixuptblMediaByEventSectionImage4(previousValue)
                OnNavigationPropertyChanged("tblMediaByEventSectionImage4")
            End If
        End Set
    End Property
    Private _tblMediaByEventSectionImage4 As tblMedia

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' The state rule is: Added and Deleted are kept, and any other state becomes Modified. For
    ''' example, Unchanged becomes Modified, while a new Added object stays Added.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ((Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes notify listeners without touching the state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The getter never returns Nothing: it creates a tracker on demand and subscribes to its state
    ''' changes. All setters above depend on this.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler moves from the old tracker to the new one, so a replaced tracker can no
            ' longer clear this object's references. After assigning Nothing, the next read
            ' creates a fresh tracker.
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
    ''' NonSerialized affects only the Serializable formatter path. DataContractSerializer still
    ''' writes the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the state is about to become Deleted, all four references are cleared. Each one goes
    ''' through its fixup, which detaches this object from the media collections and sets the image
    ''' keys to Nothing.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Deserialization Methods"

    ''' <summary>
    ''' The flag is read by the image key setters and by every fixup, and only the deserialization
    ''' callbacks set it.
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

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' This runs before any member is read, so the property setters skip reference dropping and
        ' the fixups return at once.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' The flag is cleared before tracking is enabled, so later edits to the copy take the
        ' normal tracked path.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its setter, so back-collections, keys and original values are
    ''' all updated, not just the fields.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblMediaByEventSectionImage1 = Nothing
        Me.tblMediaByEventSectionImage2 = Nothing
        Me.tblMediaByEventSectionImage3 = Nothing
        Me.tblMediaByEventSectionImage4 = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' The steps are: detach from the previous media, attach to the new one, copy its key, and then
    ''' update the recorded original reference. skipKeys keeps the key when the reference becomes
    ''' Nothing. Every call in this file passes the default, False.
    ''' </summary>
    Private Sub FixuptblMediaByEventSectionImage1(ByVal previousValue As tblMedia, Optional skipKeys As Boolean = False)
        ' Wiring is skipped during deserialization because the serializer restores both sides of
        ' the link from the data.
        If IsDeserializing Then Return

        If previousValue IsNot Nothing Then
            ' The Contains checks keep the back-collection free of duplicates and avoid removing
            ' an absent item.
            If (previousValue.tblEventSectionByEventSectionImage1.Contains(Me)) Then
                previousValue.tblEventSectionByEventSectionImage1.Remove(Me)
            End If
        End If

        If Me.tblMediaByEventSectionImage1 IsNot Nothing Then
            If (Not Me.tblMediaByEventSectionImage1.tblEventSectionByEventSectionImage1.Contains(Me)) Then
                Me.tblMediaByEventSectionImage1.tblEventSectionByEventSectionImage1.Add(Me)
            End If

            ' The key setter is re-entered with the media's own MediaID, so its mismatch check
            ' does not clear the reference just set.
            Me.EventSectionImage1 = Me.tblMediaByEventSectionImage1.MediaID
        ElseIf Not skipKeys Then
            Me.EventSectionImage1 = Nothing
        End If

        ' If the reference returns to the value recorded as original, the entry is removed so no
        ' pending change remains. For example, after A to B to A, the second fixup finds A stored
        ' and current, and drops it. Otherwise the previous reference is recorded.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByEventSectionImage1") AndAlso ChangeTracker.OriginalValues("tblMediaByEventSectionImage1") Is Me.tblMediaByEventSectionImage1 Then
                ChangeTracker.OriginalValues.Remove("tblMediaByEventSectionImage1")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByEventSectionImage1", previousValue)
            End If
            ' A newly attached media object that is not yet tracked has tracking started, so its
            ' later edits are also recorded.
            If Me.tblMediaByEventSectionImage1 IsNot Nothing AndAlso Not Me.tblMediaByEventSectionImage1.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblMediaByEventSectionImage1.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the same fixup as for image 1, applied to the second image slot and its
    ''' back-collection.
    ''' </summary>
    Private Sub FixuptblMediaByEventSectionImage2(ByVal previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing Then Return

        If previousValue IsNot Nothing Then
            If (previousValue.tblEventSectionByEventSectionImage2.Contains(Me)) Then
                previousValue.tblEventSectionByEventSectionImage2.Remove(Me)
            End If
        End If

        If Me.tblMediaByEventSectionImage2 IsNot Nothing Then
            If (Not Me.tblMediaByEventSectionImage2.tblEventSectionByEventSectionImage2.Contains(Me)) Then
                Me.tblMediaByEventSectionImage2.tblEventSectionByEventSectionImage2.Add(Me)
            End If

            Me.EventSectionImage2 = Me.tblMediaByEventSectionImage2.MediaID
        ElseIf Not skipKeys Then
            Me.EventSectionImage2 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByEventSectionImage2") AndAlso ChangeTracker.OriginalValues("tblMediaByEventSectionImage2") Is Me.tblMediaByEventSectionImage2 Then
                ChangeTracker.OriginalValues.Remove("tblMediaByEventSectionImage2")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByEventSectionImage2", previousValue)
            End If
            If Me.tblMediaByEventSectionImage2 IsNot Nothing AndAlso Not Me.tblMediaByEventSectionImage2.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblMediaByEventSectionImage2.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the same fixup as for image 1, applied to the third image slot.
    ''' </summary>
    Private Sub FixuptblMediaByEventSectionImage3(ByVal previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing Then Return

        If previousValue IsNot Nothing Then
            If (previousValue.tblEventSectionByEventSectionImage3.Contains(Me)) Then
                previousValue.tblEventSectionByEventSectionImage3.Remove(Me)
            End If
        End If

        If Me.tblMediaByEventSectionImage3 IsNot Nothing Then
            If (Not Me.tblMediaByEventSectionImage3.tblEventSectionByEventSectionImage3.Contains(Me)) Then
                Me.tblMediaByEventSectionImage3.tblEventSectionByEventSectionImage3.Add(Me)
            End If

            Me.EventSectionImage3 = Me.tblMediaByEventSectionImage3.MediaID
        ElseIf Not skipKeys Then
            Me.EventSectionImage3 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByEventSectionImage3") AndAlso ChangeTracker.OriginalValues("tblMediaByEventSectionImage3") Is Me.tblMediaByEventSectionImage3 Then
                ChangeTracker.OriginalValues.Remove("tblMediaByEventSectionImage3")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByEventSectionImage3", previousValue)
            End If
            If Me.tblMediaByEventSectionImage3 IsNot Nothing AndAlso Not Me.tblMediaByEventSectionImage3.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblMediaByEventSectionImage3.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the same fixup as for image 1, applied to the fourth image slot.
    ''' </summary>
    Private Sub FixuptblMediaByEventSectionImage4(ByVal previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing Then Return

        If previousValue IsNot Nothing Then
            If (previousValue.tblEventSectionByEventSectionImage4.Contains(Me)) Then
                previousValue.tblEventSectionByEventSectionImage4.Remove(Me)
            End If
        End If

        If Me.tblMediaByEventSectionImage4 IsNot Nothing Then
            If (Not Me.tblMediaByEventSectionImage4.tblEventSectionByEventSectionImage4.Contains(Me)) Then
                Me.tblMediaByEventSectionImage4.tblEventSectionByEventSectionImage4.Add(Me)
            End If

            Me.EventSectionImage4 = Me.tblMediaByEventSectionImage4.MediaID
        ElseIf Not skipKeys Then
            Me.EventSectionImage4 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByEventSectionImage4") AndAlso ChangeTracker.OriginalValues("tblMediaByEventSectionImage4") Is Me.tblMediaByEventSectionImage4 Then
                ChangeTracker.OriginalValues.Remove("tblMediaByEventSectionImage4")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByEventSectionImage4", previousValue)
            End If
            If Me.tblMediaByEventSectionImage4 IsNot Nothing AndAlso Not Me.tblMediaByEventSectionImage4.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblMediaByEventSectionImage4.StartTracking()
            End If
        End If
    End Sub

#End Region

#Region "IRecordCard"
    ''' <summary>
    ''' The record card shows the description and is identified by the section's Guid key.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.EventSectionDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.EventSection
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' This string must match the key property's name, EventSection.
            Return "EventSection"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' The change goes through the Archive setter, so it is recorded and marks the object
        ' Modified.
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function
#End Region

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        ' The backing field is returned directly, which gives the same value as the EventSection
        ' property.
        Return _eventSection
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Event Section"
    End Function

    ''' <summary>
    ''' A new list is built on each call. It names the nine tracked primitive properties plus
    ''' Archive, but leaves out the key and the four navigation references.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim DataboundProperties As New List(Of String)

        DataboundProperties.Add("EventSectionDsc")
        DataboundProperties.Add("EventSectionNarrative1")
        DataboundProperties.Add("EventSectionNarrative2")
        DataboundProperties.Add("EventSectionNarrative3")
        DataboundProperties.Add("EventSectionNarrative4")
        DataboundProperties.Add("Archive")
        DataboundProperties.Add("EventSectionImage1")
        DataboundProperties.Add("EventSectionImage2")
        DataboundProperties.Add("EventSectionImage3")
        DataboundProperties.Add("EventSectionImage4")

        Return DataboundProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The match ignores case. For example, "EventSectionImage3" lowers to "eventsectionimage3"
        ' and returns tblMedia, while "Archive" falls through to Nothing. A Nothing argument
        ' throws NullReferenceException at ToLower.
        Select Case ForeignKeyPropertyName.ToLower
            Case "eventsectionimage1"
                Return GetType(tblMedia)
            Case "eventsectionimage2"
                Return GetType(tblMedia)
            Case "eventsectionimage3"
                Return GetType(tblMedia)
            Case "eventsectionimage4"
                Return GetType(tblMedia)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblEventSectionByEventSectionImage1"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim myType As System.Type = Entity.GetType

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim myType As System.Type = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' The copy is made by a DataContract round trip, so it includes everything reachable through
    ''' DataMember members: the tracker and any referenced tblMedia. IsReference keeps shared
    ''' instances shared within the copy. The copy keeps the same key, and OnDeserializedMethod
    ''' enables tracking on it.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim MySerializer = New DataContractSerializer(GetType(tblEventSection))
        Using MyMemoryStream As New System.IO.MemoryStream()
            MySerializer.WriteObject(MyMemoryStream, Me)
            ' The stream is rewound so ReadObject starts at the written data instead of at its
            ' end.
            MyMemoryStream.Position = 0
            Return DirectCast(MySerializer.ReadObject(MyMemoryStream), tblEventSection)
        End Using
    End Function
End Class
End Namespace
