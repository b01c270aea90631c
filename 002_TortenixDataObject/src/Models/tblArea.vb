' Defines an area record as a self-tracking entity that can be serialized with
' DataContractSerializer, and it is compiled only when the NoDBContext symbol is not defined. The
' key Area and the scalar fields AreaDsc and Archive go through setters that check or record state
' on a shared ObjectChangeTracker and raise PropertyChanged. Four child collections (centres,
' groups, schools, teachers) are created on first access and wired to fixup handlers. Those
' handlers point each child's tblArea back at this area and report additions and removals to the
' tracker while tracking is on. During deserialization the handlers stand aside, and tracking is
' switched on afterwards.
#If Not NoDBContext Then
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime.Serialization
Namespace Models
''' <summary>
''' IsReference:=True makes the serializer keep object identity, so the child-to-parent
''' back-references set by the fixup handlers are written as references rather than nesting without
''' end; the KnownType entries let the child types in the collections be read back.
''' </summary>
<SerializableAttribute(), 
 DataContractAttribute(IsReference:=True), 
 KnownTypeAttribute(GetType(tblCentre)), 
 KnownTypeAttribute(GetType(tblGroup)), 
 KnownTypeAttribute(GetType(tblSchool)), 
 KnownTypeAttribute(GetType(tblTeacher))> _
Public Class tblArea
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' The new Guid goes through the Area setter, which reads ChangeTracker and so creates the
    ''' tracker lazily; AreaDsc starts as an empty string rather than Nothing.
    ''' </summary>
    Public Sub New()
        Area = Guid.NewGuid()
        AreaDsc = ""
    End Sub

    ''' <summary>
    ''' The RecordCard members map onto AreaDsc and Area, so generic record-card code can show and
    ''' key an area without knowing its type.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return AreaDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Area
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' This literal must match the key property's name, because it is handed out as the
            ' column name.
            Return "Area"
        End Get
    End Property

    ''' <summary>
    '''  Set the archive flag for this record card record.
    ''' </summary>
    ''' <param name="Archive">The archive flag</param>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Me is needed because the parameter shadows the property; going through the setter
        ' records the original value and updates the tracker state.
        Me.Archive = Archive
    End Sub
    ''' <summary>
    '''  Get the archive flag for this record card record.
    ''' </summary>
    ''' <returns>The archive flag.</returns>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function
    ''' <summary>
    ''' Mark this record card as deleted.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ' Deletion is delegated to MarkAsDeleted; if that moves the tracker to Deleted,
        ' HandleObjectStateChanging clears the child collections.
        Call Me.MarkAsDeleted()
    End Sub
    ''' <summary>
    ''' Return the record card unique identifier. 
    ''' May be the primary key for single column primary keys 
    ''' or a hash for multiple column primary keys. 
    ''' </summary>
    ''' <returns>The record card unique identifier</returns>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' The key is a single Guid column, so the backing field is returned directly and no hash
        ' is built.
        Return _area
    End Function
    ''' <summary>
    ''' Get the physical value of the record key of the RecordCard 
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Area"
    End Function
    ''' <summary>
    ''' Enumerate the list of fields that are significant to the 
    ''' thumb print
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' Only the editable scalars are listed; the key Area and the child collections are left
        ' out of the thumb print.
        Dim DataboundProperties = New List(Of String)
        DataboundProperties.Add("AreaDsc")
        DataboundProperties.Add("Archive")
        Return DataboundProperties
    End Function
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The table has no foreign keys of its own, so every name falls through to Case Else and
        ' yields Nothing; a Nothing argument would throw on ToLower.
        Select Case ForeignKeyPropertyName.ToLower


            Case Else
                Return Nothing
        End Select
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblAreas"
    End Function
    ''' <summary>
    ''' Add an entity to the correct collection
    ''' </summary>
    ''' <param name="Entity"></param>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Select Case on a Type compares for exact equality, so an instance of a class derived
        ' from tblCentre would fall to Case Else and return False.
        Select Case Entity.GetType
            Case GetType(tblCentre)
                tblCentres.Add(Entity)
                Return True
            Case GetType(tblGroup)
                tblGroups.Add(Entity)
                Return True
            Case GetType(tblSchool)
                tblSchools.Add(Entity)
                Return True
            Case GetType(tblTeacher)
                tblTeachers.Add(Entity)
                Return True
            Case Else
                'Unknown entity type
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Remove an entity from the correct collection
    ''' </summary>
    ''' <param name="Entity"></param>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' True is returned for a known type even if the entity was not in the collection, because
        ' the result of Remove is ignored.
        Select Case Entity.GetType
            Case GetType(tblCentre)
                tblCentres.Remove(Entity)
                Return True
            Case GetType(tblGroup)
                tblGroups.Remove(Entity)
                Return True
            Case GetType(tblSchool)
                tblSchools.Remove(Entity)
                Return True
            Case GetType(tblTeacher)
                tblTeachers.Remove(Entity)
                Return True
            Case Else
                'Unknown entity type
                Return False
        End Select
    End Function
 
    ''' <summary>
    ''' Clone this record card
    ''' uses the datacontractserializer
    '''  </summary>
    ''' <returns>A copy of the record card</returns>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The clone is a full serialize and deserialize round trip, so every data member is
        ' copied, including the key, the tracker and the child collections, and reference identity
        ' is kept within the copy.
        Dim Serializer = New DataContractSerializer(GetType(tblArea))

        Using ms As Stream = New MemoryStream()
            Serializer.WriteObject(ms, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find nothing.
            ms.Position = 0
            Dim Entity As tblArea = CType(Serializer.ReadObject(ms), tblArea)
            Return Entity
        End Using

    End Function

    ''' <summary>
    ''' This is the backing store for the primary key and is also what EntityKey returns.
    ''' </summary>
    Private _area As Guid


    <DataMemberAttribute()>
    Public Property Area As Guid
        Get
            Return _area
        End Get
        Set(ByVal value As Guid)
            ' Assigning the same Guid is a no-op, so it neither throws nor raises PropertyChanged.
            If Not Object.Equals(_area, value) Then
                ' The key may change only while tracking is off or the object is Added; for
                ' example, with tracking on and the state Modified, any new Guid throws before the
                ' field is touched.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Area' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _area = value
                OnPropertyChanged("Area")
            End If
        End Set
    End Property


    Private _areaDsc As String


    <DataMemberAttribute()>
    Public Property AreaDsc As String
        Get
            Return _areaDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_areaDsc, value) Then
                ' The old value is recorded before it is overwritten, so the tracker keeps the
                ' value from before the edit; String equality is by value, so reassigning
                ' identical text changes neither the state nor the record.
                ChangeTracker.RecordOriginalValue("AreaDsc", _areaDsc)
                _areaDsc = value
                OnPropertyChanged("AreaDsc")
            End If
        End Set
    End Property


    Private _archive As Boolean


    <DataMemberAttribute()>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ' The Archive setter follows the same record-then-assign order as AreaDsc;
                ' SetArchive and GetArchive reach this property.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property


    Private _tblCentres As TrackableCollection(Of tblCentre)


    <DataMemberAttribute()>
    Public Property tblCentres As TrackableCollection(Of tblCentre)
        Get
            ' Lazy creation hooks up the fixup handler, so items added to a collection that was
            ' never assigned still get their back-reference.
            If _tblCentres Is Nothing Then
                _tblCentres = New TrackableCollection(Of tblCentre)
                AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
            End If
            Return _tblCentres

        End Get
        Set(value As TrackableCollection(Of tblCentre))
            If Not Object.ReferenceEquals(_tblCentres, value) Then
                ' Swapping the whole collection raises no CollectionChanged, so the tracker would
                ' see no additions or removals; it is therefore refused while tracking is on.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblCentres IsNot Nothing Then
                    ' The old collection is detached so that its later changes no longer fix up or
                    ' record against this area.
                    RemoveHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                End If

                _tblCentres = value

                If _tblCentres IsNot Nothing Then
                    AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                End If
                ' A collection swap raises PropertyChanged without going through
                ' OnPropertyChanged, so it does not mark the entity Modified.
                OnNavigationPropertyChanged("tblCentres")
            End If
        End Set
    End Property


    Private _tblGroups As TrackableCollection(Of tblGroup)


    <DataMemberAttribute()>
    Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            ' Same lazy-creation-and-hookup pattern as tblCentres, wired to FixuptblGroups.
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)
                AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
            End If
            Return _tblGroups

        End Get
        Set(value As TrackableCollection(Of tblGroup))
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If

                _tblGroups = value

                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property


    Private _tblSchools As TrackableCollection(Of tblSchool)


    <DataMemberAttribute()>
    Public Property tblSchools As TrackableCollection(Of tblSchool)
        Get
            ' Same lazy-creation-and-hookup pattern, wired to FixuptblSchools.
            If _tblSchools Is Nothing Then
                _tblSchools = New TrackableCollection(Of tblSchool)
                AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
            End If
            Return _tblSchools

        End Get
        Set(value As TrackableCollection(Of tblSchool))
            If Not Object.ReferenceEquals(_tblSchools, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSchools IsNot Nothing Then
                    RemoveHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                End If

                _tblSchools = value

                If _tblSchools IsNot Nothing Then
                    AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                End If
                OnNavigationPropertyChanged("tblSchools")
            End If
        End Set
    End Property


    Private _tblTeachers As TrackableCollection(Of tblTeacher)


    <DataMemberAttribute()>
    Public Property tblTeachers As TrackableCollection(Of tblTeacher)
        Get
            ' Same lazy-creation-and-hookup pattern, wired to FixuptblTeachers.
            If _tblTeachers Is Nothing Then
                _tblTeachers = New TrackableCollection(Of tblTeacher)
                AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
            End If
            Return _tblTeachers

        End Get
        Set(value As TrackableCollection(Of tblTeacher))
            If Not Object.ReferenceEquals(_tblTeachers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeachers IsNot Nothing Then
                    RemoveHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                End If

                _tblTeachers = value

                If _tblTeachers IsNot Nothing Then
                    AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                End If
                OnNavigationPropertyChanged("tblTeachers")
            End If
        End Set
    End Property


    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Unchanged becomes Modified on any scalar edit, while Added and Deleted are kept; for
        ' example, editing AreaDsc on a newly added area leaves it Added, so it is still inserted
        ' rather than updated.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private and so is reachable only through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization; DataContractSerializer picks up
    ''' the tracker through the DataMember property below.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker


    <DataMemberAttribute()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' A tracker is made on first read, so ChangeTracker is never Nothing to callers, and
            ' its state-changing event is wired at once.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is moved from the old tracker to the new one, so only the current
            ' tracker's state changes can clear the collections.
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
        ' Only a move to Deleted clears the child collections; other state changes are ignored.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub


    Private _isDeserializing As Boolean


    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' While this is True every fixup handler returns at once, so items the serializer adds to
        ' the collections are not re-parented or recorded as new additions.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Reading ChangeTracker here creates a tracker if none was deserialized, and every
        ' deserialized area, clones included, ends up with tracking on.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable so that a derived class can clear further navigation properties when the entity
    ''' is deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblCentres.Clear()
        tblGroups.Clear()
        tblSchools.Clear()
        tblTeachers.Clear()
    End Sub

    Private Sub FixuptblCentres(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        ' Each added centre is pointed at this area; when this area tracks changes, an untracked
        ' child starts tracking before the addition is recorded, so both sides agree.
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblCentre In e.NewItems
                item.tblArea = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCentres", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblCentre In e.OldItems
                ' The back-reference is cleared only if it still points here, so a centre already
                ' moved to another area keeps its new parent.
                If ReferenceEquals(item.tblArea, Me) Then
                    item.tblArea = Nothing
                End If
                ' Removals are recorded only while tracking is on; before that, only the
                ' back-reference changes.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCentres", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup rules as FixuptblCentres, applied to groups under the "tblGroups"
    ''' property name.
    ''' </summary>
    Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblGroup In e.NewItems
                item.tblArea = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblGroup In e.OldItems
                ' A group already reassigned to another area is left alone on removal.
                If ReferenceEquals(item.tblArea, Me) Then
                    item.tblArea = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup rules as FixuptblCentres, applied to schools under the "tblSchools"
    ''' property name.
    ''' </summary>
    Private Sub FixuptblSchools(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblSchool In e.NewItems
                item.tblArea = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblSchool In e.OldItems
                ' A school already reassigned to another area is left alone on removal.
                If ReferenceEquals(item.tblArea, Me) Then
                    item.tblArea = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup rules as FixuptblCentres, applied to teachers under the "tblTeachers"
    ''' property name.
    ''' </summary>
    Private Sub FixuptblTeachers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblTeacher In e.NewItems
                item.tblArea = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeachers", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblTeacher In e.OldItems
                ' A teacher already reassigned to another area is left alone on removal.
                If ReferenceEquals(item.tblArea, Me) Then
                    item.tblArea = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeachers", item)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
#End If
