' Models a cash record keyed by a Guid, with a name, an archive flag and two child collections of
' paid and received entries, as a self-tracking entity. Scalar setters record the old value in the
' ObjectChangeTracker and mark the record Modified unless it is Added or Deleted. Changes to
' either collection run a fixup handler that sets each child's back-reference and logs the
' addition or removal. Generic record-card and change-tracking code reach the key, description,
' archive flag, child collections and a cloning routine through the two interfaces. During
' deserialization fixup is suppressed, and once it finishes tracking is switched on, so a
' deserialized copy starts out tracked.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference keeps object identity in the serialized graph, so an object reached twice, such
    ''' as this record through a child's back-reference, is written once instead of being repeated.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(Tortenix.DataObject.Models.tblCashPaid))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblCashReceived))>
    Public Class tblCash
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged
    
        ''' <summary>
        ''' Every new instance gets a fresh key, and the name starts empty rather than Nothing. The
        ''' key is assigned through the Cash setter before tracking is enabled, so the key guard
        ''' there does not throw.
        ''' </summary>
        Public Sub New()
            Me.Cash = System.Guid.NewGuid
            Me.CashName = String.Empty
        End Sub
    
        #Region "IRecord Implementation"
    
        ''' <summary>
        ''' Record-card lists show the cash name as the record's description.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return CashName
            End Get
        End Property
    
        Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.Cash
            End Get
        End Property
    
        ''' <summary>
        ''' Names the key column, matching the Cash property that RecordCardID returns.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Cash"
            End Get
        End Property
    
        ''' <summary>
        ''' Goes through the Archive property setter, so the old flag is recorded as an original
        ''' value and the change raises PropertyChanged like any edit.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
    
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function
    
        ''' <summary>
        ''' If the resulting state change reaches ObjectStateChanging with Deleted,
        ''' HandleObjectStateChanging empties both child collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub
    
        ''' <summary>
        ''' Reads the backing field, so it returns the same Guid as Cash and RecordCardID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._cash
        End Function
    
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Cash"
        End Function
    
        ''' <summary>
        ''' Only the name and archive flag are listed; the key and both child collections are left
        ''' out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)
    
            DataboundProperties.Add("CashName")
            DataboundProperties.Add("Archive")
    
            Return DataboundProperties
        End Function
    
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropertyName As String = ForeignKeyPropertyName.ToLower
    
            Return Nothing
        End Function
    
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return String.Empty
        End Function
    
        ''' <summary>
        ''' The runtime type must equal a child type exactly, because Is compares Type objects
        ''' rather than testing assignability. Any other type returns False and nothing is added.
        ''' Adding triggers the collection's fixup handler, which sets the child's back-reference.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim Type As System.Type = Entity.GetType
    
            If Type Is GetType(Tortenix.DataObject.Models.tblCashPaid) Then
                Me.tblCashPaids.Add(CType(Entity, Tortenix.DataObject.Models.tblCashPaid))
                Return True
            ElseIf Type Is GetType(Tortenix.DataObject.Models.tblCashReceived) Then
                Me.tblCashReceiveds.Add(CType(Entity, Tortenix.DataObject.Models.tblCashReceived))
                Return True
            End If
    
            Return False
        End Function
    
        ''' <summary>
        ''' Returns True for either child type even when the entity was not in the collection,
        ''' because the result of Remove is not checked. A removal that does happen runs the fixup
        ''' handler for that collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim Type As System.Type = Entity.GetType
    
            If Type Is GetType(Tortenix.DataObject.Models.tblCashPaid) Then
                Me.tblCashPaids.Remove(CType(Entity, Tortenix.DataObject.Models.tblCashPaid))
                Return True
            ElseIf Type Is GetType(Tortenix.DataObject.Models.tblCashReceived) Then
                Me.tblCashReceiveds.Remove(CType(Entity, Tortenix.DataObject.Models.tblCashReceived))
                Return True
            End If
    
            Return False
        End Function
    
        ''' <summary>
        ''' Produces a deep copy by writing this object graph to memory and reading it back, so
        ''' child collections come along. Because ChangeTracker is a data member, the copy carries
        ''' the tracker's contents, and its OnDeserialized hook turns tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Serializer As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblCash))
    
            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream
                Serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(Serializer.ReadObject(ms), Tortenix.DataObject.Models.tblCash)
            End Using
        End Function
    
        #End Region
        
    
        <DataMember()>
        Public Property Cash() As System.Guid
            Get
                Return Me._cash
            End Get
            Set
                ' Object.Equals compares the boxed Guids by value, so assigning the same key again
                ' changes nothing and raises no event.
                If Not Object.Equals(Me._cash, Value) Then
                    ' The key may change only when tracking is off or the record is still Added,
                    ' because a persisted record is identified by this value.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Cash' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._cash = Value
                    OnPropertyChanged("Cash")
                End If
            End Set
        End Property
        Private _cash As System.Guid
        <DataMember()>
        Public Property [CashName]() As String
            Get
                Return Me._cashName
            End Get
            Set
                If Not Object.Equals(Me._cashName, Value) Then
                    ' The original value is captured before the field is overwritten; reversing
                    ' these steps would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("CashName", Me._cashName)
                    Me._cashName = Value
                    OnPropertyChanged("CashName")
                End If
            End Set
        End Property
        Private _cashName As String
        <DataMember()>
        Public Property [Archive]() As Boolean
            Get
                Return Me._archive
            End Get
            Set
                If Not Object.Equals(Me._archive, Value) Then
                    ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                    Me._archive = Value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean
    
        ''' <summary>
        ''' Several behaviours rest on this pair. The getter creates the collection on first access
        ''' and attaches fixup, so it never returns Nothing. The setter is usable only while
        ''' tracking is off, for example while the serializer populates the object. It moves the
        ''' fixup handler from the old collection to the new one, so only the current collection
        ''' drives back-references. It raises a navigation change, which does not alter the entity
        ''' state.
        ''' </summary>
        <DataMember()>
        Public Property tblCashPaids() As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashPaid)
            Get
                If Me._tblCashPaids Is Nothing Then
                    Me._tblCashPaids = New Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashPaid)()
                    AddHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                End If
                Return Me._tblCashPaids
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCashPaids, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If Not (Me._tblCashPaids Is Nothing) Then
                        RemoveHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                    End If
                    Me._tblCashPaids = value
                    If Not (Me._tblCashPaids Is Nothing) Then
                        AddHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                    End If
                    Me.OnNavigationPropertyChanged("tblCashPaids")
                End If
            End Set
        End Property
        Private _tblCashPaids As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashPaid)
    
        ''' <summary>
        ''' Mirrors tblCashPaids for received entries: lazy creation with fixup attached, and
        ''' replacement only while tracking is off.
        ''' </summary>
        <DataMember()>
        Public Property tblCashReceiveds() As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashReceived)
            Get
                If Me._tblCashReceiveds Is Nothing Then
                    Me._tblCashReceiveds = New Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashReceived)()
                    AddHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                End If
                Return Me._tblCashReceiveds
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCashReceiveds, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If Not (Me._tblCashReceiveds Is Nothing) Then
                        RemoveHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                    End If
                    Me._tblCashReceiveds = value
                    If Not (Me._tblCashReceiveds Is Nothing) Then
                        AddHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                    End If
                    Me.OnNavigationPropertyChanged("tblCashReceiveds")
                End If
            End Set
        End Property
        Private _tblCashReceiveds As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblCashReceived)
    
        ''' <summary>
        ''' An Added record stays Added after edits and a Deleted record stays Deleted; any other
        ''' state becomes Modified before PropertyChanged is raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Unlike scalar edits, replacing a collection leaves the state alone; membership changes
        ''' are recorded item by item in the fixup handlers instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Declared Private, so listeners can subscribe only through an INotifyPropertyChanged
        ''' reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
        #Region "ChangeTracking"
        
        ''' <summary>
        ''' Created lazily like the collections; the setter moves the ObjectStateChanging handler to
        ''' the new tracker so that only the current tracker drives the delete cleanup.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
                Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging,
                               AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging,
                               AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging,
                               AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' NonSerialized applies to formatters that honour Serializable; the DataContract
        ''' serializer reaches the tracker through the ChangeTracker property instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
    
        ''' <summary>
        ''' Only a move to Deleted triggers cleanup, so the record is detached from its paid and
        ''' received entries before it is removed.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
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
    
        ''' <summary>
        ''' Raising this flag makes both fixup handlers return at once, so items the serializer
        ''' places into the collections keep their deserialized back-references and are not logged
        ''' as new additions.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub
    
        ''' <summary>
        ''' Tracking is enabled only after the whole object is populated, so filling fields during
        ''' deserialization records no original values.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
    
        ''' <summary>
        ''' Clearing raises CollectionChanged, which runs the fixup handlers for whatever items the
        ''' event reports.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblCashPaids.Clear()
            Me.tblCashReceiveds.Clear()
        End Sub
    
        ''' <summary>
        ''' Keeps both sides of the relationship consistent: added entries point back here, removed
        ''' entries are detached. With tracking on, it also records each change for this collection.
        ''' </summary>
        Private Sub FixuptblCashPaids(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return
            End If
    
            If (e.NewItems IsNot Nothing) Then
                For Each item In e.NewItems
                    Dim EntityItem As Tortenix.DataObject.Models.tblCashPaid = CType(item, Tortenix.DataObject.Models.tblCashPaid)
                    EntityItem.tblCash = Me
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        ' A child added to a tracked record starts tracking too, so its later
                        ' edits are captured along with the parent's.
                        If (Not EntityItem.ChangeTracker.ChangeTrackingEnabled) Then
                            EntityItem.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCashPaids", EntityItem)
                    End If
                Next
            End If
    
            If (e.OldItems IsNot Nothing) Then
                For Each item In e.OldItems
                    Dim EntityItem As Tortenix.DataObject.Models.tblCashPaid = CType(item, Tortenix.DataObject.Models.tblCashPaid)
                    ' The back-reference is cleared only if it still points here. When a paid
                    ' entry moves from cash A to cash B and is added to B first, its tblCash is
                    ' already B when A removes it, so B's link survives.
                    If (ReferenceEquals(EntityItem.tblCash, Me)) Then
                        EntityItem.tblCash = Nothing
                    End If
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCashPaids", EntityItem)
                    End If
                Next
            End If
        End Sub
    
        ''' <summary>
        ''' Same fixup as FixuptblCashPaids, applied to received entries and recorded under
        ''' tblCashReceiveds.
        ''' </summary>
        Private Sub FixuptblCashReceiveds(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If (IsDeserializing) Then
                Return
            End If
    
            If (e.NewItems IsNot Nothing) Then
                For Each item In e.NewItems
                    Dim EntityItem As Tortenix.DataObject.Models.tblCashReceived = CType(item, Tortenix.DataObject.Models.tblCashReceived)
                    EntityItem.tblCash = Me
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not EntityItem.ChangeTracker.ChangeTrackingEnabled) Then
                            EntityItem.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCashReceiveds", EntityItem)
                    End If
                Next
            End If
    
            If (e.OldItems IsNot Nothing) Then
                For Each item In e.OldItems
                    Dim EntityItem As Tortenix.DataObject.Models.tblCashReceived = CType(item, Tortenix.DataObject.Models.tblCashReceived)
                    ' As with paid entries, a child already reassigned to another cash record
                    ' keeps its new back-reference.
                    If (ReferenceEquals(EntityItem.tblCash, Me)) Then
                        EntityItem.tblCash = Nothing
                    End If
                    If (ChangeTracker.ChangeTrackingEnabled) Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCashReceiveds", EntityItem)
                    End If
                Next
            End If
        End Sub
        #End Region
    End Class
End Namespace
