' A serializable prospectus entity holding a description, an archive flag and three child
' collections, with its edits recorded in an ObjectChangeTracker. Each scalar setter records the
' old value in the tracker, then calls OnPropertyChanged, which moves the tracker to Modified
' unless it is Added or Deleted. Collection getters create their collections lazily and attach
' fixup handlers that point each child back at this object and log additions and removals while
' tracking is enabled. During deserialization the fixups are skipped through IsDeserializing, and
' tracking is switched on once it ends. A tracker change to Deleted empties all three collections.
Option Explicit On

Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference:=True lets the serializer write each shared object once and keep references,
    ''' which the graph needs because every child points back to this parent; the KnownType entries
    ''' cover the three element types held in the collections.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblLiveProspectusActivity))> _
    <KnownType(GetType(tblCentre))> _
    <KnownType(GetType(tblSchool))> _
    Public Class tblLiveProspectu
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The key is assigned before StartTracking because the ProspectusID setter throws when
        ''' tracking is enabled and the state is not Added.
        ''' </summary>
        Public Sub New()
            ProspectusID = Guid.NewGuid()
        
            ' Starting from an empty description means a freshly built record returns a string
            ' rather than Nothing from RecordCardDsc.
            Me.ProspectusDsc = ""
        
            Me.StartTracking()
        End Sub
    
    
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.ProspectusDsc
            End Get
    
        End Property
    
        Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.ProspectusID
            End Get
        End Property
        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Prospectus"
            End Get
        End Property
    
        ''' <summary>
        ''' Goes through the Archive property rather than the field, so the old value is recorded
        ''' and PropertyChanged is raised.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function
    
        ''' <summary>
        ''' Besides MarkAllAsDeleted, any tracker change to Deleted also runs
        ''' HandleObjectStateChanging, which empties the child collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAllAsDeleted()
        End Sub
    
        ''' <summary>
        ''' Reads the backing field directly, so it returns the same Guid as ProspectusID.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _prospectusID
        End Function
    
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Live Prospectu"
        End Function
        ''' <summary>
        ''' Only the two editable scalar columns are listed; the key and the three collections are
        ''' left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ReturnList As New List(Of String)
            ReturnList.Add("ProspectusDsc")
            ReturnList.Add("Archive")
            Return ReturnList
        End Function
    
        ''' <summary>
        ''' No case matches, so every name yields Nothing; a Nothing argument throws at ToLower
        ''' before the Select is reached.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim tmp As String = ForeignKeyPropertyName.ToLower
            Select Case tmp
                Case Else
                    Return Nothing
            End Select
        End Function
        Public Function PluralEntityName() As String _
    Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function
        ''' <summary>
        ''' The test uses Is on the exact runtime type, so a subclass of any of the three types
        ''' falls through to False. Adding raises CollectionChanged, and the matching fixup handler
        ''' then sets the child's back-reference. A Nothing entity throws at GetType.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim tmp As Type = Entity.GetType
            If (tmp Is GetType(Tortenix.DataObject.Models.tblLiveProspectusActivity)) Then
                Me.tblLiveProspectusActivities.Add(DirectCast(Entity, tblLiveProspectusActivity))
                Return True
            ElseIf (tmp Is GetType(Tortenix.DataObject.Models.tblCentre)) Then
                Me.tblCentres.Add(DirectCast(Entity, tblCentre))
                Return True
            ElseIf (tmp Is GetType(Tortenix.DataObject.Models.tblSchool)) Then
                Me.tblSchools.Add(DirectCast(Entity, tblSchool))
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The result of Remove is discarded, so True means only that the type matched, not that
        ''' the item was in the collection; the fixup handler clears the back-reference for items
        ''' actually removed.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim tmp As Type = Entity.GetType
            If (tmp Is GetType(Tortenix.DataObject.Models.tblLiveProspectusActivity)) Then
                Me.tblLiveProspectusActivities.Remove(DirectCast(Entity, tblLiveProspectusActivity))
                Return True
            ElseIf (tmp Is GetType(Tortenix.DataObject.Models.tblCentre)) Then
                Me.tblCentres.Remove(DirectCast(Entity, tblCentre))
                Return True
            ElseIf (tmp Is GetType(Tortenix.DataObject.Models.tblSchool)) Then
                Me.tblSchools.Remove(DirectCast(Entity, tblSchool))
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Deep copy by a DataContract round trip: only DataMember members are copied, shared
        ''' children stay shared inside the copy, and OnDeserializedMethod switches tracking on for
        ''' the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcsSerialize As New Runtime.Serialization.DataContractSerializer(GetType(tblLiveProspectu))
            Using msMemoryStream As New IO.MemoryStream()
                dcsSerialize.WriteObject(msMemoryStream, Me)
                ' The stream is rewound after writing; ReadObject would otherwise start at the end
                ' and find no data.
                msMemoryStream.Position = 0
                Return DirectCast(dcsSerialize.ReadObject(msMemoryStream), tblLiveProspectu)
            End Using
        End Function
        ''' <summary>
        ''' The key may change only while tracking is off or the state is Added; for example, with
        ''' tracking on and state Modified, assigning a new Guid throws. Unlike the other scalars,
        ''' no original value is recorded.
        ''' </summary>
        <DataMember()> _
        Public Property ProspectusID() As Global.System.Guid
            Get
                Return Me._prospectusID
            End Get
            Set(value As Global.System.Guid)
                ' Assigning the current value is a no-op, so no state change and no event.
                If (Not Object.Equals(Me._prospectusID, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ProspectusID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._prospectusID = value
                    Me.OnPropertyChanged("ProspectusID")
                End If
            End Set
        End Property
        Private _prospectusID As Global.System.Guid
    
        <DataMember()> _
        Public Property ProspectusDsc() As Global.System.String
            Get
                Return Me._prospectusDsc
            End Get
            Set(value As Global.System.String)
                If (Not Object.Equals(Me._prospectusDsc, value)) Then
                    ' The old value is recorded before the field is overwritten; for example,
                    ' changing "A" to "B" hands "A" to the tracker.
                    Me.ChangeTracker.RecordOriginalValue("ProspectusDsc", Me._prospectusDsc)
                    Me._prospectusDsc = value
                    Me.OnPropertyChanged("ProspectusDsc")
                End If
            End Set
        End Property
        Private _prospectusDsc As Global.System.String
    
        <DataMember()> _
        Public Property Archive() As Global.System.Boolean
            Get
                Return Me._archive
            End Get
            Set(value As Global.System.Boolean)
                ' Comparing through Object.Equals boxes both Booleans, so only a real flip records
                ' and notifies.
                If (Not Object.Equals(Me._archive, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                    Me._archive = value
                    Me.OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Global.System.Boolean
    
        ''' <summary>
        ''' The getter never returns Nothing: the first read creates an empty collection and
        ''' attaches its fixup handler at the same time.
        ''' </summary>
        <DataMember()> _
        Public Property tblLiveProspectusActivities() As TrackableCollection(Of tblLiveProspectusActivity)
            Get
                If (Me._tblLiveProspectusActivities Is Nothing) Then
                    Me._tblLiveProspectusActivities = New TrackableCollection(Of tblLiveProspectusActivity)()
                    AddHandler Me._tblLiveProspectusActivities.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblLiveProspectusActivities)
                End If
                Return Me._tblLiveProspectusActivities
            End Get
            Set(value As TrackableCollection(Of tblLiveProspectusActivity))
                ' Replacing the collection is allowed only with tracking off. The handler moves
                ' from the old collection to the new one, so later edits to the old instance no
                ' longer fix up children or reach the tracker.
                If (Not Object.ReferenceEquals(Me._tblLiveProspectusActivities, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not Me._tblLiveProspectusActivities Is Nothing) Then
                        RemoveHandler Me._tblLiveProspectusActivities.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblLiveProspectusActivities)
                    End If
                    Me._tblLiveProspectusActivities = value
                    If (Not Me._tblLiveProspectusActivities Is Nothing) Then
                        AddHandler Me._tblLiveProspectusActivities.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblLiveProspectusActivities)
                    End If
                    Me.OnNavigationPropertyChanged("tblLiveProspectusActivities")
                End If
            End Set
        End Property
        Private _tblLiveProspectusActivities As TrackableCollection(Of tblLiveProspectusActivity)
    
        ''' <summary>
        ''' Same lazy-create and swap rules as tblLiveProspectusActivities, wired to
        ''' FixuptblCentres.
        ''' </summary>
        <DataMember()> _
        Public Property tblCentres() As TrackableCollection(Of tblCentre)
            Get
                If (Me._tblCentres Is Nothing) Then
                    Me._tblCentres = New TrackableCollection(Of tblCentre)()
                    AddHandler Me._tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblCentres)
                End If
                Return Me._tblCentres
            End Get
            Set(value As TrackableCollection(Of tblCentre))
                If (Not Object.ReferenceEquals(Me._tblCentres, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not Me._tblCentres Is Nothing) Then
                        RemoveHandler Me._tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblCentres)
                    End If
                    Me._tblCentres = value
                    If (Not Me._tblCentres Is Nothing) Then
                        AddHandler Me._tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblCentres)
                    End If
                    Me.OnNavigationPropertyChanged("tblCentres")
                End If
            End Set
        End Property
        Private _tblCentres As TrackableCollection(Of tblCentre)
    
        ''' <summary>
        ''' Same pattern again, wired to FixuptblSchools.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchools() As TrackableCollection(Of tblSchool)
            Get
                If (Me._tblSchools Is Nothing) Then
                    Me._tblSchools = New TrackableCollection(Of tblSchool)()
                    AddHandler Me._tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblSchools)
                End If
                Return Me._tblSchools
            End Get
            Set(value As TrackableCollection(Of tblSchool))
                If (Not Object.ReferenceEquals(Me._tblSchools, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not Me._tblSchools Is Nothing) Then
                        RemoveHandler Me._tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblSchools)
                    End If
                    Me._tblSchools = value
                    If (Not Me._tblSchools Is Nothing) Then
                        AddHandler Me._tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblSchools)
                    End If
                    Me.OnNavigationPropertyChanged("tblSchools")
                End If
            End Set
        End Property
        Private _tblSchools As TrackableCollection(Of tblSchool)
    
        ''' <summary>
        ''' State rule: Added stays Added and Deleted stays Deleted; any other state becomes
        ''' Modified before the event is raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Replacing a navigation collection raises the event without touching the tracker state;
        ''' membership changes are logged by the fixup handlers instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' The event is private, so listeners can subscribe only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' NonSerialized keeps the field out of formatter-based serialization; the DataContract
        ''' path carries the tracker through the ChangeTracker property instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
    
        ''' <summary>
        ''' The getter creates a tracker on first use, and the setter moves the state-changing
        ''' subscription, so only the current tracker drives HandleObjectStateChanging. After
        ''' setting Nothing, the next read creates a fresh tracker.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (Me._changeTracker Is Nothing) Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If (Not Me._changeTracker Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Me._changeTracker = value
                If (Not Me._changeTracker Is Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Clearing raises removal events, so each fixup handler detaches the children and, with
        ''' tracking on, records their removal.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub
    
        ''' <summary>
        ''' True only between the two serializer callbacks; the fixup handlers read it to do nothing
        ''' while the graph is rebuilt.
        ''' </summary>
        Private _isDeserializing As Boolean
    
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property
    
        ''' <summary>
        ''' Runs before members are read, so collections filled by the serializer do not reassign
        ''' back-references or record additions the serialized graph already holds.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub
    
        ''' <summary>
        ''' Runs after all members are set; tracking is turned on only then, because the collection
        ''' setters throw while it is enabled.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
    
        ''' <summary>
        ''' Goes through the getters, so a collection that was never created is first created empty
        ''' and then cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblLiveProspectusActivities.Clear()
            Me.tblCentres.Clear()
            Me.tblSchools.Clear()
        End Sub
    
        ''' <summary>
        ''' New items always get their back-reference set, even with tracking off; with tracking on,
        ''' an untracked child starts tracking and the addition is logged. Removed items lose their
        ''' back-reference only if it still points here: a school moved to another prospectus keeps
        ''' its new parent when its old parent drops it.
        ''' </summary>
        Private Sub FixuptblLiveProspectusActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (Not e.NewItems Is Nothing) Then
                For Each item As tblLiveProspectusActivity In e.NewItems
                    item.tblLiveProspectu = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not (item.ChangeTracker.ChangeTrackingEnabled)) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If
            If (Not e.OldItems Is Nothing) Then
                For Each item As tblLiveProspectusActivity In e.OldItems
                    If (ReferenceEquals(item.tblLiveProspectu, Me)) Then
                        item.tblLiveProspectu = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivities", item)
                    End If
                Next
            End If
        End Sub
    
        ''' <summary>
        ''' Same fixup rules as for the activities collection, applied to centres and logged under
        ''' "tblCentres".
        ''' </summary>
        Private Sub FixuptblCentres(sender As Object, e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (Not e.NewItems Is Nothing) Then
                For Each item As tblCentre In e.NewItems
                    item.tblLiveProspectu = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not (item.ChangeTracker.ChangeTrackingEnabled)) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
            If (Not e.OldItems Is Nothing) Then
                For Each item As tblCentre In e.OldItems
                    If (ReferenceEquals(item.tblLiveProspectu, Me)) Then
                        item.tblLiveProspectu = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
        End Sub
    
        ''' <summary>
        ''' Same fixup rules again for schools, logged under "tblSchools".
        ''' </summary>
        Private Sub FixuptblSchools(sender As Object, e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (Not e.NewItems Is Nothing) Then
                For Each item As tblSchool In e.NewItems
                    item.tblLiveProspectu = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not (item.ChangeTracker.ChangeTrackingEnabled)) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
            If (Not e.OldItems Is Nothing) Then
                For Each item As tblSchool In e.OldItems
                    If (ReferenceEquals(item.tblLiveProspectu, Me)) Then
                        item.tblLiveProspectu = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
        End Sub
    End Class
End Namespace
