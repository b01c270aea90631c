' Models a product record as a self-tracking entity. Scalar setters record original values in an
' ObjectChangeTracker and move its state to Modified. Reference navigation properties to ledger
' code, product group and VAT code keep their foreign-key Guids and each parent's tblProducts
' collection in step through the Fixup methods. The opportunity-line and quote-line collections
' run fixup handlers that set each line's tblProduct back-reference. While deserializing,
' IsDeserializing suppresses fixups and foreign-key clearing; when it finishes, tracking is
' switched on. IRecordCard members expose the description, key and archive flag, and Clone copies
' the object through DataContractSerializer.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblLedgerCode))>
<KnownType(GetType(tblOpportunityLine))>
<KnownType(GetType(tblProductGroup))>
<KnownType(GetType(tblVATCode))>
<KnownType(GetType(tblQuoteLine))>
Public Class tblProduct
Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

  ''' <summary>
  ''' Gives each new product a fresh Guid key. Assignments that equal the field's default value
  ''' (UnitPrice 0D, and the Guid properties set to Nothing) fail the Equals check and do nothing.
  ''' ProductDsc and UnitOfSale start as Nothing, so setting them to "" records an original value
  ''' and raises PropertyChanged.
  ''' </summary>
  Public Sub New()
    Product = Guid.NewGuid()
    ProductDsc = ""
    UnitOfSale = ""
    UnitPrice = 0D
    ProductGroup = Nothing
    VATCode = Nothing
    LedgerCodeID = Nothing
  End Sub

#Region "Primitive Properties"
  Private _product As Guid
  Private _productGroup As Guid
  Private _productDsc As String
  Private _vATCode As Guid
  Private _ledgerCodeID As Guid
  Private _archive As Boolean
  Private _unitOfSale As String
  Private _unitPrice As Decimal

  <DataMember>
  Public Property Product As Guid
    Get
      Return _product
    End Get
    Set(value As Guid)
      ' Product is the key. Once tracking is on, it may only change while the tracker state is
      ' Added; an unchanged value passes silently.
      If Not Equals(_product, value) Then
        If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
          Throw New InvalidOperationException("The property 'Product' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
        End If
        _product = value
        OnPropertyChanged("Product")
      End If
    End Set
  End Property

  <DataMember>
  Public Property ProductGroup As Guid
    Get
      Return _productGroup
    End Get
    Set(value As Guid)
      If Not Equals(_productGroup, value) Then
        ' The old Guid is recorded before it is overwritten. If a loaded tblProductGroup carries a
        ' different key, that object is detached; setting it to Nothing runs FixuptblProductGroup,
        ' which removes this product from its tblProducts. When FixuptblProductGroup itself writes
        ' this property, the keys already match, so nothing is detached and no loop occurs.
        ChangeTracker.RecordOriginalValue("ProductGroup", _productGroup)
        ' During deserialization the key and the navigation object can arrive in either order, so
        ' the mismatch check is skipped to keep a half-built graph intact.
        If Not IsDeserializing Then
          If Me.tblProductGroup IsNot Nothing AndAlso Not Equals(Me.tblProductGroup.ProductGroup, value) Then
            Me.tblProductGroup = Nothing
          End If
        End If
        _productGroup = value
        OnPropertyChanged("ProductGroup")
      End If
    End Set
  End Property

  <DataMember>
  Public Property ProductDsc As String
    Get
      Return _productDsc
    End Get
    Set(value As String)
      If Not Equals(_productDsc, value) Then
        ChangeTracker.RecordOriginalValue("ProductDsc", _productDsc)
        _productDsc = value
        OnPropertyChanged("ProductDsc")
      End If
    End Set
  End Property

  <DataMember>
  Public Property VATCode As Guid
    Get
      Return _vATCode
    End Get
    Set(value As Guid)
      If Not Equals(_vATCode, value) Then
        ' Same pattern as ProductGroup: record the old value, then drop a loaded tblVATCode whose
        ' key no longer matches.
        ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
        If Not IsDeserializing Then
          If Me.tblVATCode IsNot Nothing AndAlso Not Equals(Me.tblVATCode.VATCode, value) Then
            Me.tblVATCode = Nothing
          End If
        End If
        _vATCode = value
        OnPropertyChanged("VATCode")
      End If
    End Set
  End Property

  <DataMember>
  Public Property LedgerCodeID As Guid
    Get
      Return _ledgerCodeID
    End Get
    Set(value As Guid)
      If Not Equals(_ledgerCodeID, value) Then
        ' Same pattern for the ledger code, comparing against tblLedgerCode.LedgerCodeId.
        ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
        If Not IsDeserializing Then
          If Me.tblLedgerCode IsNot Nothing AndAlso Not Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
            Me.tblLedgerCode = Nothing
          End If
        End If
        _ledgerCodeID = value
        OnPropertyChanged("LedgerCodeID")
      End If
    End Set
  End Property

  <DataMember>
  Public Property Archive As Boolean
    Get
      Return _archive
    End Get
    Set(value As Boolean)
      If Not Equals(_archive, value) Then
        ChangeTracker.RecordOriginalValue("Archive", _archive)
        _archive = value
        OnPropertyChanged("Archive")
      End If
    End Set
  End Property

  <DataMember>
  Public Property UnitOfSale As String
    Get
      Return _unitOfSale
    End Get
    Set(value As String)
      If Not Equals(_unitOfSale, value) Then
        ChangeTracker.RecordOriginalValue("UnitOfSale", _unitOfSale)
        _unitOfSale = value
        OnPropertyChanged("UnitOfSale")
      End If
    End Set
  End Property

  <DataMember>
  Public Property UnitPrice As Decimal
    Get
      Return _unitPrice
    End Get
    Set(value As Decimal)
      If Not Equals(_unitPrice, value) Then
        ChangeTracker.RecordOriginalValue("UnitPrice", _unitPrice)
        _unitPrice = value
        OnPropertyChanged("UnitPrice")
      End If
    End Set
  End Property

#End Region

#Region "Navigation Properties"
  Private _tblLedgerCode As tblLedgerCode
  Private _tblOpportunityLines As TrackableCollection(Of tblOpportunityLine)
  Private _tblProductGroup As tblProductGroup
  Private _tblVATCode As tblVATCode
  Private _tblQuoteLines As TrackableCollection(Of tblQuoteLine)

  <DataMember>
  Public Property tblLedgerCode As tblLedgerCode
    Get
      Return _tblLedgerCode
    End Get
    Set(value As tblLedgerCode)
      ' Compares references, so assigning an equal but distinct object still counts as a change.
      If _tblLedgerCode IsNot value Then
        Dim previousValue As tblLedgerCode = _tblLedgerCode
        _tblLedgerCode = value
        ' Fixup runs after the field is updated because it reads the new parent through the
        ' property and gets the old one from previousValue. OnNavigationPropertyChanged does not
        ' touch the tracker state.
        FixuptblLedgerCode(previousValue)
        OnNavigationPropertyChanged("tblLedgerCode")
      End If
    End Set
  End Property

  <DataMember>
  Public Property tblOpportunityLines As TrackableCollection(Of tblOpportunityLine)
    Get
      ' Created on first read, with the fixup handler attached, so callers never see Nothing here.
      If _tblOpportunityLines Is Nothing Then
        _tblOpportunityLines = New TrackableCollection(Of tblOpportunityLine)()
        AddHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
      End If
      Return _tblOpportunityLines
    End Get
    Set(value As TrackableCollection(Of tblOpportunityLine))
      If Not ReferenceEquals(_tblOpportunityLines, value) Then
        ' Swapping the collection object is allowed only while tracking is off. The fixup handler
        ' is moved from the old collection to the new one, so later adds and removes on the new
        ' collection still set back-references. Setting Nothing makes the next read create an
        ' empty collection.
        If ChangeTracker.ChangeTrackingEnabled Then
          Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
        End If
        If _tblOpportunityLines IsNot Nothing Then
          RemoveHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
        End If
        _tblOpportunityLines = value
        If _tblOpportunityLines IsNot Nothing Then
          AddHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
        End If
        OnNavigationPropertyChanged("tblOpportunityLines")
      End If
    End Set
  End Property

  <DataMember>
  Public Property tblProductGroup As tblProductGroup
    Get
      Return _tblProductGroup
    End Get
    Set(value As tblProductGroup)
      If _tblProductGroup IsNot value Then
        Dim previousValue As tblProductGroup = _tblProductGroup
        _tblProductGroup = value
        FixuptblProductGroup(previousValue)
        OnNavigationPropertyChanged("tblProductGroup")
      End If
    End Set
  End Property

  <DataMember>
  Public Property tblVATCode As tblVATCode
    Get
      Return _tblVATCode
    End Get
    Set(value As tblVATCode)
      If _tblVATCode IsNot value Then
        Dim previousValue As tblVATCode = _tblVATCode
        _tblVATCode = value
        FixuptblVATCode(previousValue)
        OnNavigationPropertyChanged("tblVATCode")
      End If
    End Set
  End Property

  <DataMember>
  Public Property tblQuoteLines As TrackableCollection(Of tblQuoteLine)
    Get
      ' Lazy creation as for tblOpportunityLines, wired to FixuptblQuoteLines.
      If _tblQuoteLines Is Nothing Then
        _tblQuoteLines = New TrackableCollection(Of tblQuoteLine)()
        AddHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
      End If
      Return _tblQuoteLines
    End Get
    Set(value As TrackableCollection(Of tblQuoteLine))
      If Not ReferenceEquals(_tblQuoteLines, value) Then
        ' Same rule as tblOpportunityLines: replacement only while tracking is disabled, and the
        ' handler follows the new collection.
        If ChangeTracker.ChangeTrackingEnabled Then
          Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
        End If
        If _tblQuoteLines IsNot Nothing Then
          RemoveHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
        End If
        _tblQuoteLines = value
        If _tblQuoteLines IsNot Nothing Then
          AddHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
        End If
        OnNavigationPropertyChanged("tblQuoteLines")
      End If
    End Set
  End Property

#End Region


  Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
    Get
      Return ProductDsc
    End Get
  End Property

  Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
    Get
      Return Product
    End Get
  End Property

  Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
    Get
      ' Returns the name of the key property, which matches GetRecordKey.
      Return "Product"
    End Get
  End Property

  Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
    ' Goes through the Archive property, so the change is recorded and the state becomes Modified
    ' unless the object is Added or Deleted.
    Me.Archive = Archive
  End Sub

  Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
    Return Archive
  End Function

  Public Sub Delete() Implements IRecordCard.Delete
    ' When the tracker raises ObjectStateChanging with the Deleted state,
    ' HandleObjectStateChanging also clears every navigation property.
    Me.MarkAsDeleted()
  End Sub

  Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
    ' Reads the backing field directly, which gives the same Guid as Product and RecordCardID.
    Return Me._product
  End Function

  Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
    Return "Product"
  End Function

  Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
    ' Lists the editable scalar properties; the key Product and all navigation properties are left
    ' out.
    Dim lst As New List(Of String)
    lst.Add("ProductGroup")
    lst.Add("ProductDsc")
    lst.Add("VATCode")
    lst.Add("LedgerCodeID")
    lst.Add("Archive")
    lst.Add("UnitOfSale")
    lst.Add("UnitPrice")
    Return lst
  End Function

  Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
    ' Matching ignores case through ToLower, so "VATCode" and "vatcode" both give tblVATCode. Any
    ' other name, including "Product", returns Nothing. A Nothing argument throws at ToLower.
    Select Case ForeignKeyPropertyName.ToLower()
      Case "ledgercodeid"
        Return GetType(tblLedgerCode)
      Case "productgroup"
        Return GetType(tblProductGroup)
      Case "vatcode"
        Return GetType(tblVATCode)
    End Select
    Return Nothing
  End Function

  Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
    Return "tblProducts"
  End Function

  Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
    Dim EntityType As Type = Entity.GetType()
    ' Matches on the exact runtime type, so a subclass of either line type is not matched and the
    ' method returns False with nothing changed. Adding through the collection runs its fixup
    ' handler, which sets the line's tblProduct to this product.
    If EntityType = GetType(tblOpportunityLine) Then
      tblOpportunityLines.Add(CType(Entity, tblOpportunityLine))
      Return True

    ElseIf EntityType = GetType(tblQuoteLine) Then
      tblQuoteLines.Add(CType(Entity, tblQuoteLine))
      Return True
    End If
    Return False
  End Function

  Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
    Dim EntityType As Type = Entity.GetType()
    ' Removal also runs the collection fixup, which clears the line's back-reference only if it
    ' still points here. True means only that the type matched, not that the item was found.
    If EntityType = GetType(tblOpportunityLine) Then
      tblOpportunityLines.Remove(CType(Entity, tblOpportunityLine))
      Return True

    ElseIf EntityType = GetType(tblQuoteLine) Then
      tblQuoteLines.Remove(CType(Entity, tblQuoteLine))
      Return True
    End If
    Return False
  End Function

  Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
    ' Makes a deep copy by serializing this object into a memory stream, rewinding it and reading
    ' it back. Related entities reachable through navigation properties are copied too.
    ' IsReference:=True keeps shared and circular references as single objects. Because
    ' ChangeTracker is a DataMember, the tracker's state comes along, and OnDeserializedMethod
    ' enables tracking on the copy.
    Dim dcs As New DataContractSerializer(GetType(tblProduct))
    Using ms As New IO.MemoryStream()
      dcs.WriteObject(ms, Me)
      ms.Position = 0
      Return CType(dcs.ReadObject(ms), tblProduct)
    End Using
  End Function


#Region "ChangeTracking"

  <NonSerialized>
  Private _changeTracker As ObjectChangeTracker

  <DataMember>
  Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
    Get
      ' Created on first use with the state-change handler attached. Every setter and fixup
      ' reaches the tracker through this getter, so it is never Nothing there.
      If _changeTracker Is Nothing Then
        _changeTracker = New ObjectChangeTracker()
        AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
      End If
      Return _changeTracker
    End Get
    Set(value As ObjectChangeTracker)
      ' When a tracker is replaced, the Deleted handler moves to the new tracker, so the old one
      ' can no longer clear this object's navigation properties.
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
    ' Only the transition to Deleted matters. Clearing navigation detaches the product from its
    ' parents' collections and releases its lines.
    If e.NewState = ObjectState.Deleted Then
      ClearNavigationProperties()
    End If
  End Sub

  Protected Overridable Sub OnPropertyChanged(propertyName As String)
    ' Added and Deleted states are kept as they are, and any other state becomes Modified. For
    ' example, an Unchanged product whose UnitPrice changes becomes Modified, but a new Added
    ' product stays Added. This runs even during deserialization.
    If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
      ChangeTracker.State = ObjectState.Modified
    End If
    RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
  End Sub

  Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
    ' Navigation changes raise notification only. Tracking for them is done in the fixup methods
    ' through original values and collection records.
    RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
  End Sub

  ''' <summary>
  ''' The event is private, so listeners subscribe only through the INotifyPropertyChanged
  ''' interface.
  ''' </summary>
  Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Deserialization Handling"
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
    ' Set before any member is read, so setters and fixups skip cross-object updates until the
    ' whole graph has been rebuilt.
    IsDeserializing = True
  End Sub

  <OnDeserialized()>
  Public Sub OnDeserializedMethod(context As StreamingContext)
    IsDeserializing = False
    ' Tracking is switched on only after deserialization, so values loaded by the serializer are
    ' not treated as edits.
    ChangeTracker.ChangeTrackingEnabled = True
  End Sub
#End Region

#Region "Navigation Fixup"

  Protected Overridable Sub ClearNavigationProperties()
    ' Each assignment runs its fixup, which removes this product from the old parent's
    ' tblProducts. The collections are cleared through Clear so their CollectionChanged handlers
    ' see the change.
    tblLedgerCode = Nothing
    tblOpportunityLines.Clear()
    tblProductGroup = Nothing
    tblVATCode = Nothing
    tblQuoteLines.Clear()
  End Sub

  Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
    ' Returns early while deserializing, because the parent's collection and the foreign key are
    ' restored from the stream.
    If Me.IsDeserializing Then
      Return
    End If

    ' Takes this product out of the old parent's collection first, then adds it to the new
    ' parent's collection once; Contains prevents duplicates.
    If previousValue IsNot Nothing AndAlso previousValue.tblProducts.Contains(Me) Then
      previousValue.tblProducts.Remove(Me)
    End If

    If tblLedgerCode IsNot Nothing Then
      If Not tblLedgerCode.tblProducts.Contains(Me) Then
        tblLedgerCode.tblProducts.Add(Me)
      End If

      ' Copies the parent's key into the foreign key. Setting the parent to Nothing leaves
      ' LedgerCodeID unchanged.
      LedgerCodeID = tblLedgerCode.LedgerCodeId
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      ' Recorded original values collapse when a change is undone. For example, changing A to B
      ' records A; changing B back to A finds A stored and removes the entry, so no change remains
      ' recorded.
      If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") _
          AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode Then
        ChangeTracker.OriginalValues.Remove("tblLedgerCode")
      Else
        ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
      End If

      ' A new parent starts tracking together with this product, so its own later edits are
      ' recorded too.
      If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
        tblLedgerCode.StartTracking()
      End If
    End If
  End Sub

  Private Sub FixuptblProductGroup(previousValue As tblProductGroup)
    If Me.IsDeserializing Then
      Return
    End If

    ' Same steps as FixuptblLedgerCode: move between the parents' tblProducts collections, then
    ' copy the group's key into ProductGroup.
    If previousValue IsNot Nothing AndAlso previousValue.tblProducts.Contains(Me) Then
      previousValue.tblProducts.Remove(Me)
    End If

    If tblProductGroup IsNot Nothing Then
      If Not tblProductGroup.tblProducts.Contains(Me) Then
        tblProductGroup.tblProducts.Add(Me)
      End If

      ProductGroup = tblProductGroup.ProductGroup
    End If

    ' Original-value bookkeeping works as for tblLedgerCode, using the "tblProductGroup" entry.
    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblProductGroup") _
          AndAlso ChangeTracker.OriginalValues("tblProductGroup") Is tblProductGroup Then
        ChangeTracker.OriginalValues.Remove("tblProductGroup")
      Else
        ChangeTracker.RecordOriginalValue("tblProductGroup", previousValue)
      End If

      If tblProductGroup IsNot Nothing AndAlso Not tblProductGroup.ChangeTracker.ChangeTrackingEnabled Then
        tblProductGroup.StartTracking()
      End If
    End If
  End Sub

  Private Sub FixuptblVATCode(previousValue As tblVATCode)
    If Me.IsDeserializing Then
      Return
    End If

    ' Same steps again for the VAT code, copying tblVATCode.VATCode into VATCode.
    If previousValue IsNot Nothing AndAlso previousValue.tblProducts.Contains(Me) Then
      previousValue.tblProducts.Remove(Me)
    End If

    If tblVATCode IsNot Nothing Then
      If Not tblVATCode.tblProducts.Contains(Me) Then
        tblVATCode.tblProducts.Add(Me)
      End If

      VATCode = tblVATCode.VATCode
    End If

    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") _
          AndAlso ChangeTracker.OriginalValues("tblVATCode") Is tblVATCode Then
        ChangeTracker.OriginalValues.Remove("tblVATCode")
      Else
        ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
      End If

      If tblVATCode IsNot Nothing AndAlso Not tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
        tblVATCode.StartTracking()
      End If
    End If
  End Sub

  Private Sub FixuptblOpportunityLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
    If Me.IsDeserializing Then
      Return
    End If

    If e.NewItems IsNot Nothing Then
      For Each item As tblOpportunityLine In e.NewItems
        ' Each added line gets its back-reference set to this product, whether or not tracking is
        ' on.
        item.tblProduct = Me

        If ChangeTracker.ChangeTrackingEnabled Then
          ' Tracking spreads to added lines, and each addition is recorded under
          ' "tblOpportunityLines".
          If Not item.ChangeTracker.ChangeTrackingEnabled Then
            item.StartTracking()
          End If

          ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunityLines", item)
        End If
      Next
    End If

    If e.OldItems IsNot Nothing Then
      For Each item As tblOpportunityLine In e.OldItems
        ' A removed line is detached only if it still points here, so a line already moved to
        ' another product keeps its new owner.
        If ReferenceEquals(item.tblProduct, Me) Then
          item.tblProduct = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
          ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunityLines", item)
        End If
      Next
    End If
  End Sub

  Private Sub FixuptblQuoteLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
    If Me.IsDeserializing Then
      Return
    End If

    If e.NewItems IsNot Nothing Then
      For Each item As tblQuoteLine In e.NewItems
        ' Same handling as FixuptblOpportunityLines, recorded under "tblQuoteLines".
        item.tblProduct = Me

        If ChangeTracker.ChangeTrackingEnabled Then
          If Not item.ChangeTracker.ChangeTrackingEnabled Then
            item.StartTracking()
          End If

          ChangeTracker.RecordAdditionToCollectionProperties("tblQuoteLines", item)
        End If
      Next
    End If

    If e.OldItems IsNot Nothing Then
      For Each item As tblQuoteLine In e.OldItems
        ' The same ownership check as for opportunity lines guards the clearing of the
        ' back-reference.
        If ReferenceEquals(item.tblProduct, Me) Then
          item.tblProduct = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
          ChangeTracker.RecordRemovalFromCollectionProperties("tblQuoteLines", item)
        End If
      Next
    End If
  End Sub


#End Region


End Class
End Namespace
