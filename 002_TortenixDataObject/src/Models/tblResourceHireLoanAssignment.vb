' Holds one hire or loan assignment as a self-tracking entity with change notification. It links
' to a requirement, a resource and, through a self-reference, the assignment it replaces. Each
' scalar setter records the old value in the ObjectChangeTracker and marks the entity Modified.
' Each navigation setter calls a Fixup routine that keeps the other side's collection and this
' entity's foreign-key Guid in step. The OnDeserializing and OnDeserialized hooks switch those
' fixups off while members are being filled, then turn tracking on. Clone builds a deep copy by
' writing the object through a DataContractSerializer and reading it back.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Entity.Spatial
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary


Namespace Models
''' <summary>
''' IsReference:=True makes the DataContractSerializer write each object once and use references
''' after that. Without it, the two-way links between this entity, its replacement parent, its
''' replacement children and the related entities would recurse without end.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblResourceHireLoanRequirement))>
<KnownType(GetType(tblResourceHireLoanAssignment))>
<KnownType(GetType(tblResource))>
Public Class tblResourceHireLoanAssignment

    Implements IObjectWithChangeTracker, INotifyPropertyChanged

''' <summary>
''' ResourceID and the two dates are given their default values again, so their setters see no
''' change and do nothing. Notes goes from Nothing to "", which Object.Equals treats as different,
''' so its setter records an original value and raises PropertyChanged. SerialNo, RefID and
''' ResourceTypeDsc are auto-properties and are assigned directly.
''' </summary>
Sub New()
    Me.ResourceHireLoanAssignment = System.Guid.NewGuid()

    Me.ResourceID = System.Guid.Empty
    Me.DateProvided = New Global.System.Nullable(Of Date)()
    Me.DateReturned = New Global.System.Nullable(Of Date)()
    Me.Notes = ""
    Me.SerialNo = ""
    Me.RefID = ""
    Me.ResourceTypeDsc = ""
End Sub


''' <summary>
''' This and the next five auto-properties are serialized but are not change-tracked and raise no
''' notification. None of them appears in GetDataboundProperties.
''' </summary>
<DataMember()>
    Public Property HirerName As String

<DataMember()>
    Public Property PupilName As String

<DataMember()>
    Public Property HireType As String

<DataMember()>
    Public Property SerialNo As String

<DataMember()>
    Public Property RefID As String

<DataMember()>
    Public Property ResourceTypeDsc As String

''' <summary>
''' Returns the backing field of the primary key, not the property.
''' </summary>
Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _resourceHireLoanAssignment
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Resource Hire Loan Assignment"
    End Function

''' <summary>
''' Gives the seven tracked scalar columns that can be bound. The key and the untracked
''' auto-properties are left out. ResourceID, ResourceHireLoanRequirement and ReplacementFor are the
''' foreign keys that GetParentEntityType resolves.
''' </summary>
Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
    Dim PList As New List(Of String)
    PList.Add("ResourceID")
    PList.Add("ResourceHireLoanRequirement")
    PList.Add("ReplacementFor")
    PList.Add("DateProvided")
    PList.Add("DateReturned")
    PList.Add("DateReturnDue")
    PList.Add("Notes")
    Return PList
End Function

''' <summary>
''' The name is lower-cased first, so "ResourceID" and "resourceid" both map to tblResource. Any
''' other name, such as "Notes", returns Nothing. A Nothing argument throws at ToLower.
''' </summary>
Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
     Select Case ForeignKeyPropertyName.ToLower
            Case "resourcehireloanrequirement"
                    Return GetType(tblResourceHireLoanRequirement)
                Case "replacementfor"
                    Return GetType(tblResourceHireLoanAssignment)
                Case "resourceid"
                    Return GetType(tblResource)
            End Select

    Return Nothing
End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblResourceHireLoanAssignments"
    End Function

    ''' <summary>
    ''' Select Case compares the exact runtime type, so a subclass instance falls to Case Else and
    ''' returns False. Adding to the collection fires FixuptblResourceHireLoanAssignment1, which
    ''' points the added item's tblResourceHireLoanAssignment2 at this entity.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim EntityType = Entity.GetType
        Select Case EntityType
            Case GetType(tblResourceHireLoanAssignment)
                tblResourceHireLoanAssignment1.Add(CType(Entity, tblResourceHireLoanAssignment))
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Removing fires the same collection handler. It clears the item's back-reference only if that
    ''' reference still points at this entity.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim EntityType = Entity.GetType
        Select Case EntityType
            Case GetType(tblResourceHireLoanAssignment)
                tblResourceHireLoanAssignment1.Remove(CType(Entity, tblResourceHireLoanAssignment))
            Case Else
                Return False
        End Select
        Return True
    End Function


    ''' <summary>
    ''' The stream must be rewound before ReadObject, or reading would start at the end. Because
    ''' references are kept, every entity reachable through navigation properties is copied as well.
    ''' On the copy, OnDeserializedMethod runs, so the copy ends with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New DataContractSerializer(GetType(tblResourceHireLoanAssignment))
        Using ms As New MemoryStream()
            Serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return CType(Serializer.ReadObject(ms), tblResourceHireLoanAssignment)
        End Using
    End Function


#Region "Primitive Properties"

    ''' <summary>
    ''' The key may change only while tracking is off or the entity is Added. Unlike the other
    ''' scalars, it records no original value.
    ''' </summary>
    <DataMember()>
    Public Property ResourceHireLoanAssignment() As System.Guid
        Get
            Return _resourceHireLoanAssignment
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_resourceHireLoanAssignment, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ResourceHireLoanAssignment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _resourceHireLoanAssignment = value
                OnPropertyChanged("ResourceHireLoanAssignment")
            End If
        End Set
    End Property
    Private _resourceHireLoanAssignment As System.Guid

    ''' <summary>
    ''' If a loaded tblResource carries a different ResourceID, the reference is dropped so the key
    ''' and the reference never disagree. Clearing it runs FixuptblResource, which takes this entity
    ''' out of the old resource's collection. This check is skipped during deserialization, where
    ''' members arrive in no fixed order.
    ''' </summary>
    <DataMember()>
    Public Property ResourceID() As System.Guid
        Get
            Return _resourceID
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_resourceID, value) Then
                ChangeTracker.RecordOriginalValue("ResourceID", _resourceID)
                If Not IsDeserializing Then
                    If Me.tblResource IsNot Nothing AndAlso Not Object.Equals(Me.tblResource.ResourceID, value) Then
                        Me.tblResource = Nothing
                    End If
                End If
                _resourceID = value
                OnPropertyChanged("ResourceID")
            End If
        End Set
    End Property
    Private _resourceID As System.Guid

    ''' <summary>
    ''' Works the same way as ResourceID, but against tblResourceHireLoanRequirement.
    ''' </summary>
    <DataMember()>
    Public Property ResourceHireLoanRequirement() As System.Guid
        Get
            Return _resourceHireLoanRequirement
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_resourceHireLoanRequirement, value) Then
                ChangeTracker.RecordOriginalValue("ResourceHireLoanRequirement", _resourceHireLoanRequirement)
                If Not IsDeserializing Then
                    If Me.tblResourceHireLoanRequirement IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceHireLoanRequirement.ResourceHireLoanRequirement, value) Then
                        Me.tblResourceHireLoanRequirement = Nothing
                    End If
                End If
                _resourceHireLoanRequirement = value
                OnPropertyChanged("ResourceHireLoanRequirement")
            End If
        End Set
    End Property
    Private _resourceHireLoanRequirement As System.Guid

    ''' <summary>
    ''' Object.Equals on boxed nullables treats Nothing and Nothing as equal. When
    ''' tblResourceHireLoanAssignment2 is set and the new value is Nothing, its Guid key never
    ''' equals the new value, so the reference is cleared.
    ''' </summary>
    <DataMember()>
    Public Property ReplacementFor() As System.Nullable(Of System.Guid)
        Get
            Return _replacementFor
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_replacementFor, value) Then
                ChangeTracker.RecordOriginalValue("ReplacementFor", _replacementFor)
                If Not IsDeserializing Then
                    If tblResourceHireLoanAssignment2 IsNot Nothing AndAlso Not Object.Equals(tblResourceHireLoanAssignment2.ResourceHireLoanAssignment, value) Then
                        tblResourceHireLoanAssignment2 = Nothing
                    End If
                End If
                _replacementFor = value
                OnPropertyChanged("ReplacementFor")
            End If
        End Set
    End Property
    Private _replacementFor As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' The three date setters only record the original value and notify. They touch no
    ''' relationship.
    ''' </summary>
    <DataMember()>
    Public Property DateProvided() As System.Nullable(Of Date)
        Get
            Return _dateProvided
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If Not Object.Equals(_dateProvided, value) Then
                ChangeTracker.RecordOriginalValue("DateProvided", _dateProvided)
                _dateProvided = value
                OnPropertyChanged("DateProvided")
            End If
        End Set
    End Property
    Private _dateProvided As System.Nullable(Of Date)

    <DataMember()>
    Public Property DateReturned() As System.Nullable(Of Date)
        Get
            Return _dateReturned
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If Not Object.Equals(_dateReturned, value) Then
                ChangeTracker.RecordOriginalValue("DateReturned", _dateReturned)
                _dateReturned = value
                OnPropertyChanged("DateReturned")
            End If
        End Set
    End Property
    Private _dateReturned As System.Nullable(Of Date)

    <DataMember()>
    Public Property DateReturnDue() As System.Nullable(Of Date)
        Get
            Return _dateReturnDue
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            If Not Object.Equals(_dateReturnDue, value) Then
                ChangeTracker.RecordOriginalValue("DateReturnDue", _dateReturnDue)
                _dateReturnDue = value
                OnPropertyChanged("DateReturnDue")
            End If
        End Set
    End Property
    Private _dateReturnDue As System.Nullable(Of Date)

    <DataMember()>
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Compares by reference, not by key. The previous value is captured before the field is
    ''' overwritten, so the fixup can detach from it. Only OnNavigationPropertyChanged is raised;
    ''' the entity becomes Modified through the key setter that the fixup calls.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoanRequirement() As tblResourceHireLoanRequirement
        Get
            Return _tblResourceHireLoanRequirement
        End Get
        Set(ByVal value As tblResourceHireLoanRequirement)
            If Not Object.ReferenceEquals(_tblResourceHireLoanRequirement, value) Then
                Dim previousValue = _tblResourceHireLoanRequirement
                _tblResourceHireLoanRequirement = value
                FixuptblResourceHireLoanRequirement(previousValue)
                OnNavigationPropertyChanged("tblResourceHireLoanRequirement")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanRequirement As tblResourceHireLoanRequirement

    ''' <summary>
    ''' The getter creates the collection lazily and hooks the fixup handler, so reading the
    ''' property never returns Nothing. Replacing the whole collection is refused while tracking is
    ''' on. The handler is moved from the old instance to the new one, so only the current
    ''' collection drives fixups.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoanAssignment1() As TrackableCollection(Of tblResourceHireLoanAssignment)
        Get
            If _tblResourceHireLoanAssignment1 Is Nothing Then
                _tblResourceHireLoanAssignment1 = New TrackableCollection(Of tblResourceHireLoanAssignment)()
                AddHandler _tblResourceHireLoanAssignment1.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignment1
            End If
            Return _tblResourceHireLoanAssignment1
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceHireLoanAssignment))
            If Not Object.ReferenceEquals(_tblResourceHireLoanAssignment1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanAssignment1 IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanAssignment1.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignment1
                End If
                _tblResourceHireLoanAssignment1 = value
                If _tblResourceHireLoanAssignment1 IsNot Nothing Then
                    AddHandler _tblResourceHireLoanAssignment1.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignment1
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanAssignment1")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanAssignment1 As TrackableCollection(Of tblResourceHireLoanAssignment)

    ''' <summary>
    ''' Points at the assignment whose key is mirrored into ReplacementFor. Its
    ''' tblResourceHireLoanAssignment1 collection lists this entity.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoanAssignment2() As tblResourceHireLoanAssignment
        Get
            Return _tblResourceHireLoanAssignment2
        End Get
        Set(ByVal value As tblResourceHireLoanAssignment)
            If Not Object.ReferenceEquals(_tblResourceHireLoanAssignment2, value) Then
                Dim previousValue = _tblResourceHireLoanAssignment2
                _tblResourceHireLoanAssignment2 = value
                FixuptblResourceHireLoanAssignment2(previousValue)
                OnNavigationPropertyChanged("tblResourceHireLoanAssignment2")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanAssignment2 As tblResourceHireLoanAssignment

    <DataMember()>
    Public Property tblResource() As tblResource
        Get
            Return _tblResource
        End Get
        Set(ByVal value As tblResource)
            If Not Object.ReferenceEquals(_tblResource, value) Then
                Dim previousValue = _tblResource
                _tblResource = value
                FixuptblResource(previousValue)
                OnNavigationPropertyChanged("tblResource")
            End If
        End Set
    End Property
    Private _tblResource As tblResource

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted keep their state, because Modified would misstate them. Any other state
    ''' becomes Modified before listeners are told.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized affects only formatters that work on fields. The DataContract path serializes
    ''' the tracker through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' The getter creates a tracker when none exists. The setter moves the state-change handler, so
    ''' deletion handling follows whichever tracker is current.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            If Not (_changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If Not (_changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' Entering Deleted cuts every relationship, so related entities drop this one from their
    ''' collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before members are filled. Key setters then skip reference clearing, and all Fixup
    ''' routines return at once.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is enabled only after all members are set, so loading the values records no
    ''' original values.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its setter, so each fixup runs. Reading the collection property
    ''' creates an empty collection first if there was none.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

        Me.tblResourceHireLoanRequirement = Nothing
        tblResourceHireLoanAssignment1.Clear()
        tblResourceHireLoanAssignment2 = Nothing
        Me.tblResource = Nothing

    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Moving from requirement A to requirement B removes this entity from A's list and adds it to
    ''' B's once. It then copies B's key into ResourceHireLoanRequirement. Setting the reference to
    ''' Nothing leaves the Guid as it was. The key setter sees a reference whose key already
    ''' matches, so it does not clear the reference again.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanRequirement(previousValue As tblResourceHireLoanRequirement)
        If Me.IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing) Then
            If (previousValue.tblResourceHireLoanAssignments.Contains(Me)) Then
                previousValue.tblResourceHireLoanAssignments.Remove(Me)
            End If
        End If

        If (Me.tblResourceHireLoanRequirement IsNot Nothing) Then
            If (Not Me.tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Contains(Me)) Then
                Me.tblResourceHireLoanRequirement.tblResourceHireLoanAssignments.Add(Me)
            End If

            ResourceHireLoanRequirement = Me.tblResourceHireLoanRequirement.ResourceHireLoanRequirement
        End If

        ' If the reference goes back to the recorded original, the entry is removed as no longer
        ' changed. Otherwise the previous reference is recorded. A newly attached untracked
        ' requirement has StartTracking called on it.
        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoanRequirement") _
                        AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblResourceHireLoanRequirement"), Me.tblResourceHireLoanRequirement)) Then
                ChangeTracker.OriginalValues.Remove("tblResourceHireLoanRequirement")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceHireLoanRequirement", previousValue)
            End If

            If (Me.tblResourceHireLoanRequirement IsNot Nothing _
                        AndAlso Not Me.tblResourceHireLoanRequirement.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblResourceHireLoanRequirement.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' skipKeys is True only if a caller passes it, and then clearing the reference keeps
    ''' ReplacementFor. The only call shown uses the default, so clearing the reference sets
    ''' ReplacementFor to Nothing. That setter then finds no reference to clear, so the two do not
    ''' recurse.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanAssignment2(previousValue As tblResourceHireLoanAssignment, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing) Then
            If (previousValue.tblResourceHireLoanAssignment1.Contains(Me)) Then
                previousValue.tblResourceHireLoanAssignment1.Remove(Me)
            End If
        End If

        If (tblResourceHireLoanAssignment2 IsNot Nothing) Then
            If (Not tblResourceHireLoanAssignment2.tblResourceHireLoanAssignment1.Contains(Me)) Then
                tblResourceHireLoanAssignment2.tblResourceHireLoanAssignment1.Add(Me)
            End If

            ' The Guid key widens to Nullable(Of Guid). The ReplacementFor setter then sees a
            ' matching key and keeps the reference.
            ReplacementFor = tblResourceHireLoanAssignment2.ResourceHireLoanAssignment
        ElseIf Not skipKeys Then
            ReplacementFor = Nothing
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoanAssignment2") _
                        AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblResourceHireLoanAssignment2"), tblResourceHireLoanAssignment2)) Then
                ChangeTracker.OriginalValues.Remove("tblResourceHireLoanAssignment2")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceHireLoanAssignment2", previousValue)
            End If

            If (tblResourceHireLoanAssignment2 IsNot Nothing _
                        AndAlso Not tblResourceHireLoanAssignment2.ChangeTracker.ChangeTrackingEnabled) Then
                tblResourceHireLoanAssignment2.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as the requirement fixup, keyed on ResourceID and the resource's
    ''' tblResourceHireLoanAssignments collection.
    ''' </summary>
    Private Sub FixuptblResource(previousValue As tblResource)
        If Me.IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing) Then
            If (previousValue.tblResourceHireLoanAssignments.Contains(Me)) Then
                previousValue.tblResourceHireLoanAssignments.Remove(Me)
            End If
        End If

        If (Me.tblResource IsNot Nothing) Then
            If (Not Me.tblResource.tblResourceHireLoanAssignments.Contains(Me)) Then
                Me.tblResource.tblResourceHireLoanAssignments.Add(Me)
            End If

            ResourceID = Me.tblResource.ResourceID
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblResource") _
                        AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblResource"), Me.tblResource)) Then
                ChangeTracker.OriginalValues.Remove("tblResource")
            Else
                ChangeTracker.RecordOriginalValue("tblResource", previousValue)
            End If

            If (Me.tblResource IsNot Nothing _
                        AndAlso Not Me.tblResource.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblResource.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each added child, the parent link is set to this entity. This runs the child's
    ''' FixuptblResourceHireLoanAssignment2, whose Contains check stops a second add, and copies
    ''' this entity's key into the child's ReplacementFor.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanAssignment1(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblResourceHireLoanAssignment In e.NewItems
                item.tblResourceHireLoanAssignment2 = Me
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanAssignment1", item)
                End If
            Next
        End If

        ' Only children still linked here are cleared. A child already moved to another parent
        ' keeps its new link.
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblResourceHireLoanAssignment In e.OldItems
                If (Object.ReferenceEquals(item.tblResourceHireLoanAssignment2, Me)) Then
                    item.tblResourceHireLoanAssignment2 = Nothing
                End If
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanAssignment1", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
