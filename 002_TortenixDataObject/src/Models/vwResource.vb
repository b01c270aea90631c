' A change-tracked record of a single resource, holding string, decimal, nullable date, Guid,
' integer and Boolean values. Each property setter compares the incoming value with the stored
' one. On a real change it passes the old value to the ObjectChangeTracker, stores the new value
' and calls OnPropertyChanged, which marks the tracker Modified unless it is Added or Deleted and
' then raises PropertyChanged. The tracker is created on first access and wired so that a move to
' Deleted calls ClearNavigationProperties. Clone copies the object by a DataContractSerializer
' round trip, and the deserialization callbacks re-enable change tracking on the copy.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' Serializable covers formatter-based serialization, while DataContract with IsReference makes
    ''' DataContractSerializer write reference ids, so an instance that appears twice in a graph
    ''' comes back as one shared instance rather than two copies.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwResource
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The key is whatever ResourceID holds, so it stays Guid.Empty until ResourceID is
        ''' assigned, and changing ResourceID changes the key the tracker sees.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

            Return Me.ResourceID

        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Dim __result As String = ""

            Return __result

        End Function

        ''' <summary>
        ''' A new list is built on every call, so a caller may add to or remove from the result
        ''' without affecting later calls or this object.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim _props As New List(Of String)

            ' These four names are exactly the Nullable(Of Date) properties below; they are plain
            ' strings, so renaming one of those properties, or adding another nullable date, needs
            ' a matching edit here.
            _props.Add("PurchaseDate")
            _props.Add("DisposedOfDate")
            _props.Add("DateLastTested")
            _props.Add("DateLastStockTake")

            Return _props

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Dim _keyProp As String = ForeignKeyPropertyName.ToLower

            Dim _type As Type = Nothing

            Return _type

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Dim _name As String = ""

            Return _name

        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim _objtype As Type = Entity.GetType
            Dim _result As Boolean = False

            Return _result

        End Function


        ''' <summary>
        ''' Removes the current entity from the appropriate navigation collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim _objtype As Type = Entity.GetType
            Dim _result As Boolean = False

            Return _result

        End Function

        ''' <summary>
        '''  Return a clone of this object
        ''' </summary>
        ''' <remarks>this creates a copy of the original object that can be locked and/or edited
        ''' this gives you the opportunity to detach the object without losing the original values
        ''' required data to make changes and keep them
        ''' </remarks>
        Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' The copy is made by serializing this instance to memory and reading it back, so only
            ' members marked DataMember reach the new object and any field without that attribute
            ' is left at its default.
            Dim _item As vwResource = Nothing

            ' ChangeTracker is itself a DataMember property, so the tracker is written alongside
            ' the scalar values and the copy carries its own deserialized tracker instead of
            ' sharing this one.
            Dim ds As New DataContractSerializer(GetType(vwResource))
            Using ms As New System.IO.MemoryStream()
                ds.WriteObject(ms, Me)
                ' WriteObject leaves the stream positioned at its end; without rewinding to zero,
                ' ReadObject would have nothing left to read.
                ms.Position = 0
                ' ReadObject returns Object, hence the DirectCast; reading also runs
                ' OnDeserializingMethod and OnDeserializedMethod on the new instance, so the clone
                ' finishes with IsDeserializing False and ChangeTrackingEnabled True.
                _item = DirectCast(ds.ReadObject(ms), vwResource)
            End Using

            Return _item

        End Function

#Region "Primitive Properties"

        ''' <summary>
        ''' Every property in this region follows the same setter pattern: equality check, record
        ''' the old value, assign, then notify. Only the name string and the backing field differ,
        ''' and the name string must match the property name exactly.
        ''' </summary>
        <DataMember()>
        Public Overloads Property SerialNo As String
            Get
                Return _serialNo
            End Get
            Set(value As String)
                ' This resolves to the shared Object.Equals, which compares strings by value, so
                ' assigning the same text is a no-op; Nothing and an empty string are not equal,
                ' so replacing Nothing with "" counts as a change.
                If Not Equals(_serialNo, value) Then
                    ' The old value is handed to the tracker before the field is overwritten;
                    ' swapping these two lines would record the new value as the original.
                    ChangeTracker.RecordOriginalValue("SerialNo", _serialNo)
                    _serialNo = value
                    ' Notification comes after assignment, so PropertyChanged handlers reading
                    ' SerialNo already see the new value.
                    OnPropertyChanged("SerialNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Writing a backing field directly skips both RecordOriginalValue and the state change to
        ''' Modified, so code inside the class should go through the property to keep tracking
        ''' accurate.
        ''' </summary>
        Private _serialNo As String

        <DataMember()>
        Public Overloads Property RefID As String
            Get
                Return _refID
            End Get
            Set(value As String)
                If Not Equals(_refID, value) Then
                    ChangeTracker.RecordOriginalValue("RefID", _refID)
                    _refID = value
                    OnPropertyChanged("RefID")
                End If
            End Set
        End Property

        Private _refID As String

        <DataMember()>
        Public Overloads Property PurchaseDate As Nullable(Of Date)
            Get
                Return _purchaseDate
            End Get
            Set(value As Nullable(Of Date))
                ' Both nullables are boxed before comparison; an empty Nullable boxes to Nothing,
                ' so two empty dates compare equal and nothing is recorded, while Nothing against
                ' a date such as 1 March is a change.
                If Not Equals(_purchaseDate, value) Then
                    ChangeTracker.RecordOriginalValue("PurchaseDate", _purchaseDate)
                    _purchaseDate = value
                    OnPropertyChanged("PurchaseDate")
                End If
            End Set
        End Property

        Private _purchaseDate As Nullable(Of Date)

        <DataMember()>
        Public Overloads Property Model As String
            Get
                Return _model
            End Get
            Set(value As String)
                If Not Equals(_model, value) Then
                    ChangeTracker.RecordOriginalValue("Model", _model)
                    _model = value
                    OnPropertyChanged("Model")
                End If
            End Set
        End Property

        Private _model As String

        <DataMember()>
        Public Overloads Property Make As String
            Get
                Return _make
            End Get
            Set(value As String)
                If Not Equals(_make, value) Then
                    ChangeTracker.RecordOriginalValue("Make", _make)
                    _make = value
                    OnPropertyChanged("Make")
                End If
            End Set
        End Property

        Private _make As String

        <DataMember()>
        Public Overloads Property CurrentValue As Decimal
            Get
                Return _currentValue
            End Get
            Set(value As Decimal)
                ' Decimal equality is numeric, so setting 10.00 over a stored 10.0 counts as no
                ' change: nothing is recorded, and the stored value keeps its original scale.
                If Not Equals(_currentValue, value) Then
                    ChangeTracker.RecordOriginalValue("CurrentValue", _currentValue)
                    _currentValue = value
                    OnPropertyChanged("CurrentValue")
                End If
            End Set
        End Property

        Private _currentValue As Decimal

        <DataMember()>
        Public Overloads Property DisposedOfReason As String
            Get
                Return _disposedOfReason
            End Get
            Set(value As String)
                If Not Equals(_disposedOfReason, value) Then
                    ChangeTracker.RecordOriginalValue("DisposedOfReason", _disposedOfReason)
                    _disposedOfReason = value
                    OnPropertyChanged("DisposedOfReason")
                End If
            End Set
        End Property

        Private _disposedOfReason As String

        <DataMember()>
        Public Overloads Property DisposedOfDate As Nullable(Of Date)
            Get
                Return _disposedOfDate
            End Get
            Set(value As Nullable(Of Date))
                If Not Equals(_disposedOfDate, value) Then
                    ChangeTracker.RecordOriginalValue("DisposedOfDate", _disposedOfDate)
                    _disposedOfDate = value
                    OnPropertyChanged("DisposedOfDate")
                End If
            End Set
        End Property

        Private _disposedOfDate As Nullable(Of Date)

        <DataMember()>
        Public Overloads Property ResourceStatus As Integer
            Get
                Return _resourceStatus
            End Get
            Set(value As Integer)
                ' A fresh instance starts at 0, so assigning 0 before any other value is a no-op
                ' and leaves the tracker state untouched.
                If Not Equals(_resourceStatus, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceStatus", _resourceStatus)
                    _resourceStatus = value
                    OnPropertyChanged("ResourceStatus")
                End If
            End Set
        End Property

        Private _resourceStatus As Integer

        <DataMember()>
        Public Overloads Property OriginalValue As Decimal
            Get
                Return _originalValue
            End Get
            Set(value As Decimal)
                If Not Equals(_originalValue, value) Then
                    ChangeTracker.RecordOriginalValue("OriginalValue", _originalValue)
                    _originalValue = value
                    OnPropertyChanged("OriginalValue")
                End If
            End Set
        End Property

        Private _originalValue As Decimal

        <DataMember()>
        Public Overloads Property Supplier As String
            Get
                Return _supplier
            End Get
            Set(value As String)
                If Not Equals(_supplier, value) Then
                    ChangeTracker.RecordOriginalValue("Supplier", _supplier)
                    _supplier = value
                    OnPropertyChanged("Supplier")
                End If
            End Set
        End Property

        Private _supplier As String

        <DataMember()>
        Public Overloads Property OrderNo As String
            Get
                Return _orderNo
            End Get
            Set(value As String)
                If Not Equals(_orderNo, value) Then
                    ChangeTracker.RecordOriginalValue("OrderNo", _orderNo)
                    _orderNo = value
                    OnPropertyChanged("OrderNo")
                End If
            End Set
        End Property

        Private _orderNo As String

        <DataMember()>
        Public Overloads Property SuppliersInvoiceNo As String
            Get
                Return _suppliersInvoiceNo
            End Get
            Set(value As String)
                If Not Equals(_suppliersInvoiceNo, value) Then
                    ChangeTracker.RecordOriginalValue("SuppliersInvoiceNo", _suppliersInvoiceNo)
                    _suppliersInvoiceNo = value
                    OnPropertyChanged("SuppliersInvoiceNo")
                End If
            End Set
        End Property

        Private _suppliersInvoiceNo As String

        <DataMember()>
        Public Overloads Property ResourceFunction As String
            Get
                Return _resourceFunction
            End Get
            Set(value As String)
                If Not Equals(_resourceFunction, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceFunction", _resourceFunction)
                    _resourceFunction = value
                    OnPropertyChanged("ResourceFunction")
                End If
            End Set
        End Property

        Private _resourceFunction As String

        <DataMember()>
        Public Overloads Property InsuranceValue As Decimal
            Get
                Return _insuranceValue
            End Get
            Set(value As Decimal)
                If Not Equals(_insuranceValue, value) Then
                    ChangeTracker.RecordOriginalValue("InsuranceValue", _insuranceValue)
                    _insuranceValue = value
                    OnPropertyChanged("InsuranceValue")
                End If
            End Set
        End Property

        Private _insuranceValue As Decimal

        <DataMember()>
        Public Overloads Property InsuranceRef As String
            Get
                Return _insuranceRef
            End Get
            Set(value As String)
                If Not Equals(_insuranceRef, value) Then
                    ChangeTracker.RecordOriginalValue("InsuranceRef", _insuranceRef)
                    _insuranceRef = value
                    OnPropertyChanged("InsuranceRef")
                End If
            End Set
        End Property

        Private _insuranceRef As String

        <DataMember()>
        Public Overloads Property Owner As String
            Get
                Return _owner
            End Get
            Set(value As String)
                If Not Equals(_owner, value) Then
                    ChangeTracker.RecordOriginalValue("Owner", _owner)
                    _owner = value
                    OnPropertyChanged("Owner")
                End If
            End Set
        End Property

        Private _owner As String

        <DataMember()>
        Public Overloads Property Variation As String
            Get
                Return _variation
            End Get
            Set(value As String)
                If Not Equals(_variation, value) Then
                    ChangeTracker.RecordOriginalValue("Variation", _variation)
                    _variation = value
                    OnPropertyChanged("Variation")
                End If
            End Set
        End Property

        Private _variation As String

        <DataMember()>
        Public Overloads Property LocationSection As String
            Get
                Return _locationSection
            End Get
            Set(value As String)
                If Not Equals(_locationSection, value) Then
                    ChangeTracker.RecordOriginalValue("LocationSection", _locationSection)
                    _locationSection = value
                    OnPropertyChanged("LocationSection")
                End If
            End Set
        End Property

        Private _locationSection As String

        <DataMember()>
        Public Overloads Property DateLastTested As Nullable(Of Date)
            Get
                Return _dateLastTested
            End Get
            Set(value As Nullable(Of Date))
                If Not Equals(_dateLastTested, value) Then
                    ChangeTracker.RecordOriginalValue("DateLastTested", _dateLastTested)
                    _dateLastTested = value
                    OnPropertyChanged("DateLastTested")
                End If
            End Set
        End Property

        Private _dateLastTested As Nullable(Of Date)

        <DataMember()>
        Public Overloads Property DateLastStockTake As Nullable(Of Date)
            Get
                Return _dateLastStockTake
            End Get
            Set(value As Nullable(Of Date))
                If Not Equals(_dateLastStockTake, value) Then
                    ChangeTracker.RecordOriginalValue("DateLastStockTake", _dateLastStockTake)
                    _dateLastStockTake = value
                    OnPropertyChanged("DateLastStockTake")
                End If
            End Set
        End Property

        Private _dateLastStockTake As Nullable(Of Date)

        <DataMember()>
        Public Overloads Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                ' The default is False, so setting Archive to False on a new object raises no
                ' event and does not mark it Modified; only a real flip is tracked.
                If Not Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _archive As Boolean

        <DataMember()>
        Public Overloads Property Barcode As String
            Get
                Return _barcode
            End Get
            Set(value As String)
                If Not Equals(_barcode, value) Then
                    ChangeTracker.RecordOriginalValue("Barcode", _barcode)
                    _barcode = value
                    OnPropertyChanged("Barcode")
                End If
            End Set
        End Property

        Private _barcode As String

        <DataMember()>
        Public Overloads Property ResourceTypeDsc As String
            Get
                Return _resourceTypeDsc
            End Get
            Set(value As String)
                If Not Equals(_resourceTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceTypeDsc", _resourceTypeDsc)
                    _resourceTypeDsc = value
                    OnPropertyChanged("ResourceTypeDsc")
                End If
            End Set
        End Property

        Private _resourceTypeDsc As String

        <DataMember()>
        Public Overloads Property ResourceGroupDsc As String
            Get
                Return _resourceGroupDsc
            End Get
            Set(value As String)
                If Not Equals(_resourceGroupDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceGroupDsc", _resourceGroupDsc)
                    _resourceGroupDsc = value
                    OnPropertyChanged("ResourceGroupDsc")
                End If
            End Set
        End Property

        Private _resourceGroupDsc As String

        <DataMember()>
        Public Overloads Property ResourceCategoryDsc As String
            Get
                Return _resourceCategoryDsc
            End Get
            Set(value As String)
                If Not Equals(_resourceCategoryDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceCategoryDsc", _resourceCategoryDsc)
                    _resourceCategoryDsc = value
                    OnPropertyChanged("ResourceCategoryDsc")
                End If
            End Set
        End Property

        Private _resourceCategoryDsc As String

        <DataMember()>
        Public Overloads Property ResourceLocationDsc As String
            Get
                Return _resourceLocationDsc
            End Get
            Set(value As String)
                If Not Equals(_resourceLocationDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceLocationDsc", _resourceLocationDsc)
                    _resourceLocationDsc = value
                    OnPropertyChanged("ResourceLocationDsc")
                End If
            End Set
        End Property

        Private _resourceLocationDsc As String

        ''' <summary>
        ''' ResourceID is also what EntityKey returns, so a change here is recorded like any other
        ''' value and alters the object's key at the same moment.
        ''' </summary>
        <DataMember()>
        Public Overloads Property ResourceID As Guid
            Get
                Return _resourceID
            End Get
            Set(value As Guid)
                ' Guid.Empty is the default, so assigning Guid.Empty to a fresh object does
                ' nothing, while assigning any other Guid records Guid.Empty as the original
                ' value.
                If Not Equals(_resourceID, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceID", _resourceID)
                    _resourceID = value
                    OnPropertyChanged("ResourceID")
                End If
            End Set
        End Property

        Private _resourceID As Guid

        ''' <summary>
        ''' The Guid values and the matching ...Dsc text values are separate fields with no link in
        ''' this class; setting one does not update the other, and each is tracked independently.
        ''' </summary>
        <DataMember()>
        Public Overloads Property ResourceType As Guid
            Get
                Return _resourceType
            End Get
            Set(value As Guid)
                If Not Equals(_resourceType, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceType", _resourceType)
                    _resourceType = value
                    OnPropertyChanged("ResourceType")
                End If
            End Set
        End Property

        Private _resourceType As Guid

        <DataMember()>
        Public Overloads Property ResourceLocation As Guid
            Get
                Return _resourceLocation
            End Get
            Set(value As Guid)
                If Not Equals(_resourceLocation, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceLocation", _resourceLocation)
                    _resourceLocation = value
                    OnPropertyChanged("ResourceLocation")
                End If
            End Set
        End Property

        Private _resourceLocation As Guid

        <DataMember()>
        Public Overloads Property ResourceGroup As Guid
            Get
                Return _resourceGroup
            End Get
            Set(value As Guid)
                If Not Equals(_resourceGroup, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                    _resourceGroup = value
                    OnPropertyChanged("ResourceGroup")
                End If
            End Set
        End Property

        Private _resourceGroup As Guid

        <DataMember()>
        Public Overloads Property ResourceCategory As Guid
            Get
                Return _resourceCategory
            End Get
            Set(value As Guid)
                If Not Equals(_resourceCategory, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceCategory", _resourceCategory)
                    _resourceCategory = value
                    OnPropertyChanged("ResourceCategory")
                End If
            End Set
        End Property

        Private _resourceCategory As Guid

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' Fix for Raise-PropertyChanged
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Only Unchanged or already Modified objects move to Modified; an Added object stays
            ' Added and a Deleted one stays Deleted, so an edit after creation or deletion does
            ' not change how the tracker will treat it.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised after the state update, so handlers that inspect
            ' ChangeTracker.State already see Modified.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state, so a navigation change alone
        ''' never marks this object Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private yet bound to INotifyPropertyChanged.PropertyChanged, so outside code
        ''' can subscribe only through an INotifyPropertyChanged reference, not through vwResource
        ''' directly.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized affects only formatter-based serialization, where the field is skipped and
        ''' the getter builds a fresh tracker on next access; the DataContract path carries the
        ''' tracker through the DataMember property instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily on first access, including on an instance built by
                ' deserialization that arrived with none, and the state handler is wired in the
                ' same step so no tracker exists here without it.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    ' RemoveHandler works with a freshly built delegate because delegates compare
                    ' equal when they share target and method, so the old tracker stops calling
                    ' back into this object.
                    RemoveHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If

                ' Assigning Nothing is allowed; the next read of ChangeTracker then creates a new
                ' tracker with the handler attached.
                _changeTracker = value

                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf HandleObjectStateChanging)
                End If


            End Set
        End Property

        ''' <summary>
        ''' Reacts only when the tracker announces a change to Deleted; every other state transition
        ''' passes through untouched.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ' ********************************************************************************
        ' *** Comment out the method below if you are not Change Tracking your entities **
        ' ********************************************************************************

        ' This entity supports change-tracking and INotifyPropertyChanged through the
        ' Snapshot Change-Tracking pattern and IObjectWithChangeTracker interface and
        ' the helper methods provided by ObjectChangeTracker class.
        ' Learn more at https://go.microsoft.com/fwlink/?linkid=832156

        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Readable by derived classes but set only here, via the two serialization callbacks, so
        ''' it is True only between OnDeserializing and OnDeserialized.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer calls this before any member is read, so IsDeserializing is True while
        ''' the DataMember setters run during deserialization.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on only after all members are restored, so any object returned
            ' by deserialization, including every Clone result, leaves with ChangeTrackingEnabled
            ' True.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub


#End Region

        ''' <summary>
        ''' This class gives it an empty body; it is called from HandleObjectStateChanging when the
        ''' state becomes Deleted, so a derived class overriding it decides what, if anything, is
        ''' detached at that point.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

    End Class

End Namespace
