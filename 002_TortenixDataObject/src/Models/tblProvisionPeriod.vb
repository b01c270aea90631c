' Models one provision period record as a serializable, change-tracked entity: a Guid key, a
' description, a provision type foreign key, a year and period number, a date range with an
' optional break, session defaults and a reporting flag. Each scalar setter ignores equal values,
' records the old value with the change tracker, then calls OnPropertyChanged, which marks the
' object Modified unless it is Added or Deleted. Two navigation properties link the period to a
' parent tblProvisionType and to a child collection of tblProvision items, and the fixup methods
' keep both ends of each link and the ProvisionType key in step. While data-contract
' deserialization runs, IsDeserializing suppresses that fixup, and OnDeserializedMethod switches
' tracking on once the graph is built. Clone copies the whole reachable graph by serializing and
' reading it back.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

''' <summary>
''' IsReference:=True makes the serializer write shared objects once and keep cycles, so a period,
''' its provision type and its provisions can refer to each other in one graph.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
<KnownType(GetType(tblProvision))>
<KnownType(GetType(tblProvisionType))>
Public Class tblProvisionPeriod
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Constructors"

    ''' <summary>
    ''' The key goes through its setter, so OnPropertyChanged runs and the change tracker is created
    ''' lazily on first use.
    ''' </summary>
    Public Sub New()
        Me.ProvisionPeriod = System.Guid.NewGuid
        ' The description starts as an empty string rather than Nothing.
        Me.ProvisionPeriodDsc = ""
        ' Assigning Nothing to a value type gives its default, here Guid.Empty, 0,
        ' DateTime.MinValue or a null date. The fields already hold those defaults, so these
        ' setters see no change and record nothing.
        Me.ProvisionType = Nothing
        Me.PeriodYear = Nothing
        Me.FromDate = Nothing
        Me.BreakFromDate = Nothing
        Me.ToDate = Nothing
        Me.DefaultSessions = Nothing
        Me.DefaultMaxSessions = Nothing
    End Sub

#End Region

#Region "Interface Implementations"

#Region "Key Finders"

    Public Function EntityKey() As Guid _
      Implements IObjectWithChangeTracker.EntityKey
        ' Returns the backing field directly, so reading the key never touches the change tracker.
        Return Me._provisionPeriod
    End Function

    Public Function GetRecordKey() As String _
      Implements IObjectWithChangeTracker.GetRecordKey
        ' The same label is returned for every instance; it does not include the Guid.
        Return "Provision Period"
    End Function

    ''' <summary>
    ''' The key and the navigation properties are left out. A new list is built on each call, so
    ''' callers may change it freely.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) _
      Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Result As New List(Of String)
        Result.Add("ProvisionPeriodDsc")
        Result.Add("ProvisionType")
        Result.Add("PeriodYear")
        Result.Add("PeriodNo")
        Result.Add("FromDate")
        Result.Add("BreakFromDate")
        Result.Add("BreakToDate")
        Result.Add("ToDate")
        Result.Add("DefaultSessions")
        Result.Add("DefaultMaxSessions")
        Result.Add("OpenReporting")
        Return Result
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type _
      Implements IObjectWithChangeTracker.GetParentEntityType
        ' ForeignKeyPropertyName must not be Nothing, since ToLower is called on it. The match
        ' ignores case, so "ProvisionType" and "provisiontype" both give tblProvisionType; any
        ' other name gives Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "provisiontype"
                Return GetType(tblProvisionType)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String _
        Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblProvisionPeriods"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean _
        Implements IObjectWithChangeTracker.AddEntityToCollection
        ' The runtime type must equal tblProvision exactly; a derived type falls to Case Else.
        ' Adding to the collection raises CollectionChanged, so FixuptblProvisions sets the item's
        ' back-reference.
        Select Case Entity.GetType
            Case GetType(tblProvision)
                Me.tblProvisions.Add(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean _
        Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblProvision)
                ' The result of Remove is ignored, so True comes back even when the entity was not
                ' in the collection.
                Me.tblProvisions.Remove(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function Clone() As IObjectWithChangeTracker _
        Implements IObjectWithChangeTracker.Clone
        ' Every DataMember is written, including the change tracker and both navigation
        ' properties, so the copy carries the related objects reachable from this one. Reading it
        ' back runs OnDeserializedMethod on the copy, which turns its tracking on.
        Dim CloneSerialiser As New DataContractSerializer(GetType(tblProvisionPeriod))
        Using ms As New MemoryStream()
            CloneSerialiser.WriteObject(ms, Me)
            ' The stream is rewound after writing; otherwise ReadObject would start at the end and
            ' find no data.
            ms.Position = 0
            Return CType(CloneSerialiser.ReadObject(ms), tblProvisionPeriod)
        End Using
    End Function

#End Region

#End Region

#Region "Scalar Properties"

    <DataMember()>
    Public Property ProvisionPeriod() As Guid
        Get
            Return Me._provisionPeriod
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(Me._provisionPeriod, value) Then
                ' The key may change only while tracking is off or the object is still Added. The
                ' key is never stored with RecordOriginalValue.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ProvisionPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._provisionPeriod = value
                OnPropertyChanged("ProvisionPeriod")
            End If
        End Set
    End Property 'ProvisionPeriod
    Private _provisionPeriod As Guid

    <DataMember()>
    Public Property ProvisionPeriodDsc() As String
        Get
            Return Me._provisionPeriodDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(Me._provisionPeriodDsc, value) Then
                ' The old value is recorded before the field is overwritten; after the assignment
                ' it would be lost.
                ChangeTracker.RecordOriginalValue("ProvisionPeriodDsc", Me._provisionPeriodDsc)
                Me._provisionPeriodDsc = value
                OnPropertyChanged("ProvisionPeriodDsc")
            End If
        End Set
    End Property 'ProvisionPeriodDsc
    Private _provisionPeriodDsc As String

    <DataMember()>
    Public Property ProvisionType() As Guid
        Get
            Return Me._provisionType
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(Me._provisionType, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionType", Me._provisionType)
                ' Members arrive in any order during deserialization, so the parent reference is
                ' left alone until the graph is complete.
                If Not IsDeserializing Then
                    ' When the loaded parent's key differs from the new value, the reference is
                    ' dropped so the key and the navigation cannot disagree. For example, with the
                    ' parent keyed A, setting B clears tblProvisionType, while setting A again
                    ' keeps it. Clearing runs FixuptblProvisionType, which removes this period
                    ' from the old parent's collection.
                    If Me.tblProvisionType IsNot Nothing AndAlso Not Object.Equals(Me.tblProvisionType.ProvisionType, value) Then
                        Me.tblProvisionType = Nothing
                    End If
                End If
                Me._provisionType = value
                OnPropertyChanged("ProvisionType")
            End If
        End Set
    End Property 'ProvisionType
    Private _provisionType As Guid

    <DataMember()>
    Public Property PeriodYear() As Int16
        Get
            Return Me._periodYear
        End Get
        Set(ByVal value As Int16)
            If Not Object.Equals(Me._periodYear, value) Then
                ChangeTracker.RecordOriginalValue("PeriodYear", Me._periodYear)
                Me._periodYear = value
                OnPropertyChanged("PeriodYear")
            End If
        End Set
    End Property 'PeriodYear
    Private _periodYear As Int16

    ''' <summary>
    ''' A Byte, so period numbers are limited to 0 through 255.
    ''' </summary>
    <DataMember()>
    Public Property PeriodNo() As Byte
        Get
            Return Me._periodNo
        End Get
        Set(ByVal value As Byte)
            If Not Object.Equals(Me._periodNo, value) Then
                ChangeTracker.RecordOriginalValue("PeriodNo", Me._periodNo)
                Me._periodNo = value
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property 'PeriodNo
    Private _periodNo As Byte

    <DataMember()>
    Public Property FromDate() As DateTime
        Get
            Return Me._fromDate
        End Get
        Set(ByVal value As DateTime)
            If Not Object.Equals(Me._fromDate, value) Then
                ChangeTracker.RecordOriginalValue("FromDate", Me._fromDate)
                Me._fromDate = value
                OnPropertyChanged("FromDate")
            End If
        End Set
    End Property 'FromDate
    Private _fromDate As DateTime

    <DataMember()>
    Public Property BreakFromDate() As DateTime?
        Get
            Return Me._breakFromDate
        End Get
        Set(ByVal value As DateTime?)
            ' Object.Equals on two null dates returns True, so clearing an already empty break
            ' date records nothing.
            If Not Object.Equals(Me._breakFromDate, value) Then
                ChangeTracker.RecordOriginalValue("BreakFromDate", Me._breakFromDate)
                Me._breakFromDate = value
                OnPropertyChanged("BreakFromDate")
            End If
        End Set
    End Property 'BreakFromDate
    Private _breakFromDate As DateTime?

    <DataMember()>
    Public Property BreakToDate() As DateTime?
        Get
            Return Me._breakToDate
        End Get
        Set(ByVal value As DateTime?)
            If Not Object.Equals(Me._breakToDate, value) Then
                ChangeTracker.RecordOriginalValue("BreakToDate", Me._breakToDate)
                Me._breakToDate = value
                OnPropertyChanged("BreakToDate")
            End If
        End Set
    End Property 'BreakToDate
    Private _breakToDate As DateTime?

    <DataMember()>
    Public Property ToDate() As DateTime
        Get
            Return Me._toDate
        End Get
        Set(ByVal value As DateTime)
            If Not Object.Equals(Me._toDate, value) Then
                ChangeTracker.RecordOriginalValue("ToDate", Me._toDate)
                Me._toDate = value
                OnPropertyChanged("ToDate")
            End If
        End Set
    End Property 'ToDate
    Private _toDate As DateTime

    ''' <summary>
    ''' A Byte, so the session default is limited to 0 through 255, while DefaultMaxSessions is an
    ''' Int16.
    ''' </summary>
    <DataMember()>
    Public Property DefaultSessions() As Byte
        Get
            Return Me._defaultSessions
        End Get
        Set(ByVal value As Byte)
            If Not Object.Equals(Me._defaultSessions, value) Then
                ChangeTracker.RecordOriginalValue("DefaultSessions", Me._defaultSessions)
                Me._defaultSessions = value
                OnPropertyChanged("DefaultSessions")
            End If
        End Set
    End Property 'DefaultSessions
    Private _defaultSessions As Byte

    <DataMember()>
    Public Property DefaultMaxSessions() As Int16
        Get
            Return Me._defaultMaxSessions
        End Get
        Set(ByVal value As Int16)
            If Not Object.Equals(Me._defaultMaxSessions, value) Then
                ChangeTracker.RecordOriginalValue("DefaultMaxSessions", Me._defaultMaxSessions)
                Me._defaultMaxSessions = value
                OnPropertyChanged("DefaultMaxSessions")
            End If
        End Set
    End Property 'DefaultMaxSessions
    Private _defaultMaxSessions As Int16

    <DataMember()>
    Public Property OpenReporting() As Boolean
        Get
            Return Me._openReporting
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(Me._openReporting, value) Then
                ChangeTracker.RecordOriginalValue("OpenReporting", Me._openReporting)
                Me._openReporting = value
                OnPropertyChanged("OpenReporting")
            End If
        End Set
    End Property 'OpenReporting
    Private _openReporting As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblProvisions() As TrackableCollection(Of tblProvision)
        Get
            ' Created on first read with the fixup handler attached, so items added to the default
            ' collection are linked back to this period.
            If Me._tblProvisions Is Nothing Then
                Me._tblProvisions = New TrackableCollection(Of tblProvision)()
                AddHandler Me._tblProvisions.CollectionChanged, AddressOf Me.FixuptblProvisions
            End If
            Return Me._tblProvisions
        End Get
        Set(ByVal value As TrackableCollection(Of tblProvision))
            ' Assigning the same collection instance is a no-op.
            If Not Object.ReferenceEquals(Me._tblProvisions, value) Then
                ' Replacing the whole collection is allowed only while tracking is off, because
                ' the swap is not recorded as additions or removals.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblProvisions IsNot Nothing Then
                    ' The old collection is unhooked so its later changes no longer reach this
                    ' object's fixup.
                    RemoveHandler Me._tblProvisions.CollectionChanged, AddressOf Me.FixuptblProvisions

                End If
                Me._tblProvisions = value
                If Me._tblProvisions IsNot Nothing Then
                    AddHandler Me._tblProvisions.CollectionChanged, AddressOf Me.FixuptblProvisions
                End If
                ' Navigation changes raise PropertyChanged but, unlike OnPropertyChanged, do not
                ' mark the object Modified.
                Me.OnNavigationPropertyChanged("tblProvisions")
            End If
        End Set
    End Property
    Private _tblProvisions As TrackableCollection(Of tblProvision)

    <DataMember()>
    Public Property tblProvisionType() As tblProvisionType
        Get
            Return Me._tblProvisionType
        End Get
        Set(ByVal value As tblProvisionType)
            ' This is a reference comparison. The previous parent is kept so the fixup can detach
            ' this period from it.
            If Me._tblProvisionType IsNot value Then
                Dim previousValue As tblProvisionType = Me._tblProvisionType
                Me._tblProvisionType = value
                Me.FixuptblProvisionType(previousValue)
                Me.OnNavigationPropertyChanged("tblProvisionType")
            End If
        End Set
    End Property
    Private _tblProvisionType As tblProvisionType

#End Region

#Region "ChangeTracking"

#Region "ObjectWithChangeTracker Methods"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept, so a new row stays an insert and a deleted row stays a
        ' delete; any other state, such as Unchanged, becomes Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private but still implements INotifyPropertyChanged, so listeners subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler _
      Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker _
        Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' When the tracker is swapped, the old one is unhooked and the new one hooked, so only
            ' the current tracker's state changes reach HandleObjectStateChanging.
            If Me._changeTracker IsNot Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If Me._changeTracker IsNot Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized keeps the field out of binary serialization; data-contract serialization still
    ''' includes the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

#End Region
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, the links in both directions are cleared, so a deleted period
        ' stays out of its parent's collection.
        If e.NewState = ObjectState.Deleted Then
            Me.ClearNavigationProperties()
        End If
    End Sub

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
        ' This is set before members are filled, so setters and fixups skip cross-object work on a
        ' half-built graph.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' The flag is cleared before tracking is enabled, and tracking starts only after all
        ' members are restored, so restoring them is not recorded as changes.
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' The child links are cleared before the parent link.
        Me.tblProvisions.Clear()
        Me.tblProvisionType = Nothing
    End Sub


#End Region

#Region "Parent Fixup"

    Private Sub FixuptblProvisionType(previousValue As tblProvisionType)
        ' During deserialization both ends of the link come from the stream, so no fixup is
        ' needed.
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblProvisionPeriods.Contains(Me) Then
            previousValue.tblProvisionPeriods.Remove(Me)
        End If

        If Me.tblProvisionType IsNot Nothing Then
            ' The Contains check keeps this period from being listed twice in the parent's
            ' collection.
            If Not Me.tblProvisionType.tblProvisionPeriods.Contains(Me) Then
                Me.tblProvisionType.tblProvisionPeriods.Add(Me)
            End If

            ' Copies the parent's key into the foreign key. The setter then finds the parent's key
            ' equal to the new value, so it keeps the reference it was just given.
            Me.ProvisionType = Me.tblProvisionType.ProvisionType
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the new parent is the recorded original, the change has been reverted and the
            ' entry is dropped; otherwise the previous parent is recorded. For example, A to B
            ' records A, and then B back to A removes that entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso Me.ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType Then
                Me.ChangeTracker.OriginalValues.Remove("tblProvisionType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
            End If
            ' A newly linked parent starts tracking when this period is tracked, so later changes
            ' on either side are recorded.
            If Me.tblProvisionType IsNot Nothing AndAlso Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblProvisionType.StartTracking()
            End If
        End If
    End Sub

#End Region

#Region "Collection Fixup"

    Private Sub FixuptblProvisions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblProvision In e.NewItems
                ' Sets each added item's back-reference to this period.
                item.tblProvisionPeriod = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ' The addition is recorded only after the item is tracked, so both sides keep
                    ' the change.
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProvisions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblProvision In e.OldItems
                ' The back-reference is cleared only while it still points here, so an item
                ' already moved to another period keeps its new link.
                If ReferenceEquals(item.tblProvisionPeriod, Me) Then
                    item.tblProvisionPeriod = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    ' Removals are recorded even when the item's back-reference pointed elsewhere.
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProvisions", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class 'tblProvisionPeriod

End Namespace
