' Defines a serializable resource record that keeps its own change history and keeps its links to
' related objects consistent in both directions. Each scalar setter ignores assignments of an
' equal value, records the old value with the change tracker, and raises PropertyChanged, which
' also moves the tracker's state to Modified. The two reference properties and the two child
' collections run fixup routines that update the other side's tblResources collection or
' tblResource back-pointer, copy foreign keys, and start tracking on the related objects. Fixups
' and key-clearing are skipped while IsDeserializing is set, and tracking is switched on once
' deserialization finishes. The IRecordCard members expose this record to generic code by key,
' description, bindable property names and parent or child types.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Namespace Models
''' <summary>
''' KnownType lets the DataContractSerializer recognise the related entity types it meets in the
''' navigation properties, and IsReference:=True writes shared objects once with references, so the
''' resource-to-location and location-to-resource back-links serialize without looping.
''' </summary>
<KnownType(GetType(tblResourceLocation))>
<KnownType(GetType(tblResourceType))>
<KnownType(GetType(tblResourceHireLoanAssignment))>
<KnownType(GetType(tblResourceRepair))>
<Serializable()>
<DataContract([IsReference]:=True)>
Public Class tblResource
    Implements IRecordCard
    Implements Tortenix.DataObject.Models.IObjectWithChangeTracker
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment here goes through the property setter, so the first one creates the change
    ''' tracker and each value that differs from the field's default is recorded as an original
    ''' value and raises PropertyChanged; what state that leaves depends on the tracker's starting
    ''' state. The ResourceID key check only throws if tracking is already enabled.
    ''' </summary>
    Public Sub New()
        ' A fresh Guid per instance; the DataContractSerializer does not run constructors, so
        ' deserialized and cloned objects keep their serialized ResourceID instead.
        ResourceID = System.Guid.NewGuid()
        ' Nothing converts to Guid.Empty, which equals the field's default, so this setter exits
        ' at its equality check and records nothing; the same happens for the Nothing dates and
        ' the zero numbers below.
        ResourceType = Nothing
        ' Empty strings differ from the Nothing default, so these assignments do take effect; they
        ' also make RecordCardDsc safe to call on a new object, since it reads Length on RefID and
        ' SerialNo.
        SerialNo = ""
        Barcode = ""
        PurchaseDate = Nothing
        Model = ""
        Make = ""
        CurrentValue = 0
        DisposedOfReason = "U"
        DisposedOfDate = Nothing
        Notes = ""
        ResourceStatus = 0
        OriginalValue = 0
        RefID = ""
        ResourceLocation = Nothing
        Supplier = ""
        OrderNo = ""
        SuppliersInvoiceNo = ""
        ResourceFunction = ""
        InsuranceValue = 0
        InsuranceRef = ""
        Owner = ""
        Variation = ""
        LocationSection = ""
        DateLastTested = Nothing
        DateLastStockTake = Nothing
        Condition = ""
        Accessories = ""
    End Sub

#Region "Primitive Properties"

    ''' <summary>
    ''' The key can change freely while tracking is off or the object is still in the Added state;
    ''' any other tracked state rejects a new value with InvalidOperationException, and assigning
    ''' the same value is never an error because the equality check comes first.
    ''' </summary>
    <DataMember()> _
    Public Property ResourceID() As System.Guid
        Get
            Return _resourceID
        End Get
        Set(value As System.Guid)
            ' Object.Equals boxes both Guids and compares their values, so an identical value
            ' leaves the state and events untouched.
            If Not Object.Equals(_resourceID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ResourceID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _resourceID = value
                OnPropertyChanged("ResourceID")
            End If
        End Set
    End Property
    Private _resourceID As System.Guid

    ''' <summary>
    ''' All scalar setters below follow one pattern: compare with Object.Equals, record the old
    ''' value before overwriting it, then notify. For strings the comparison is by value, and
    ''' Nothing and "" count as different, so switching between them is recorded as a change.
    ''' </summary>
    <DataMember()> _
    Public Property SerialNo() As String
        Get
            Return _serialNo
        End Get
        Set(value As String)
            If Not Object.Equals(_serialNo, value) Then
                ' Recorded before the field is overwritten so the tracker sees the pre-change
                ' value, not the new one.
                ChangeTracker.RecordOriginalValue("SerialNo", _serialNo)
                _serialNo = value
                OnPropertyChanged("SerialNo")
            End If
        End Set
    End Property
    Private _serialNo As String

    <DataMember()> _
    Public Property RefID() As String
        Get
            Return _refID
        End Get
        Set(value As String)
            If Not Object.Equals(_refID, value) Then
                ChangeTracker.RecordOriginalValue("RefID", _refID)
                _refID = value
                OnPropertyChanged("RefID")
            End If
        End Set
    End Property
    Private _refID As String

    ''' <summary>
    ''' Nullable dates compare by value; assigning Nothing when the field already has no value is a
    ''' no-op.
    ''' </summary>
    <DataMember()> _
    Public Property PurchaseDate() As System.Nullable(Of System.DateTime)
        Get
            Return _purchaseDate
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Not Object.Equals(_purchaseDate, value) Then
                ChangeTracker.RecordOriginalValue("PurchaseDate", _purchaseDate)
                _purchaseDate = value
                OnPropertyChanged("PurchaseDate")
            End If
        End Set
    End Property
    Private _purchaseDate As System.Nullable(Of System.DateTime)

    <DataMember()> _
    Public Property Model() As String
        Get
            Return _model
        End Get
        Set(value As String)
            If Not Object.Equals(_model, value) Then
                ChangeTracker.RecordOriginalValue("Model", _model)
                _model = value
                OnPropertyChanged("Model")
            End If
        End Set
    End Property
    Private _model As String

    <DataMember()> _
    Public Property Make() As String
        Get
            Return _make
        End Get
        Set(value As String)
            If Not Object.Equals(_make, value) Then
                ChangeTracker.RecordOriginalValue("Make", _make)
                _make = value
                OnPropertyChanged("Make")
            End If
        End Set
    End Property
    Private _make As String

    ''' <summary>
    ''' Decimal values compare numerically through Object.Equals, so 0 and 0.00 count as equal and
    ''' do not mark the object modified.
    ''' </summary>
    <DataMember()> _
    Public Property CurrentValue() As Decimal
        Get
            Return _currentValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_currentValue, value) Then
                ChangeTracker.RecordOriginalValue("CurrentValue", _currentValue)
                _currentValue = value
                OnPropertyChanged("CurrentValue")
            End If
        End Set
    End Property
    Private _currentValue As Decimal

    <DataMember()> _
    Public Property DisposedOfReason() As String
        Get
            Return _disposedOfReason
        End Get
        Set(value As String)
            If Not Object.Equals(_disposedOfReason, value) Then
                ChangeTracker.RecordOriginalValue("DisposedOfReason", _disposedOfReason)
                _disposedOfReason = value
                OnPropertyChanged("DisposedOfReason")
            End If
        End Set
    End Property
    Private _disposedOfReason As String

    <DataMember()> _
    Public Property DisposedOfDate() As System.Nullable(Of System.DateTime)
        Get
            Return _disposedOfDate
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Not Object.Equals(_disposedOfDate, value) Then
                ChangeTracker.RecordOriginalValue("DisposedOfDate", _disposedOfDate)
                _disposedOfDate = value
                OnPropertyChanged("DisposedOfDate")
            End If
        End Set
    End Property
    Private _disposedOfDate As System.Nullable(Of System.DateTime)

    <DataMember()> _
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()> _
    Public Property ResourceStatus() As Integer
        Get
            Return _resourceStatus
        End Get
        Set(value As Integer)
            If Not Object.Equals(_resourceStatus, value) Then
                ChangeTracker.RecordOriginalValue("ResourceStatus", _resourceStatus)
                _resourceStatus = value
                OnPropertyChanged("ResourceStatus")
            End If
        End Set
    End Property
    Private _resourceStatus As Integer

    <DataMember()> _
    Public Property OriginalValue() As Decimal
        Get
            Return _originalValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_originalValue, value) Then
                ChangeTracker.RecordOriginalValue("OriginalValue", _originalValue)
                _originalValue = value
                OnPropertyChanged("OriginalValue")
            End If
        End Set
    End Property
    Private _originalValue As Decimal

    <DataMember()> _
    Public Property Supplier() As String
        Get
            Return _supplier
        End Get
        Set(value As String)
            If Not Object.Equals(_supplier, value) Then
                ChangeTracker.RecordOriginalValue("Supplier", _supplier)
                _supplier = value
                OnPropertyChanged("Supplier")
            End If
        End Set
    End Property
    Private _supplier As String

    <DataMember()> _
    Public Property OrderNo() As String
        Get
            Return _orderNo
        End Get
        Set(value As String)
            If Not Object.Equals(_orderNo, value) Then
                ChangeTracker.RecordOriginalValue("OrderNo", _orderNo)
                _orderNo = value
                OnPropertyChanged("OrderNo")
            End If
        End Set
    End Property
    Private _orderNo As String

    <DataMember()> _
    Public Property SuppliersInvoiceNo() As String
        Get
            Return _suppliersInvoiceNo
        End Get
        Set(value As String)
            If Not Object.Equals(_suppliersInvoiceNo, value) Then
                ChangeTracker.RecordOriginalValue("SuppliersInvoiceNo", _suppliersInvoiceNo)
                _suppliersInvoiceNo = value
                OnPropertyChanged("SuppliersInvoiceNo")
            End If
        End Set
    End Property
    Private _suppliersInvoiceNo As String

    <DataMember()> _
    Public Property ResourceFunction() As String
        Get
            Return _resourceFunction
        End Get
        Set(value As String)
            If Not Object.Equals(_resourceFunction, value) Then
                ChangeTracker.RecordOriginalValue("ResourceFunction", _resourceFunction)
                _resourceFunction = value
                OnPropertyChanged("ResourceFunction")
            End If
        End Set
    End Property
    Private _resourceFunction As String

    <DataMember()> _
    Public Property InsuranceValue() As Decimal
        Get
            Return _insuranceValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_insuranceValue, value) Then
                ChangeTracker.RecordOriginalValue("InsuranceValue", _insuranceValue)
                _insuranceValue = value
                OnPropertyChanged("InsuranceValue")
            End If
        End Set
    End Property
    Private _insuranceValue As Decimal

    <DataMember()> _
    Public Property InsuranceRef() As String
        Get
            Return _insuranceRef
        End Get
        Set(value As String)
            If Not Object.Equals(_insuranceRef, value) Then
                ChangeTracker.RecordOriginalValue("InsuranceRef", _insuranceRef)
                _insuranceRef = value
                OnPropertyChanged("InsuranceRef")
            End If
        End Set
    End Property
    Private _insuranceRef As String

    <DataMember()> _
    Public Property Owner() As String
        Get
            Return _owner
        End Get
        Set(value As String)
            If Not Object.Equals(_owner, value) Then
                ChangeTracker.RecordOriginalValue("Owner", _owner)
                _owner = value
                OnPropertyChanged("Owner")
            End If
        End Set
    End Property
    Private _owner As String

    <DataMember()> _
    Public Property Variation() As String
        Get
            Return _variation
        End Get
        Set(value As String)
            If Not Object.Equals(_variation, value) Then
                ChangeTracker.RecordOriginalValue("Variation", _variation)
                _variation = value
                OnPropertyChanged("Variation")
            End If
        End Set
    End Property
    Private _variation As String

    <DataMember()> _
    Public Property LocationSection() As String
        Get
            Return _locationSection
        End Get
        Set(value As String)
            If Not Object.Equals(_locationSection, value) Then
                ChangeTracker.RecordOriginalValue("LocationSection", _locationSection)
                _locationSection = value
                OnPropertyChanged("LocationSection")
            End If
        End Set
    End Property
    Private _locationSection As String

    <DataMember()> _
    Public Property DateLastTested() As System.Nullable(Of System.DateTime)
        Get
            Return _dateLastTested
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Not Object.Equals(_dateLastTested, value) Then
                ChangeTracker.RecordOriginalValue("DateLastTested", _dateLastTested)
                _dateLastTested = value
                OnPropertyChanged("DateLastTested")
            End If
        End Set
    End Property
    Private _dateLastTested As System.Nullable(Of System.DateTime)

    <DataMember()> _
    Public Property DateLastStockTake() As System.Nullable(Of System.DateTime)
        Get
            Return _dateLastStockTake
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Not Object.Equals(_dateLastStockTake, value) Then
                ChangeTracker.RecordOriginalValue("DateLastStockTake", _dateLastStockTake)
                _dateLastStockTake = value
                OnPropertyChanged("DateLastStockTake")
            End If
        End Set
    End Property
    Private _dateLastStockTake As System.Nullable(Of System.DateTime)

    ''' <summary>
    ''' Foreign key to the related tblResourceType. When it is set to a key that differs from the
    ''' attached tblResourceType object's key, that object is detached so key and reference never
    ''' disagree. Example: with tblResourceType holding key A, setting ResourceType to B clears
    ''' tblResourceType, and its fixup removes this resource from A's tblResources.
    ''' </summary>
    <DataMember()> _
    Public Property ResourceType() As System.Guid
        Get
            Return _resourceType
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_resourceType, value) Then
                ChangeTracker.RecordOriginalValue("ResourceType", _resourceType)
                ' During deserialization the key and the reference arrive in no fixed order, so
                ' the mismatch check is skipped to avoid dropping a reference that is about to be
                ' matched.
                If Not IsDeserializing Then
                    ' When FixuptblResourceType copies the reference's own key into this property,
                    ' the keys match here and the reference is kept, which stops the two setters
                    ' undoing each other.
                    If Me.tblResourceType IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceType.ResourceType, value) Then
                        Me.tblResourceType = Nothing
                    End If
                End If
                _resourceType = value
                OnPropertyChanged("ResourceType")
            End If
        End Set
    End Property
    Private _resourceType As System.Guid

    ''' <summary>
    ''' Same key-to-reference rule as ResourceType, applied to tblResourceLocation.
    ''' </summary>
    <DataMember()> _
    Public Property ResourceLocation() As System.Guid
        Get
            Return _resourceLocation
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_resourceLocation, value) Then
                ChangeTracker.RecordOriginalValue("ResourceLocation", _resourceLocation)
                If Not IsDeserializing Then
                    If Me.tblResourceLocation IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceLocation.ResourceLocation, value) Then
                        Me.tblResourceLocation = Nothing
                    End If
                End If
                _resourceLocation = value
                OnPropertyChanged("ResourceLocation")
            End If
        End Set
    End Property
    Private _resourceLocation As System.Guid

    ''' <summary>
    ''' Archive has no initializer in the constructor, so new objects start with False and no
    ''' recorded change; SetArchive and GetArchive below read and write it.
    ''' </summary>
    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property Barcode() As String
        Get
            Return _barcode
        End Get
        Set(value As String)
            If Not Object.Equals(_barcode, value) Then
                ChangeTracker.RecordOriginalValue("Barcode", _barcode)
                _barcode = value
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property
    Private _barcode As String

    <DataMember()> _
    Public Property Condition() As String
        Get
            Return _condition
        End Get
        Set(value As String)
            If Not Object.Equals(_condition, value) Then
                ChangeTracker.RecordOriginalValue("Condition", _condition)
                _condition = value
                OnPropertyChanged("Condition")
            End If
        End Set
    End Property
    Private _condition As String

    <DataMember()> _
    Public Property Accessories() As String
        Get
            Return _accessories
        End Get
        Set(value As String)
            If Not Object.Equals(_accessories, value) Then
                ChangeTracker.RecordOriginalValue("Accessories", _accessories)
                _accessories = value
                OnPropertyChanged("Accessories")
            End If
        End Set
    End Property
    Private _accessories As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Reference equality is used here, so assigning a different object with the same key still
    ''' counts as a change and runs the fixup.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceLocation() As tblResourceLocation
        Get
            Return _tblResourceLocation
        End Get
        Set(value As tblResourceLocation)
            If Not Object.ReferenceEquals(_tblResourceLocation, value) Then
                Dim previousValue = _tblResourceLocation
                ' The new value is stored before the fixup runs, because FixuptblResourceLocation
                ' reads the current reference through the property and needs the old one only as a
                ' parameter.
                _tblResourceLocation = value
                FixuptblResourceLocation(previousValue)
                ' Navigation changes raise PropertyChanged without moving the tracker to Modified;
                ' the key property changed inside the fixup is what marks the object modified.
                OnNavigationPropertyChanged("tblResourceLocation")
            End If
        End Set
    End Property
    Private _tblResourceLocation As tblResourceLocation

    <DataMember()> _
    Public Property tblResourceType() As tblResourceType
        Get
            Return _tblResourceType
        End Get
        Set(value As tblResourceType)
            If Not Object.ReferenceEquals(_tblResourceType, value) Then
                Dim previousValue = _tblResourceType
                _tblResourceType = value
                FixuptblResourceType(previousValue)
                OnNavigationPropertyChanged("tblResourceType")
            End If
        End Set
    End Property
    Private _tblResourceType As tblResourceType

    ''' <summary>
    ''' Child collection created lazily on first read, with its CollectionChanged handler attached
    ''' at once so that every add or remove goes through FixuptblResourceHireLoanAssignments.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceHireLoanAssignments() As TrackableCollection(Of tblResourceHireLoanAssignment)
        Get
            If _tblResourceHireLoanAssignments Is Nothing Then
                _tblResourceHireLoanAssignments = New TrackableCollection(Of tblResourceHireLoanAssignment)()
                AddHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
            End If
            Return _tblResourceHireLoanAssignments
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanAssignment))
            ' Replacing the whole collection is only allowed while tracking is off, such as during
            ' deserialization; otherwise InvalidOperationException is thrown. The handler is moved
            ' from the old collection to the new one so that only the current collection drives
            ' fixups.
            If Not Object.ReferenceEquals(_tblResourceHireLoanAssignments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanAssignments IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
                End If

                _tblResourceHireLoanAssignments = value

                If _tblResourceHireLoanAssignments IsNot Nothing Then
                    AddHandler _tblResourceHireLoanAssignments.CollectionChanged, AddressOf FixuptblResourceHireLoanAssignments
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanAssignments")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanAssignments As TrackableCollection(Of tblResourceHireLoanAssignment)

    ''' <summary>
    ''' Same lazy creation and replacement rules as tblResourceHireLoanAssignments, with
    ''' FixuptblResourceRepairs as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceRepairs() As TrackableCollection(Of tblResourceRepair)
        Get
            If _tblResourceRepairs Is Nothing Then
                _tblResourceRepairs = New TrackableCollection(Of tblResourceRepair)()
                AddHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
            End If
            Return _tblResourceRepairs
        End Get
        Set(value As TrackableCollection(Of tblResourceRepair))
            If Not Object.ReferenceEquals(_tblResourceRepairs, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceRepairs IsNot Nothing Then
                    RemoveHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
                End If

                _tblResourceRepairs = value

                If _tblResourceRepairs IsNot Nothing Then
                    AddHandler _tblResourceRepairs.CollectionChanged, AddressOf FixuptblResourceRepairs
                End If
                OnNavigationPropertyChanged("tblResourceRepairs")
            End If
        End Set
    End Property
    Private _tblResourceRepairs As TrackableCollection(Of tblResourceRepair)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Any scalar change moves an Unchanged or Modified object to Modified; Added and Deleted are
    ''' kept, so a new record still inserts and a deleted one still deletes even if fields change
    ''' afterwards.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private but implements the interface member, so listeners can subscribe only
    ''' through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker is created lazily on first access, so it is never Nothing when read through this
    ''' property. The setter moves the ObjectStateChanging handler to whatever tracker is assigned,
    ''' including one supplied by serialization.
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
    ''' NonSerialized only affects the binary [Serializable] path; the DataContractSerializer still
    ''' writes the tracker through the DataMember on the property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker is about to enter the Deleted state, all links to related objects are cut
    ''' so that a deleted resource is no longer reachable from its location, type or child records.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod; the key setters and all
    ''' four fixups read it to skip relationship work while the object graph is being rebuilt.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is switched on only after every member has been read, so the values restored during
    ''' deserialization are not recorded as changes. Clone relies on this to return a copy that is
    ''' already being tracked.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Goes through the property setters so each fixup runs and removes this resource from the
    ''' related objects' tblResources collections. The child collections are emptied through Clear,
    ''' and the collection's change notification then reaches the fixup handlers.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblResourceLocation = Nothing
        Me.tblResourceType = Nothing

        Me.tblResourceHireLoanAssignments.Clear()
        Me.tblResourceRepairs.Clear()

    End Sub

    ''' <summary>
    ''' Keeps both sides of the resource-location link in step: removes this resource from the
    ''' previous location's tblResources, adds it to the new one's if it is not already there, and
    ''' copies the new location's key into ResourceLocation. Setting the reference to Nothing leaves
    ''' ResourceLocation unchanged.
    ''' </summary>
    Private Sub FixuptblResourceLocation(previousValue As tblResourceLocation)
        If Me.IsDeserializing Then
            Return
        End If

        ' The Contains checks stop an endless loop when the location's own collection fixup sets
        ' this reference back, and stop the resource being listed twice.
        If previousValue IsNot Nothing AndAlso previousValue.tblResources.Contains(Me) Then
            previousValue.tblResources.Remove(Me)
        End If

        If Me.tblResourceLocation IsNot Nothing Then
            If Not Me.tblResourceLocation.tblResources.Contains(Me) Then
                Me.tblResourceLocation.tblResources.Add(Me)
            End If

            ' Copying the key goes through the ResourceLocation setter, whose mismatch check
            ' passes because the keys now match, so the reference survives.
            Me.ResourceLocation = Me.tblResourceLocation.ResourceLocation
        End If

        ' Reverting to the recorded original reference removes the recorded change instead of
        ' stacking another one. Example: changing from location L1 to L2 records L1; setting L1
        ' back finds L1 as the original and removes the entry.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceLocation") _
                AndAlso (ChangeTracker.OriginalValues("tblResourceLocation") Is Me.tblResourceLocation) Then
                ChangeTracker.OriginalValues.Remove("tblResourceLocation")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceLocation", previousValue)
            End If
            ' A newly attached location that is not yet tracked starts tracking here, so changes
            ' made to it later are recorded as well.
            If Me.tblResourceLocation IsNot Nothing AndAlso Not Me.tblResourceLocation.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceLocation.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblResourceLocation applied to the resource type: detach from the
    ''' previous type's tblResources, attach to the new one, copy its key, and record or cancel the
    ''' original reference.
    ''' </summary>
    Private Sub FixuptblResourceType(previousValue As tblResourceType)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblResources.Contains(Me) Then
            previousValue.tblResources.Remove(Me)
        End If

        If Me.tblResourceType IsNot Nothing Then
            If Not Me.tblResourceType.tblResources.Contains(Me) Then
                Me.tblResourceType.tblResources.Add(Me)
            End If

            Me.ResourceType = Me.tblResourceType.ResourceType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceType") _
                AndAlso (ChangeTracker.OriginalValues("tblResourceType") Is Me.tblResourceType) Then
                ChangeTracker.OriginalValues.Remove("tblResourceType")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceType", previousValue)
            End If
            If Me.tblResourceType IsNot Nothing AndAlso Not Me.tblResourceType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on each change to tblResourceHireLoanAssignments. Added items get their back-reference
    ''' set to this resource and, while tracking is on, are made to track and are recorded as
    ''' additions; removed items are recorded as removals.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanAssignments(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoanAssignment In e.NewItems
                ' Setting the back-reference runs the child's own fixup, which is why the adding
                ' side and the child side must both tolerate being called when the link already
                ' exists.
                item.tblResource = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanAssignments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoanAssignment In e.OldItems
                ' The back-reference is cleared only if it still points here; an item already
                ' moved to another resource keeps its new parent.
                If Object.ReferenceEquals(item.tblResource, Me) Then
                    item.tblResource = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanAssignments", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblResourceHireLoanAssignments for the repair records in
    ''' tblResourceRepairs.
    ''' </summary>
    Private Sub FixuptblResourceRepairs(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceRepair In e.NewItems
                item.tblResource = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceRepairs", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceRepair In e.OldItems
                If Object.ReferenceEquals(item.tblResource, Me) Then
                    item.tblResource = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceRepairs", item)
                End If
            Next
        End If
    End Sub

#Region "RecordCardInterfaceMembers"

    ''' <summary>
    ''' Display text for the record: RefID if it is non-empty, otherwise SerialNo, otherwise a fixed
    ''' message. Both must be non-Nothing because Length is read; example, RefID "" and SerialNo
    ''' "SN1" returns "SN1".
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            If Me.RefID.Length > 0 Then
                Return Me.RefID
            ElseIf Me.SerialNo.Length > 0 Then
                Return Me.SerialNo
            Else
                Return "No RefID Or SerialNo"
            End If
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ResourceID
        End Get
    End Property

    ''' <summary>
    ''' Column name matching the key property, for generic code that queries by RecordCardID.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ResourceID"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    ''' <summary>
    ''' Hands this record to MarkAsDeleted; if that moves the tracker to Deleted,
    ''' HandleObjectStateChanging clears all navigation links.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ObjectWithChangeTrackerExtensions.MarkAsDeleted(Of tblResource)(Me)

    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so it returns the same Guid as ResourceID and
    ''' RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return Me._resourceID
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Resource"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, so callers may change it freely. It holds 28 names: all
    ''' scalar properties including the two foreign keys and Archive, but not ResourceID or any
    ''' navigation property.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim lest As List(Of String) = New List(Of String)
        lest.Add("SerialNo")
        lest.Add("RefID")
        lest.Add("PurchaseDate")
        lest.Add("Model")
        lest.Add("Make")
        lest.Add("CurrentValue")
        lest.Add("DisposedOfReason")
        lest.Add("DisposedOfDate")
        lest.Add("Notes")
        lest.Add("ResourceStatus")
        lest.Add("OriginalValue")
        lest.Add("Supplier")
        lest.Add("OrderNo")
        lest.Add("SuppliersInvoiceNo")
        lest.Add("ResourceFunction")
        lest.Add("InsuranceValue")
        lest.Add("InsuranceRef")
        lest.Add("Owner")
        lest.Add("Variation")
        lest.Add("LocationSection")
        lest.Add("DateLastTested")
        lest.Add("DateLastStockTake")
        lest.Add("ResourceType")
        lest.Add("ResourceLocation")
        lest.Add("Archive")
        lest.Add("Barcode")
        lest.Add("Condition")
        lest.Add("Accessories")
        Return lest
    End Function

    ''' <summary>
    ''' Matching is case-insensitive through ToLower, so "ResourceType" and "RESOURCETYPE" both
    ''' return the tblResourceType type; any name other than the two foreign keys returns Nothing,
    ''' and a Nothing argument throws before the Select runs.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "resourcelocation"
                Return GetType(Tortenix.DataObject.Models.tblResourceLocation)
            Case "resourcetype"
                Return GetType(Tortenix.DataObject.Models.tblResourceType)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return "tblResources"
    End Function

    ''' <summary>
    ''' Dispatches on the exact runtime type, so a subclass of either child type falls to Case Else
    ''' and returns False. Adding through the collection runs the fixup handler, which sets the
    ''' child's back-reference and records the addition.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblResourceHireLoanAssignment)
                Me.tblResourceHireLoanAssignments.Add(Entity)
                Return True
            Case GetType(tblResourceRepair)
                Me.tblResourceRepairs.Add(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns True for a matching type whether or not the entity was actually in the collection;
    ''' False only means the type is not a child type of this resource.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblResourceHireLoanAssignment)
                Me.tblResourceHireLoanAssignments.Remove(Entity)
                Return True
            Case GetType(tblResourceRepair)
                Me.tblResourceRepairs.Remove(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Deep copy by a DataContractSerializer round trip through memory. Everything reachable
    ''' through DataMember properties, including related locations, types and child records, is
    ''' copied with shared references preserved. The copy keeps the same ResourceID and comes back
    ''' with tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim ser As New System.Runtime.Serialization.DataContractSerializer(GetType(tblResource))
        Using ms As New System.IO.MemoryStream
            ser.WriteObject(ms, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            ms.Position = 0
            Return CType(ser.ReadObject(ms), tblResource)
        End Using

    End Function

#End Region

#Region "MagicStuff"

    ''' <summary>
    ''' Members take the values 0 to 9 in declaration order, so Available is 0 and InRepair is 1.
    ''' OutOfService is declared with InRepair's value, so the value 1 has two names and converting
    ''' it back to text may yield either one.
    ''' </summary>
    Public Enum ResourceStatusTypes
        Available
        InRepair
        Disposed
        OnHireToPupil
        OnHireToPupilSchool
        OnHireToSchool
        OnHireToCentre
        OnHireToGroup
        OnHireToTeacher
        OnHireToOrganisation
        ' A resource sent to repair, as the dashboard's resource form names it.
        OutOfService = InRepair
    End Enum

#End Region

End Class

End Namespace
