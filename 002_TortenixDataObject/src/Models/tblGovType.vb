' Holds a government-type lookup record: a Guid key, a description and an archive flag, plus two
' child collections whose members point back at it. Property setters record original values and
' move the change tracker to Modified. The collection getters create TrackableCollections on first
' use and wire them to fixup handlers, which keep each child's back-reference and the tracker's
' add and remove log in step. Deserialization raises IsDeserializing so the fixups stand aside
' until the graph is complete, then switches tracking on. The IRecordCard members give generic
' record code the key, description, archive flag, child-collection edits and a deep copy.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Data.Entity
Namespace Models
''' <summary>
''' IsReference lets DataContractSerializer keep shared objects and the child-to-parent cycles as
''' references instead of duplicating them. The KnownType attributes name the child types reachable
''' through the navigation collections.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblGovComposition))> _
<KnownType(GetType(tblGovAppointment))> _
Public Class tblGovType
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property GovType() As Guid
        Get
            Return _govType
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_govType, value) Then
                ' The key can only change while the object is untracked or still Added. Unlike the
                ' other setters, no original value is recorded for it.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'GovType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _govType = value
                OnPropertyChanged("GovType")
            End If
        End Set
    End Property
    Private _govType As Guid

    <DataMember()> _
    Public Property GovTypeDsc() As String
        Get
            Return _govTypeDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_govTypeDsc, value) Then
                ' The old value is recorded before the field is overwritten, so the tracker keeps
                ' the pre-edit description. OnPropertyChanged then moves the state to Modified.
                ChangeTracker.RecordOriginalValue("GovTypeDsc", _govTypeDsc)
                _govTypeDsc = value
                OnPropertyChanged("GovTypeDsc")
            End If
        End Set
    End Property
    Private _govTypeDsc As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblGovCompositions() As TrackableCollection(Of tblGovComposition)
        Get
            ' The collection is created on first read and its CollectionChanged is hooked to the
            ' fixup. Callers never see Nothing, and every Add or Remove runs
            ' FixuptblGovCompositions.
            If _tblGovCompositions Is Nothing Then
                _tblGovCompositions = New TrackableCollection(Of tblGovComposition)()
                AddHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
            End If
            Return _tblGovCompositions
        End Get
        Set(ByVal value As TrackableCollection(Of tblGovComposition))
            If Not ReferenceEquals(_tblGovCompositions, value) Then
                ' Replacing the whole collection is allowed only while untracked. With tracking
                ' on, members must be added or removed one at a time so the fixup logs each
                ' change.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves from the old collection to the new one. Edits to a discarded
                ' collection then no longer rewrite the children's parent links.
                If _tblGovCompositions IsNot Nothing Then
                    RemoveHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
                End If
                _tblGovCompositions = value
                If _tblGovCompositions IsNot Nothing Then
                    AddHandler _tblGovCompositions.CollectionChanged, AddressOf FixuptblGovCompositions
                End If
                ' Navigation changes only raise PropertyChanged; they do not move this object to
                ' Modified.
                OnNavigationPropertyChanged("tblGovCompositions")
            End If
        End Set
    End Property
    Private _tblGovCompositions As TrackableCollection(Of tblGovComposition)

    <DataMember()> _
    Public Property tblGovAppointments() As TrackableCollection(Of tblGovAppointment)
        Get
            If _tblGovAppointments Is Nothing Then
                _tblGovAppointments = New TrackableCollection(Of tblGovAppointment)()
                AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
            End If
            Return _tblGovAppointments
        End Get
        Set(ByVal value As TrackableCollection(Of tblGovAppointment))
            If Not ReferenceEquals(_tblGovAppointments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGovAppointments IsNot Nothing Then
                    RemoveHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                End If
                _tblGovAppointments = value
                If _tblGovAppointments IsNot Nothing Then
                    AddHandler _tblGovAppointments.CollectionChanged, AddressOf FixuptblGovAppointments
                End If
                OnNavigationPropertyChanged("tblGovAppointments")
            End If
        End Set
    End Property
    Private _tblGovAppointments As TrackableCollection(Of tblGovAppointment)

#End Region

#Region "ChangeTracking"

#Region "INotifyPropertyChanged Members"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Scalar edits mark the object Modified. Added and Deleted states are left as they are, so
        ' a new or deleted object never turns into a modified one.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "IObjectWithChangeTracker Members"
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and hooked to HandleObjectStateChanging, so a
            ' move to Deleted clears the navigation collections.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' When a tracker is swapped, the handler is detached from the old one so only the
            ' current tracker can trigger clearing.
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
    ''' NonSerialized applies to the runtime binary formatter. The DataMember on the property still
    ''' carries the tracker through DataContractSerializer.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Just before the object becomes Deleted, both child collections are emptied. Each removal
        ' runs its fixup, which clears the child's back-reference and logs the removal.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' This is set before any member is filled, so the fixups skip back-reference rewriting
        ' while the serializer rebuilds the graph.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Once the graph is complete, tracking is switched on. A deserialized object, including a
        ' Clone copy, therefore records changes from the start.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblGovCompositions.Clear()
        tblGovAppointments.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblGovCompositions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        ' While deserializing, the serializer fills the collections itself. Rewriting
        ' back-references at that point would act on half-built children.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGovComposition In e.NewItems
                item.tblGovType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        ' A child joining a tracked parent starts tracking too, so its own edits
                        ' are recorded. The addition is then logged on this tracker under the
                        ' collection's name.
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGovCompositions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGovComposition In e.OldItems
                ' The back-reference is cleared only if it still points here. A child already
                ' assigned to another GovType keeps its new parent.
                If ReferenceEquals(item.tblGovType, Me) Then
                    item.tblGovType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGovCompositions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the same steps as FixuptblGovCompositions, applied to the appointments collection and
    ''' its tblGovType back-reference.
    ''' </summary>
    Private Sub FixuptblGovAppointments(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGovAppointment In e.NewItems
                item.tblGovType = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGovAppointments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGovAppointment In e.OldItems
                If ReferenceEquals(item.tblGovType, Me) Then
                    item.tblGovType = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGovAppointments", item)
                End If
            Next
        End If
    End Sub

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new GovType object.
    ''' </summary>
    Public Sub New()
        ' Each new object gets a fresh Guid key, and its description starts as an empty string
        ' rather than Nothing. Both assignments go through the setters, so change notifications
        ' are raised.
        Me.GovType = System.Guid.NewGuid()
        Me.GovTypeDsc = ""
    End Sub

#End Region

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.GovTypeDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.GovType
        End Get
    End Property

    ''' <summary>
    ''' Returns the key property's name as a literal, so it must stay in step with the GovType
    ''' property.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "GovType"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    ''' <summary>
    ''' Deletion goes through MarkAsDeleted. If the tracker reaches Deleted,
    ''' HandleObjectStateChanging empties both child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey

        ' Reads the backing field directly, giving the same value as RecordCardID without going
        ' through the property getter.
        Return Me._govType

    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey

        Return "Gov Type"

    End Function

    ''' <summary>
    ''' Lists the property names exposed as bound fields: the description and the archive flag, but
    ''' not the key.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties

        Dim RecordProperties As New List(Of String)

        RecordProperties.Add("GovTypeDsc")
        RecordProperties.Add("Archive")

        Return RecordProperties

    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IRecordCard.GetParentEntityType

        ' A Nothing name throws at ToLower. Any other name returns Nothing, because no foreign key
        ' maps to a parent type here.
        Dim TestKey As String = ForeignKeyPropertyName.ToLower()

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName

        Return ""

    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection

        ' Matching is on the exact runtime type, so a subclass of a child type falls through and
        ' the method returns False without adding.
        Select Case Entity.GetType()

            Case GetType(tblGovComposition)
                ' Adding runs FixuptblGovCompositions, which sets the child's back-reference and,
                ' when tracking is on, logs the addition.
                Me.tblGovCompositions.Add(Entity)
                Return True
            Case GetType(tblGovAppointment)
                Me.tblGovAppointments.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection

        ' A matching type returns True even if the entity was not in the collection, because the
        ' Remove result is not checked.
        Select Case Entity.GetType()

            Case GetType(tblGovComposition)
                Me.tblGovCompositions.Remove(Entity)
                Return True
            Case GetType(tblGovAppointment)
                Me.tblGovAppointments.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone

        ' The copy is made by a DataContractSerializer round trip, so every DataMember is copied,
        ' including the change tracker and the children in both collections.
        Dim serializer As New DataContractSerializer(GetType(tblGovType))


        Using ms As New System.IO.MemoryStream()

            serializer.WriteObject(ms, Me)

            ' The stream is rewound after writing; reading from the end would find no data.
            ms.Position = 0

            ' The copy is rebuilt with IsDeserializing set, and OnDeserializedMethod then enables
            ' tracking on it.
            Dim obj As tblGovType = DirectCast(serializer.ReadObject(ms), tblGovType)

            Return obj

        End Using
    End Function
End Class
End Namespace
