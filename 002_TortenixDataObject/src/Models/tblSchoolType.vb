' Holds one school type record, keyed by a Guid, with a description, an archive flag and two child
' collections of schools and government applications. Scalar setters report each change to the
' change tracker, which stores the replaced value and moves the object to Modified unless it is
' Added or Deleted. The collection handlers keep each child's tblSchoolType pointing back at this
' instance and, while tracking is on, record every child added or removed. The serializer
' callbacks pause that fixup while the object is read and switch tracking on afterwards, and Clone
' depends on this by writing the object to a stream and reading it back.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models

    ''' <summary>
    ''' IsReference keeps shared references intact, such as a child whose tblSchoolType points back
    ''' here, so the cycle is written once and not repeated without end; the KnownType entries let
    ''' the serializer accept the child types held in the collections.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblSchool))>
    <KnownType(GetType(tblGovApplication))>
    Public Class tblSchoolType
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property SchoolType As Guid
            Get
                Return _schoolType
            End Get
            Set(value As Guid)
                ' Object.Equals compares the Guid values, so assigning the current key again does
                ' nothing and never throws, even on a tracked object.
                If Not Object.Equals(_schoolType, value) Then
                    ' The key may change only while tracking is off or the object is still Added,
                    ' so a record already loaded keeps its identity.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'SchoolType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _schoolType = value
                    OnPropertyChanged("SchoolType")
                End If
            End Set
        End Property
        Private _schoolType As Guid

        <DataMember()>
        Public Property SchoolTypeDsc As String
            Get
                Return _schoolTypeDsc
            End Get
            Set(value As String)
                ' Object.Equals accepts Nothing on either side, so going from Nothing to "" counts
                ' as a change and is recorded, while "" to "" is not.
                If Not Object.Equals(_schoolTypeDsc, value) Then
                    ' The original value is recorded before the field is overwritten so the
                    ' tracker receives the value being replaced.
                    ChangeTracker.RecordOriginalValue("SchoolTypeDsc", _schoolTypeDsc)
                    _schoolTypeDsc = value
                    OnPropertyChanged("SchoolTypeDsc")
                End If
            End Set
        End Property
        Private _schoolTypeDsc As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ' Boolean changes follow the same order: record the old value, assign, then
                    ' let OnPropertyChanged mark the object Modified.
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' The getter creates the collection on first read and wires FixuptblSchools to it, so
        ''' callers never see Nothing and every later Add or Remove runs the fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblSchools As TrackableCollection(Of tblSchool)
            Get
                If _tblSchools Is Nothing Then
                    _tblSchools = New TrackableCollection(Of tblSchool)()
                    AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                End If
                Return _tblSchools
            End Get
            Set(value As TrackableCollection(Of tblSchool))
                If Not Object.ReferenceEquals(_tblSchools, value) Then
                    ' Swapping the whole collection is refused while tracking is on, since
                    ' additions and removals made that way would never reach the tracker.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The handler is taken off the old collection before the swap, so changes to a
                    ' collection that is no longer attached cannot alter children of this object.
                    If _tblSchools IsNot Nothing Then
                        RemoveHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    _tblSchools = value
                    ' Assigning Nothing is allowed; the next read of the getter then creates a new
                    ' empty collection.
                    If _tblSchools IsNot Nothing Then
                        AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    ' Navigation changes only raise PropertyChanged and leave the object's state
                    ' unchanged, unlike scalar changes.
                    OnNavigationPropertyChanged("tblSchools")
                End If
            End Set
        End Property
        Private _tblSchools As TrackableCollection(Of tblSchool)

        ''' <summary>
        ''' Same lazy creation and handler wiring as tblSchools, routed to FixuptblGovApplications.
        ''' </summary>
        <DataMember()>
        Public Property tblGovApplications As TrackableCollection(Of tblGovApplication)
            Get
                If _tblGovApplications Is Nothing Then
                    _tblGovApplications = New TrackableCollection(Of tblGovApplication)()
                    AddHandler _tblGovApplications.CollectionChanged, AddressOf FixuptblGovApplications
                End If
                Return _tblGovApplications
            End Get
            Set(value As TrackableCollection(Of tblGovApplication))
                If Not Object.ReferenceEquals(_tblGovApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGovApplications IsNot Nothing Then
                        RemoveHandler _tblGovApplications.CollectionChanged, AddressOf FixuptblGovApplications
                    End If
                    _tblGovApplications = value
                    If _tblGovApplications IsNot Nothing Then
                        AddHandler _tblGovApplications.CollectionChanged, AddressOf FixuptblGovApplications
                    End If
                    OnNavigationPropertyChanged("tblGovApplications")
                End If
            End Set
        End Property
        Private _tblGovApplications As TrackableCollection(Of tblGovApplication)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted are kept as they are; any other state becomes Modified before
        ''' subscribers hear of the change.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private but implements the interface event, so listeners subscribe through
        ''' INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first use, so each property setter can reach it
                ' without a null check.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker, so only the tracker currently attached can
                ' trigger HandleObjectStateChanging.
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

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On a move to Deleted both child collections are emptied, and each removal then
            ' passes through the fixup handlers.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#Region "ISupportInitialize"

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
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' While this flag is set the fixup handlers return at once, because the serializer
            ' restores both sides of each link itself.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on once reading ends, so a deserialized or cloned object
            ' rejects key changes unless Added and rejects replacing its collections.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

        Protected Overridable Sub ClearNavigationProperties()
            tblSchools.Clear()
            tblGovApplications.Clear()
        End Sub

#End Region

#Region "Fixup"

        ''' <summary>
        ''' New items get this instance as their parent. While tracking is on, an untracked child
        ''' starts tracking and the addition is recorded under "tblSchools".
        ''' </summary>
        Private Sub FixuptblSchools(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, tblSchool).tblSchoolType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not CType(item, tblSchool).ChangeTracker.ChangeTrackingEnabled Then
                            CType(item, tblSchool).StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
                    End If
                Next item
            End If
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    ' The back-reference is cleared only if it still points here, so a school
                    ' already moved to another type keeps its new parent.
                    If ReferenceEquals(CType(item, tblSchool).tblSchoolType, Me) Then
                        CType(item, tblSchool).tblSchoolType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Removals are recorded only while tracking is on, matching how additions
                        ' are recorded.
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
                    End If
                Next item
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblSchools, recorded under "tblGovApplications".
        ''' </summary>
        Private Sub FixuptblGovApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then Return
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, tblGovApplication).tblSchoolType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not CType(item, tblGovApplication).ChangeTracker.ChangeTrackingEnabled Then
                            CType(item, tblGovApplication).StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblGovApplications", item)
                    End If
                Next item
            End If
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    ' The same reference check as for schools, so a reassigned application keeps
                    ' its new parent.
                    If ReferenceEquals(CType(item, tblGovApplication).tblSchoolType, Me) Then
                        CType(item, tblGovApplication).tblSchoolType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApplications", item)
                    End If
                Next item
            End If
        End Sub

#End Region

#Region "Custom Functions"

        Public Sub New()
            ' Each new record gets a fresh Guid through the property setter, which also creates
            ' the change tracker on first use.
            Me.SchoolType = Guid.NewGuid
            ' The description starts as "" rather than Nothing, so RecordCardDsc never returns
            ' Nothing for a new record.
            Me.SchoolTypeDsc = ""
        End Sub

        ''' <summary>
        ''' Provides a string to display this entity as a RecordCard
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.SchoolTypeDsc
            End Get
        End Property

        ''' <summary>
        ''' Provides an ID of this entity as a RecordCard
        ''' </summary>
        Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.SchoolType
            End Get
        End Property

        ''' <summary>
        ''' Provides the column name for RecordCardID
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' The name matches the key property, so code that builds a column reference from
                ' it reaches SchoolType.
                Return "SchoolType"
            End Get
        End Property

        ''' <summary>
        ''' Set the record archive status
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        ''' <summary>
        ''' Get the record archive status
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Marks this record for deletion
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            ' If this puts the tracker into the Deleted state, HandleObjectStateChanging empties
            ' both child collections.
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Provides a unique identifier for this record
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Returns the backing field, the same value that RecordCardID gives.
            Return _schoolType
        End Function
        ''' <summary>
        ''' Provides an identifier for this record
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "School Type"
        End Function

        ''' <summary>
        '''  Provide a list of databound properties
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Only the editable scalar properties are listed; the key and the two collections are
            ' left out.
            Dim lstProps As New List(Of String)
            lstProps.Add("SchoolTypeDsc")
            lstProps.Add("Archive")

            Return lstProps
        End Function

        ''' <summary>
        ''' Retrieve the parent entity based on the foreign key
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Every name falls to Case Else, so the result is always Nothing; a Nothing argument
            ' throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Provides the plural name for this entity's collection
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Adds the child entity to the appropriate collection based on the entity type
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' The match is on the exact runtime type, so a subclass of either child type falls to
            ' Case Else and returns False. Adding runs the fixup handler, which sets the child's
            ' back-reference.
            Select Case Entity.GetType
                Case GetType(tblSchool)
                    Me.tblSchools.Add(CType(Entity, tblSchool))
                    Return True
                Case GetType(tblGovApplication)
                    Me.tblGovApplications.Add(CType(Entity, tblGovApplication))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Removes the child entity from the appropriate collection based on the entity type
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case GetType(tblSchool)
                    ' True is returned even when the entity was not in the collection, because the
                    ' result of Remove is discarded.
                    Me.tblSchools.Remove(CType(Entity, tblSchool))
                    Return True
                Case GetType(tblGovApplication)
                    Me.tblGovApplications.Remove(CType(Entity, tblGovApplication))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Provides a clone of this version of the entity
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The round trip copies every object reachable through the collections as well. The
            ' stream is rewound to position 0 before reading, and OnDeserializedMethod leaves the
            ' copy with tracking on.
            Dim dcs As New DataContractSerializer(GetType(tblSchoolType))
            Using ms As New IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblSchoolType)
            End Using
        End Function
#End Region

    End Class

End Namespace
