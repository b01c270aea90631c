' Represents one teacher contract record as a self-tracking entity: a Guid key, a description and
' an archive flag, plus child collections of contract years, year allowances and teachers. Scalar
' setters store the old value in the shared ChangeTracker and move the state to Modified through
' OnPropertyChanged. Each collection is wired to a fixup handler that sets the child's
' back-reference, starts tracking on the child and records additions or removals. When the
' tracker's state changes to Deleted, all three collections are cleared, and year and allowance
' children are subscribed to that same event. Fixup is suspended while deserializing, and tracking
' is switched on afterwards, which Clone relies on.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so the cycle between this
''' contract and children pointing back to it serializes without recursing forever; the KnownType
''' entries let the serializer resolve the child types.
''' </summary>
<Serializable()> _
<System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblTeacherContractYear))> _
<System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblTeacherContractYearAllowance))> _
<System.Runtime.Serialization.KnownType(GetType(Tortenix.DataObject.Models.tblTeacher))> _
<System.Runtime.Serialization.DataContract(IsReference:=True)> _
Public Class tblTeacherContract
    Implements IRecordCard
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Once tracking is on and the state is anything but Added, changing it throws.
    ''' For example, a loaded, tracked record in state Unchanged cannot get a new Guid, but a
    ''' freshly added one can.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherContract As Guid
        Get
            Return _teacherContract
        End Get
        Set(ByVal value As Guid)
            ' Assigning the current value does nothing, so it neither raises PropertyChanged nor
            ' marks the record Modified.
            If Not Equals(_teacherContract, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TeacherContract' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _teacherContract = value
                ' Unlike the other scalar setters, no original value is recorded for the key
                ' before it changes.
                OnPropertyChanged("TeacherContract")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property TeacherContractDsc As String
        Get
            Return _teacherContractDsc
        End Get
        Set(ByVal value As String)
            If Not Equals(_teacherContractDsc, value) Then
                ' This must run before the field is overwritten, because it captures the value the
                ' record had before this edit.
                ChangeTracker.RecordOriginalValue("TeacherContractDsc", _teacherContractDsc)
                _teacherContractDsc = value
                OnPropertyChanged("TeacherContractDsc")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both assignments go through the property setters, so the key check and OnPropertyChanged run
    ''' during construction and the change tracker is created lazily here. The description starts as
    ''' an empty string rather than Nothing.
    ''' </summary>
    Public Sub New()
        TeacherContract = Guid.NewGuid
        TeacherContractDsc = ""

    End Sub

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' The first read creates an empty collection and subscribes the fixup handler, so callers
    ''' never receive Nothing, and items added through the getter are always fixed up.
    ''' </summary>
    <DataMember()> _
    Public Property tblTeacherContractYears As TrackableCollection(Of tblTeacherContractYear)
        Get
            If _tblTeacherContractYears Is Nothing Then
                _tblTeacherContractYears = New TrackableCollection(Of tblTeacherContractYear)()
                AddHandler _tblTeacherContractYears.CollectionChanged, AddressOf FixuptblTeacherContractYears
            End If
            Return _tblTeacherContractYears
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherContractYear))
            If Not ReferenceEquals(_tblTeacherContractYears, value) Then
                ' Swapping the whole collection is refused while tracking, because a swap raises
                ' no per-item CollectionChanged and so would not be recorded as additions or
                ' removals.
                If ChangeTracker.ChangeTrackingEnabled Then Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")

                ' The old collection's handler and each old item's cascade-delete subscription are
                ' detached first, so items of a discarded collection stop reacting to this
                ' object's state changes.
                If _tblTeacherContractYears IsNot Nothing Then
                    RemoveHandler _tblTeacherContractYears.CollectionChanged, AddressOf FixuptblTeacherContractYears
                    For Each Item As tblTeacherContractYear In _tblTeacherContractYears
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                    Next
                End If
                _tblTeacherContractYears = value
                If _tblTeacherContractYears IsNot Nothing Then
                    AddHandler _tblTeacherContractYears.CollectionChanged, AddressOf FixuptblTeacherContractYears
                    ' Items already in the incoming collection raise no CollectionChanged, so
                    ' their cascade-delete subscriptions are added by hand here; their
                    ' back-reference is not touched.
                    For Each item As tblTeacherContractYear In _tblTeacherContractYears
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                ' Raises PropertyChanged without changing the tracker state, unlike scalar
                ' changes.
                OnNavigationPropertyChanged("tblTeacherContractYears")
            End If
        End Set
    End Property
    Private _tblTeacherContractYears As TrackableCollection(Of tblTeacherContractYear)

    ''' <summary>
    ''' Follows the same lazy-create, swap and subscription pattern as tblTeacherContractYears,
    ''' applied to allowances.
    ''' </summary>
    <DataMember()> _
    Public Property tblTeacherContractYearAllowances As TrackableCollection(Of tblTeacherContractYearAllowance)
        Get
            If _tblTeacherContractYearAllowances Is Nothing Then
                _tblTeacherContractYearAllowances = New TrackableCollection(Of tblTeacherContractYearAllowance)()
                AddHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
            End If
            Return _tblTeacherContractYearAllowances
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherContractYearAllowance))
            If Not ReferenceEquals(_tblTeacherContractYearAllowances, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")

                If _tblTeacherContractYearAllowances IsNot Nothing Then
                    RemoveHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
                    For Each Item As tblTeacherContractYearAllowance In _tblTeacherContractYearAllowances
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf Item.HandleCascadeDelete
                    Next
                End If
                _tblTeacherContractYearAllowances = value
                If _tblTeacherContractYearAllowances IsNot Nothing Then
                    AddHandler _tblTeacherContractYearAllowances.CollectionChanged, AddressOf FixuptblTeacherContractYearAllowances
                    For Each item As tblTeacherContractYearAllowance In _tblTeacherContractYearAllowances
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                OnNavigationPropertyChanged("tblTeacherContractYearAllowances")
            End If
        End Set
    End Property
    Private _tblTeacherContractYearAllowances As TrackableCollection(Of tblTeacherContractYearAllowance)

    ''' <summary>
    ''' Teachers get no HandleCascadeDelete wiring, either here or in FixuptblTeachers. On delete
    ''' they are only detached through ClearNavigationProperties.
    ''' </summary>
    <DataMember()> _
    Public Property tblTeachers As TrackableCollection(Of tblTeacher)
        Get
            If _tblTeachers Is Nothing Then
                _tblTeachers = New TrackableCollection(Of tblTeacher)()
                AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
            End If
            Return _tblTeachers
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacher))
            If Not ReferenceEquals(_tblTeachers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")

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
    Private _tblTeachers As TrackableCollection(Of tblTeacher)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added stays Added, because the record is still a new insert, and Deleted stays Deleted; any
    ''' other state, such as Unchanged, becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used for collection swaps, so replacing a navigation collection notifies bindings but never
    ''' marks the record Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker is created lazily with the delete handler attached. The setter moves that
    ''' subscription to the new tracker, so a replaced tracker does not keep calling into this
    ''' object. DataContract serialization carries the tracker through this DataMember property,
    ''' while NonSerialized on the field applies only to field-based serializers.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker reports a move to Deleted, all three collections are emptied. Removals go
    ''' through the fixup handlers, which null back-references that still point here and record
    ''' removals while tracking.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the serialization callbacks. While it is True, the fixup handlers return at
    ''' once, because the serializer rebuilds collections and back-references itself and must not
    ''' have them recorded as new additions.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The rehydrated object, for instance the result of Clone, starts with tracking enabled,
        ' so later edits and key changes follow the tracked rules.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Reading each property first creates an empty collection if none exists yet, so clearing
    ''' never meets Nothing.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblTeacherContractYears.Clear()
        tblTeacherContractYearAllowances.Clear()
        tblTeachers.Clear()

    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' For each added year, the back-reference is pointed here and, only while this object is
    ''' tracking, the child's tracking is started and the addition recorded. For each removed year,
    ''' the reverse steps are taken.
    ''' </summary>
    Private Sub FixuptblTeacherContractYears(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then Return

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherContractYear In e.NewItems
                item.tblTeacherContract = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractYears", item)
                End If
                ' Subscribed whether or not tracking is on, so a later delete of this contract
                ' reaches every year currently in the collection.
                AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherContractYear In e.OldItems
                ' The back-reference is cleared only if it still points here, so an item already
                ' moved to another contract keeps its new parent.
                If ReferenceEquals(item.tblTeacherContract, Me) Then
                    item.tblTeacherContract = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractYears", item)
                End If
                RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same fixup steps as FixuptblTeacherContractYears to allowance items, recorded
    ''' under the "tblTeacherContractYearAllowances" name.
    ''' </summary>
    Private Sub FixuptblTeacherContractYearAllowances(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then Return

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherContractYearAllowance In e.NewItems
                item.tblTeacherContract = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherContractYearAllowances", item)
                End If
                AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherContractYearAllowance In e.OldItems
                If ReferenceEquals(item.tblTeacherContract, Me) Then
                    item.tblTeacherContract = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherContractYearAllowances", item)
                End If
                RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same fixup steps as the other two handlers, except that teachers get no
    ''' cascade-delete subscription.
    ''' </summary>
    Private Sub FixuptblTeachers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then Return

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacher In e.NewItems
                item.tblTeacherContract = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeachers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacher In e.OldItems
                If ReferenceEquals(item.tblTeacherContract, Me) Then
                    item.tblTeacherContract = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeachers", item)
                End If
            Next
        End If
    End Sub

#End Region
 
    ''' <summary>
    ''' Exposes the description to IRecordCard consumers, as RecordCardID below exposes the key.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return TeacherContractDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return TeacherContract
        End Get
    End Property

    ''' <summary>
    ''' The hard-coded name matches the key property TeacherContract.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "TeacherContract"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive setter, so the old value is recorded and the state may become
    ''' Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Deletion is left to MarkAllAsDeleted instead of setting the tracker state directly.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field, so it returns the same Guid as RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _teacherContract
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Teacher Contract"
    End Function

    ''' <summary>
    ''' Lists only the editable scalars; the key and the navigation collections are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Properties As New List(Of String)
        Properties.Add("TeacherContractDsc")
        Properties.Add("Archive")
        Return Properties
    End Function

    ''' <summary>
    ''' Returns Nothing for any name, as none of this entity's primitive properties is a foreign
    ''' key. A Nothing argument throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim lForeignKeyPropertyName = ForeignKeyPropertyName.ToLower
        Return Nothing
    End Function

#Region "Key"

    Private _teacherContract As Guid

#End Region
 
#Region "Property"

    Private _teacherContractDsc As String
    Private _archive As Boolean

#End Region

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Dispatch compares the exact runtime Type, so an instance of a derived type falls to Case
    ''' Else and returns False. Example: passing a tblTeacher adds it to tblTeachers,
    ''' FixuptblTeachers points its tblTeacherContract here, and the call returns True.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            
            Case GetType(tblTeacherContractYear)
                tblTeacherContractYears.Add(Entity)
                Return True
            
            Case GetType(tblTeacherContractYearAllowance)
                tblTeacherContractYearAllowances.Add(Entity)
                Return True
            
            Case GetType(tblTeacher)
                tblTeachers.Add(Entity)
                Return True
            
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns True for any matching type even when the entity was not in the collection, since the
    ''' result of Remove is not checked. Removal runs the fixup, which clears the back-reference
    ''' when it still points here.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            
            Case GetType(tblTeacherContractYear)
                tblTeacherContractYears.Remove(Entity)
                Return True
            
            Case GetType(tblTeacherContractYearAllowance)
                tblTeacherContractYearAllowances.Remove(Entity)
                Return True
            
            Case GetType(tblTeacher)
                tblTeachers.Remove(Entity)
                Return True
            
            Case Else
                Return False
        End Select
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Performs a deep copy by a DataContract round trip: the navigation collections are
        ' DataMembers, so children are serialized along with this record. The copy keeps the same
        ' key Guid and, through OnDeserializedMethod, comes back with tracking enabled.
        Dim serializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblTeacherContract))
        Using stream As New IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find nothing to read.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblTeacherContract)
        End Using
    End Function

End Class
End Namespace
