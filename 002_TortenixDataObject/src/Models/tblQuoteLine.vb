' Holds one quote line as a change-tracked, serializable entity that refers to a parent quote and
' a parent product by both Guid key and object reference. Non-key scalar setters pass the old
' value to the ChangeTracker and then mark the line Modified through OnPropertyChanged. Navigation
' setters call a Fixup method that moves the line between the parents' tblQuoteLines collections
' and copies the parent's key into Quote or Product. The line owns no child collections, so its
' add and remove methods decline every entity. The IsDeserializing flag suspends fixups while the
' serializer fills members, and tracking is enabled once it finishes.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models

''' <summary>
''' KnownType entries let the serializer resolve the two parent types held in navigation properties.
''' IsReference:=True preserves the shared quote instance across all of its lines.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblProduct))> _
<KnownType(GetType(tblQuote))> _
Public Class tblQuoteLine
    Implements System.ComponentModel.INotifyPropertyChanged

    Implements IObjectWithChangeTracker
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the backing field of the QuoteLine key property.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _quoteLine
    End Function

    ''' <summary>
    ''' A fixed label containing a space, the same for every line.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Quote Line"
    End Function

    ''' <summary>
    ''' Lists seven bindable columns, including the foreign keys Quote and Product but not the key
    ''' QuoteLine.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim oProperties As New List(Of String)
        oProperties.Add("Quote")
        oProperties.Add("Product")
        oProperties.Add("Narrative")
        oProperties.Add("UnitPrice")
        oProperties.Add("DiscountPercentage")
        oProperties.Add("DiscountValue")
        oProperties.Add("Quantity")
        Return oProperties
    End Function

    ''' <summary>
    ''' Matching is case-insensitive: "Quote" and "quote" both give tblQuote. Any unlisted name
    ''' returns Nothing, and the argument must not be Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "product"
                Return GetType(tblProduct)
            Case "quote"
                Return GetType(tblQuote)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblQuoteLines"
    End Function


	''' <summary>
	''' Returns False for any entity, since a line has no child collections. Entity must not be
	''' Nothing, because GetType is called on it.
	''' </summary>
	Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
		Dim oType As Type

		oType = Entity.GetType()
		Return False
	End Function

	''' <summary>
	''' Declines every entity for the same reason as AddEntityToCollection.
	''' </summary>
	Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
		Dim oType As Type

		oType = Entity.GetType()
		Return False
	End Function

	''' <summary>
	''' Serializing a line follows its parent references, so the copy also holds copies of its
	''' quote, its product and whatever those reach, such as the quote's other lines.
	''' </summary>
	Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
		Dim serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblQuoteLine))
		Using ms As New IO.MemoryStream
			serializer.WriteObject(ms, Me)
			ms.Position = 0
			Return CType(serializer.ReadObject(ms), tblQuoteLine)
		End Using
	End Function

    ''' <summary>
    ''' Reference to the entity key for this entity.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property QuoteLine() As System.Guid
        Get
            Return _quoteLine
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_quoteLine, value) Then
                ' Key changes are allowed only while tracking is off or the line is Added; no
                ' original value is recorded for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'QuoteLine' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _quoteLine = value
                OnPropertyChanged("QuoteLine")
            End If
        End Set
    End Property
    Private _quoteLine As System.Guid

    ''' <summary>
    ''' Reference to the entity key of the parent quote
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Quote() As System.Guid
        Get
            Return _quote
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_quote, value) Then
                ChangeTracker.RecordOriginalValue("Quote", _quote)
                ' Example: the line belongs to quote A and Quote is set to B's key. A.Quote
                ' differs, so tblQuote becomes Nothing, FixuptblQuote removes the line from
                ' A.tblQuoteLines, and _quote takes B's key; tblQuote stays Nothing until it is
                ' assigned.
                If (Not IsDeserializing) Then
                    If (Me.tblQuote IsNot Nothing AndAlso Not Object.Equals(Me.tblQuote.Quote, value)) Then
                        Me.tblQuote = Nothing
                    End If
                End If
                _quote = value
                OnPropertyChanged("Quote")
            End If
        End Set
    End Property
    Private _quote As System.Guid

    ''' <summary>
    ''' Reference to the product being quoted
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Product() As System.Guid
        Get
            Return _product
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_product, value) Then
                ChangeTracker.RecordOriginalValue("Product", _product)
                ' Drops a loaded product whose key no longer matches, which removes the line from
                ' that product's tblQuoteLines.
                If (Not IsDeserializing) Then
                    If (Me.tblProduct IsNot Nothing AndAlso Not Object.Equals(Me.tblProduct.Product, value)) Then
                        Me.tblProduct = Nothing
                    End If
                End If
                _product = value
                OnPropertyChanged("Product")
            End If
        End Set
    End Property
    Private _product As System.Guid

    ''' <summary>
    ''' Any textual information as to the quote item.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Narrative() As String
        Get
            Return _narrative
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    ''' <summary>
    ''' Reference to the unit price charged for the item.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property UnitPrice() As Decimal
        Get
            Return _unitPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale, so changing 1.0 to 1.00 is a no-op and does not mark
            ' the line Modified.
            If Not Object.Equals(_unitPrice, value) Then
                ChangeTracker.RecordOriginalValue("UnitPrice", _unitPrice)
                _unitPrice = value
                OnPropertyChanged("UnitPrice")
            End If
        End Set
    End Property
    Private _unitPrice As Decimal

    ''' <summary>
    ''' Percentage Discount Allowed
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property DiscountPercentage() As Single
        Get
            Return _discountPercentage
        End Get
        Set(ByVal value As Single)
            If Not Object.Equals(_discountPercentage, value) Then
                ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                _discountPercentage = value
                OnPropertyChanged("DiscountPercentage")
            End If
        End Set
    End Property
    Private _discountPercentage As Single

    ''' <summary>
    ''' Value of the discount
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property DiscountValue() As Decimal
        Get
            Return _discountValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_discountValue, value) Then
                ChangeTracker.RecordOriginalValue("DiscountValue", _discountValue)
                _discountValue = value
                OnPropertyChanged("DiscountValue")
            End If
        End Set
    End Property
    Private _discountValue As Decimal

    ''' <summary>
    ''' Reference to the number of units that are in question
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            ' Integer values are boxed for Object.Equals, which compares them by value.
            If Not Object.Equals(_quantity, value) Then
                ChangeTracker.RecordOriginalValue("Quantity", _quantity)
                _quantity = value
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Private _quantity As Integer

	''' <summary>
    ''' Parent tblProduct in a one-to-many relationship.
    ''' </summary>
    <DataMemberAttribute()> _
	Public Property tblProduct() As tblProduct
		Get
			Return _tblProduct
		End Get
		Set(ByVal value As tblProduct)
			If Not (_tblProduct Is value) Then
				Dim oldValue As tblProduct = _tblProduct
				_tblProduct = value
				FixuptblProduct(oldValue)
				OnNavigationPropertyChanged("tblProduct")
			End If
		End Set
	End Property
	Private _tblProduct As tblProduct

	''' <summary>
    ''' Parent tblQuote in a one-to-many relationship.
    ''' </summary>
    <DataMemberAttribute()> _
	Public Property tblQuote() As tblQuote
		Get
			Return _tblQuote
		End Get
		Set(ByVal value As tblQuote)
			If Not (_tblQuote Is value) Then
				Dim oldValue As tblQuote = _tblQuote
				' Updating the field before the fixup matters. When the old quote's collection
				' handler sees this line removed, the line already points elsewhere, so that
				' handler leaves the back-reference alone.
				_tblQuote = value
				FixuptblQuote(oldValue)
				OnNavigationPropertyChanged("tblQuote")
			End If
		End Set
	End Property
	Private _tblQuote As tblQuote


    ''' <summary>
    ''' Reading ChangeTracker creates one if needed. Added and Deleted are kept, and any other state
    ''' becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Parent reference changes raise notifications without altering State; Fixup records them
    ''' instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The field is excluded from formatter serialization, while the DataMember property transfers
    ''' the tracker and rewires its handler through the setter.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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

    ''' <summary>
    ''' Moving to Deleted detaches the line from both parents first.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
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
    ''' Set before members are filled, so key setters do not drop parent references and fixups do
    ''' not touch parents' collections.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Clearing the flag before enabling tracking means later edits are both fixed up and
        ' recorded.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment runs its Fixup, removing the line from that parent's tblQuoteLines. The
    ''' Quote and Product Guids keep their values, because fixups copy keys only when a parent is
    ''' present.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblProduct = Nothing
        tblQuote = Nothing
    End Sub

	
    ''' <summary>
    ''' Moves the line from the old product's tblQuoteLines to the new one's and copies the product
    ''' key. Clearing the product leaves the Product Guid as it was.
    ''' </summary>
    Private Sub FixuptblProduct(ByVal previousValue As tblProduct)
        If IsDeserializing Then
            Return
        End If

		If (Not previousValue Is Nothing AndAlso previousValue.tblQuoteLines.Contains(Me)) Then
			previousValue.tblQuoteLines.Remove(Me)
		End If

		If (Not Me.tblProduct Is Nothing) Then
			' The Contains checks keep the step idempotent even when the parent's collection
			' handler calls back into this line.
			If (Not Me.tblProduct.tblQuoteLines.Contains(Me)) Then
				Me.tblProduct.tblQuoteLines.Add(Me)
			End If
            Product = Me.tblProduct.Product
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblProduct") AndAlso ChangeTracker.OriginalValues("tblProduct") Is Me.tblProduct Then
                ChangeTracker.OriginalValues.Remove("tblProduct")
            Else
                ChangeTracker.RecordOriginalValue("tblProduct", previousValue)
            End If
            If Me.tblProduct IsNot Nothing AndAlso Not Me.tblProduct.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblProduct.StartTracking()
            End If
        End If
	End Sub

	''' <summary>
	''' Adding to the new quote's collection runs that quote's FixuptblQuoteLines, which sets
	''' tblQuote = Me. That is the same instance, so the setter does nothing and the fixup does not
	''' recurse.
	''' </summary>
	Private Sub FixuptblQuote(ByVal previousValue As tblQuote)
        If IsDeserializing Then
            Return
        End If

		If (Not previousValue Is Nothing AndAlso previousValue.tblQuoteLines.Contains(Me)) Then
			previousValue.tblQuoteLines.Remove(Me)
		End If

		If (Not Me.tblQuote Is Nothing) Then
			If (Not Me.tblQuote.tblQuoteLines.Contains(Me)) Then
				Me.tblQuote.tblQuoteLines.Add(Me)
			End If
            ' The Quote setter now finds tblQuote.Quote equal to the new value, so it keeps the
            ' reference just assigned.
            Quote = Me.tblQuote.Quote
        End If

        ' Returning to the recorded original quote drops the OriginalValues entry. Otherwise the
        ' previous quote is passed to RecordOriginalValue, and a newly attached quote that is not
        ' tracking starts tracking.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblQuote") AndAlso ChangeTracker.OriginalValues("tblQuote") Is Me.tblQuote Then
                ChangeTracker.OriginalValues.Remove("tblQuote")
            Else
                ChangeTracker.RecordOriginalValue("tblQuote", previousValue)
            End If
            If Me.tblQuote IsNot Nothing AndAlso Not Me.tblQuote.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblQuote.StartTracking()
            End If
        End If
	End Sub

End Class

End Namespace
