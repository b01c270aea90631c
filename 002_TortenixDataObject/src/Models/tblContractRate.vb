' Defines the contract-rate entity, a self-tracking record keyed by a Guid, with a description, an
' archive flag and a collection of contract-rate detail rows. Property setters record original
' values through the ObjectChangeTracker and raise PropertyChanged, which also moves an unchanged
' entity to Modified. The detail collection is created on first read and wired to
' FixuptblContractRateDetails, which keeps each detail's back-reference, its tracking and its
' cascade-delete subscription in step with membership. Deserialization suspends these fixups until
' OnDeserializedMethod turns tracking on. The IRecordCard and IObjectWithChangeTracker members
' expose the key, the description, archiving and generic child add and remove by type.
Imports System.Runtime.Serialization
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports System.ComponentModel

Namespace Models
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblContractRateDetail))> _
<Serializable()> _
Public Class tblContractRate
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    #Region "Restrict Access for Sub Types"

    ''' <summary>
    ''' Both assignments run through the property setters, so they consult the tracker (created on
    ''' first access by the ChangeTracker getter) and raise PropertyChanged like any later edit.
    ''' </summary>
    Public Sub New()
        Me.ContractRate = System.Guid.NewGuid()
        Me.ContractRateDsc = ""
    End Sub

    #End Region

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property ContractRate() As System.Guid
        Get
            Return _contractRate
        End Get
        Set(ByVal value As System.Guid)
            ' Assigning the value already held is a no-op; a different Guid throws only when
            ' tracking is on and the state is not Added, so a tracked Unchanged rate can never be
            ' re-keyed.
            If Not Object.Equals(Me._contractRate, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New System.InvalidOperationException("The property 'ContractRate' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._contractRate = value
                Me.OnPropertyChanged("ContractRate")
            End If
        End Set
    End Property
    Private _contractRate As System.Guid

    <DataMember()> _
    Public Property ContractRateDsc() As String
        Get
            Return _contractRateDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(Me._contractRateDsc, value) Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker can see what the description was before the edit.
                Me.ChangeTracker.RecordOriginalValue("ContractRateDsc", Me._contractRateDsc)
                Me._contractRateDsc = value
                Me.OnPropertyChanged("ContractRateDsc")
            End If
        End Set
    End Property
    Private _contractRateDsc As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(Me._archive, value) Then
                ' Archive is tracked exactly like the description, so archiving a record is saved
                ' as an ordinary modification.
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                Me._archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    #End Region

    #Region "Refcount Collection Interface"

    ''' <summary>
    ''' Goes through the Archive property rather than the field so the change is recorded and the
    ''' entity becomes Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

#End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblContractRateDetails() As TrackableCollection(Of tblContractRateDetail)
        Get
            ' The collection is built lazily and hooked to the fixup at the same moment, so
            ' details added through this getter are always fixed up.
            If _tblContractRateDetails Is Nothing Then
                _tblContractRateDetails = New TrackableCollection(Of tblContractRateDetail)()
                AddHandler _tblContractRateDetails.CollectionChanged, AddressOf FixuptblContractRateDetails
            End If
            Return _tblContractRateDetails
        End Get
        Set(value As TrackableCollection(Of tblContractRateDetail))
            If Not Object.ReferenceEquals(_tblContractRateDetails, value) Then
                ' Swapping the whole collection is only allowed while tracking is off, such as
                ' during deserialization, because the swap bypasses per-item recording.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Handlers are detached from the old collection and its items first; otherwise the
                ' old collection's changes and this rate's state changes would still reach them.
                If _tblContractRateDetails IsNot Nothing Then
                    RemoveHandler _tblContractRateDetails.CollectionChanged, AddressOf FixuptblContractRateDetails
                    For Each item As tblContractRateDetail In _tblContractRateDetails
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                _tblContractRateDetails = value
                If _tblContractRateDetails IsNot Nothing Then
                    AddHandler _tblContractRateDetails.CollectionChanged, AddressOf FixuptblContractRateDetails
                    ' Items already in the incoming collection are subscribed for cascade delete
                    ' here, because they never pass through FixuptblContractRateDetails and get no
                    ' back-reference from this setter.
                    For Each item As tblContractRateDetail In _tblContractRateDetails
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                OnNavigationPropertyChanged("tblContractRateDetails")
            End If
        End Set
    End Property
    Private _tblContractRateDetails As TrackableCollection(Of tblContractRateDetail)



    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are kept as they are; any other state becomes Modified, so an
        ' Unchanged rate whose description changes is Modified while a new, Added rate stays
        ' Added.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners; they leave the entity state alone because the
    ''' fixups record them separately.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

    #Region "ChangeTracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Every access through this property guarantees a tracker exists and that this entity
            ' listens for its own state changes.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Replacing the tracker moves the state-change handler from the old instance to the
            ' new one so the handler is never attached twice or lost.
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
    ''' NonSerialized affects only binary serialization; DataContractSerializer still writes the
    ''' tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Moving to Deleted empties the detail collection before the state change completes.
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
        ' While this flag is set the fixup methods return early, so rebuilding the graph from a
        ' stream is not recorded as edits.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Once the object graph is rebuilt, tracking is switched on, so a deserialized or cloned
        ' rate starts out tracked.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblContractRateDetails.Clear()
    End Sub

    Private Sub FixuptblContractRateDetails(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblContractRateDetail In e.NewItems
                ' Each added detail is pointed back at this rate so both ends of the relationship
                ' agree.
                item.tblContractRate = Me
                ' Tracking spreads to new details only when this rate is itself tracked; an
                ' untracked rate adds details without recording anything.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContractRateDetails", item)
                End If
                ' The detail's HandleCascadeDelete then hears every state change of this rate,
                ' which is how a deletion here can reach each detail.
                AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblContractRateDetail In e.OldItems
                ' The back-reference is cleared only if it still names this rate, so a detail
                ' already moved to another rate is not detached from it.
                If Object.ReferenceEquals(item.tblContractRate, Me) Then
                    item.tblContractRate = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContractRateDetails", item)
                End If
                RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    #End Region

#Region "Array Interface"

    ''' <summary>
    ''' The description doubles as the record-card caption.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.ContractRateDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ContractRate
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ContractRate"
        End Get
    End Property

    ''' <summary>
    ''' Reports the stored flag with no further condition.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

#End Region

    ''' <summary>
    ''' Returns the key field directly, bypassing the property getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._contractRate
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Contract Rate"
    End Function


    ''' <summary>
    ''' Lists the editable primitive columns; the key ContractRate is left out.
    ''' </summary>
    Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Result As New List(Of String)
        Result.Add("ContractRateDsc")
        Result.Add("Archive")
        Return Result
    End Function

    Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Dim Key As String = ForeignKeyPropertyName.ToLower

        ' No foreign-key name maps to a parent here, so every name yields Nothing.
        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function


    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim EntityType As Type = Entity.GetType

        ' The type must match exactly, so an instance of a subclass of the detail type is not
        ' added and the call returns False.
        If EntityType Is GetType(tblContractRateDetail) Then
            Me.tblContractRateDetails.Add(Entity)
            Return True
        End If

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim EntityType As Type = Entity.GetType

        ' Returns True whenever the type matches, whether or not the entity was actually in the
        ' collection.
        If EntityType Is GetType(tblContractRateDetail) Then
            Me.tblContractRateDetails.Remove(Entity)
            Return True
        End If

        Return False

    End Function


    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Use Serialization to get a deep copy (protect against circular references)
        Dim ser As New DataContractSerializer(GetType(tblContractRate))

        ' The rate and everything reachable from it are written to memory and read back as a new
        ' graph; IsReference keeps shared and circular references intact.
        Using stream As New System.IO.MemoryStream

            ser.WriteObject(stream, Me)

            ' The stream is rewound so ReadObject starts at the first byte written.
            stream.Position = 0

            ' Reading back triggers OnDeserializedMethod, so the copy comes back with tracking
            ' enabled.
            Return CType(ser.ReadObject(stream), tblContractRate)
        End Using
    End Function


End Class
End Namespace
