' An opportunity line entity that tracks its own changes. Each scalar setter records the value it
' replaces in an ObjectChangeTracker and moves the tracker's state to Modified. The tblOpportunity
' and tblProduct navigation properties are kept in step with the Opportunity and Product
' foreign-key Guids and with the parents' tblOpportunityLines collections through the Fixup
' methods. Those fixups are skipped while DataContract deserialization sets members, and tracking
' is switched on once deserialization ends. When the tracker moves to Deleted, both navigations
' are cleared, which detaches the line from its parents.
#Disable Warning
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.DataBase
Imports Tortenix.Enumerations
Imports Tortenix.Enumerations.Common_Enumerations
Namespace Models
    ''' <summary>
    ''' IsReference keeps object identity in the serialized graph, so the line and its parents,
    ''' which refer back to one another, serialize without endless recursion; the KnownType entries
    ''' let the serializer accept those parent types.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblOpportunity))> _
    <KnownType(GetType(tblProduct))> _
    Public Class tblOpportunityLine
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"
        ''' <summary>
        ''' Primary key, also returned by EntityKey; a new Guid is assigned in the constructor.
        ''' </summary>
        Private _opportunityLine As Guid
        'tblOpportunityLine
        <DataMember()> _
        Public Property OpportunityLine() As Guid
            Get
                Return _opportunityLine
            End Get
            Set(value As Guid)
                If (Object.Equals(_opportunityLine, value) = False) Then
                    ' Once tracking is on, the key may change only while the entity is still in
                    ' the Added state, because otherwise the stored row could no longer be
                    ' matched.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'OpportunityLine' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _opportunityLine = value
                    OnPropertyChanged("OpportunityLine")
                End If
            End Set
        End Property
        Private _opportunity As Guid
        'tblOpportunity
        <DataMember()> _
        Public Property Opportunity() As Guid
            Get
                Return _opportunity
            End Get
            Set(value As Guid)
                If (Object.Equals(_opportunity, value) = False) Then
                    ' The replaced Guid is handed to the tracker before the field is overwritten,
                    ' so the tracker sees the old foreign key.
                    Me.ChangeTracker.RecordOriginalValue("Opportunity", _opportunity)
                    If (IsDeserializing = False) Then
                        ' If the new key differs from the attached opportunity's key, the
                        ' navigation is dropped so the two cannot disagree. Example: the line is
                        ' attached to opportunity A, and Opportunity is set to B's Guid;
                        ' tblOpportunity becomes Nothing and the fixup removes the line from A's
                        ' collection. When FixuptblOpportunity writes A's own key back here, the
                        ' keys match and the navigation is kept.
                        If (Me.tblOpportunity IsNot Nothing) AndAlso (Object.Equals(Me.tblOpportunity.Opportunity, value) = False) Then
                            Me.tblOpportunity = Nothing
                        End If
                    End If
                    _opportunity = value
                    OnPropertyChanged("Opportunity")
                End If
            End Set
        End Property
        Private _product As Guid
        'tblProduct
        <DataMember()> _
        Public Property Product() As Guid
            Get
                Return _product
            End Get
            Set(value As Guid)
                If (Object.Equals(_product, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Product", _product)
                    If (IsDeserializing = False) Then
                        ' Mirrors the Opportunity setter: a Product key that no longer matches the
                        ' attached product detaches it.
                        If (Me.tblProduct IsNot Nothing) AndAlso (Object.Equals(Me.tblProduct.Product, value) = False) Then
                            Me.tblProduct = Nothing
                        End If
                    End If
                    _product = value
                    OnPropertyChanged("Product")
                End If
            End Set
        End Property
        Private _narrative As String
        'Narrative
        <DataMember()> _
        Public Property Narrative() As String
            Get
                Return _narrative
            End Get
            Set(value As String)
                If (Object.Equals(_narrative, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    _narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property
        Private _unitPrice As Decimal
        'UnitPrice
        <DataMember()> _
        Public Property UnitPrice() As Decimal
            Get
                Return _unitPrice
            End Get
            Set(value As Decimal)
                If (Object.Equals(_unitPrice, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("UnitPrice", _unitPrice)
                    _unitPrice = value
                    OnPropertyChanged("UnitPrice")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as Single, unlike the Decimal money fields; no relation between the price,
        ''' discount and quantity fields is enforced here.
        ''' </summary>
        Private _discountPercentage As Single
        'DiscountPercentage
        <DataMember()> _
        Public Property DiscountPercentage() As Single
            Get
                Return _discountPercentage
            End Get
            Set(value As Single)
                If (Object.Equals(_discountPercentage, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                    _discountPercentage = value
                    OnPropertyChanged("DiscountPercentage")
                End If
            End Set
        End Property
        Private _discountValue As Decimal
        'DiscountValue
        <DataMember()> _
        Public Property DiscountValue() As Decimal
            Get
                Return _discountValue
            End Get
            Set(value As Decimal)
                If (Object.Equals(_discountValue, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DiscountValue", _discountValue)
                    _discountValue = value
                    OnPropertyChanged("DiscountValue")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 1 in the constructor, not 0.
        ''' </summary>
        Private _quantity As Int32
        'Quantity
        <DataMember()> _
        Public Property Quantity() As Int32
            Get
                Return _quantity
            End Get
            Set(value As Int32)
                If (Object.Equals(_quantity, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Quantity", _quantity)
                    _quantity = value
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property
#End Region
#Region "Navigation Properties"
        Private _tblOpportunity As tblOpportunity
        'tblOpportunity
        <DataMember()> _
        Public Property tblOpportunity() As tblOpportunity
            Get
                Return _tblOpportunity
            End Get
            Set(value As tblOpportunity)
                ' Compares by identity, so assigning an equal but distinct parent instance still
                ' counts as a change and runs the fixup.
                If (Object.ReferenceEquals(_tblOpportunity, value) = False) Then
                    ' The old parent is kept so the fixup can remove this line from that parent's
                    ' collection.
                    Dim previousValue As tblOpportunity = _tblOpportunity
                    _tblOpportunity = value
                    FixuptblOpportunity(previousValue)
                    ' Unlike OnPropertyChanged, this does not set the Modified state; relationship
                    ' changes are recorded through OriginalValues in the fixup instead.
                    OnNavigationPropertyChanged("tblOpportunity")
                End If
            End Set
        End Property
        Private _tblProduct As tblProduct
        'tblProduct
        <DataMember()> _
        Public Property tblProduct() As tblProduct
            Get
                Return _tblProduct
            End Get
            Set(value As tblProduct)
                If (Object.ReferenceEquals(_tblProduct, value) = False) Then
                    Dim previousValue As tblProduct = _tblProduct
                    _tblProduct = value
                    FixuptblProduct(previousValue)
                    OnNavigationPropertyChanged("tblProduct")
                End If
            End Set
        End Property
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted states are left as they are, so a new or deleted entity is not
            ' downgraded to Modified; any other state becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added _
                        AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Private, so listeners subscribe only through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first access, so no member needs to check for Nothing
                ' before using it.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is moved to the new tracker so that only the tracker currently
                ' attached can trigger the clearing of navigations.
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
            ' Clearing on deletion runs both fixups, which remove this line from its opportunity's
            ' and its product's tblOpportunityLines.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks; while it is set, the
        ''' fixups and the foreign-key checks in the setters are skipped, since members arrive one
        ''' at a time in serializer order.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on for every deserialized copy, including the copies Clone
            ' makes.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Overridable so a derived type can clear extra navigations when it is deleted.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblOpportunity = Nothing
            Me.tblProduct = Nothing
        End Sub
        Private Sub FixuptblOpportunity(previousValue As tblOpportunity)
            If (IsDeserializing) Then
                Return
            End If
            ' Contains checks keep each parent's collection free of duplicates and prevent
            ' repeated removals when the collection and this property update each other.
            If (previousValue IsNot Nothing AndAlso previousValue.tblOpportunityLines.Contains(Me)) Then
                previousValue.tblOpportunityLines.Remove(Me)
            End If
            If (Me.tblOpportunity IsNot Nothing) Then
                If (Not Me.tblOpportunity.tblOpportunityLines.Contains(Me)) Then
                    Me.tblOpportunity.tblOpportunityLines.Add(Me)
                End If
                ' Copies the parent's key into the foreign key so both stay in step; the
                ' Opportunity setter sees a matching key and keeps the navigation.
                Opportunity = Me.tblOpportunity.Opportunity
            End If
            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' If the new parent is the one recorded as original, the assignment undoes an
                ' earlier change and the entry is removed. Example: A is replaced by B, so A is
                ' recorded; setting A again finds A recorded and removes the entry.
                If (ChangeTracker.OriginalValues.ContainsKey("tblOpportunity") _
                    AndAlso (ChangeTracker.OriginalValues("tblOpportunity") Is Me.tblOpportunity)) Then
                    ChangeTracker.OriginalValues.Remove("tblOpportunity")
                Else
                    ChangeTracker.RecordOriginalValue("tblOpportunity", previousValue)
                End If
                ' Starts tracking on a newly attached parent so that its own later edits are
                ' recorded too.
                If (Me.tblOpportunity IsNot Nothing AndAlso Not Me.tblOpportunity.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblOpportunity.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same steps as FixuptblOpportunity, applied to the product side; tblProduct also names
        ''' its collection tblOpportunityLines.
        ''' </summary>
        Private Sub FixuptblProduct(previousValue As tblProduct)
            If (IsDeserializing) Then
                Return
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblOpportunityLines.Contains(Me)) Then
                previousValue.tblOpportunityLines.Remove(Me)
            End If
            If (Me.tblProduct IsNot Nothing) Then
                If (Not Me.tblProduct.tblOpportunityLines.Contains(Me)) Then
                    Me.tblProduct.tblOpportunityLines.Add(Me)
                End If
                Product = Me.tblProduct.Product
            End If
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblProduct") _
                    AndAlso (ChangeTracker.OriginalValues("tblProduct") Is Me.tblProduct)) Then
                    ChangeTracker.OriginalValues.Remove("tblProduct")
                Else
                    ChangeTracker.RecordOriginalValue("tblProduct", previousValue)
                End If
                If (Me.tblProduct IsNot Nothing AndAlso Not Me.tblProduct.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblProduct.StartTracking()
                End If
            End If
        End Sub

#End Region
#Region "Change Tracking"
        ''' <summary>
        ''' NonSerialized matters only for the Serializable (field-based) path; for DataContract
        ''' serialization the tracker is carried by the ChangeTracker property, which is a
        ''' DataMember.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
#End Region
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _opportunityLine
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' A fixed label rather than anything taken from the line's data.
            Return "Opportunity Line"
        End Function

        ''' <summary>
        ''' Lists the scalar columns other than the key OpportunityLine, and no navigation
        ''' properties; a new list is built on each call, so a caller may change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Elements As New List(Of String)
            Elements.Add("Opportunity")
            Elements.Add("Product")
            Elements.Add("Narrative")
            Elements.Add("UnitPrice")
            Elements.Add("DiscountPercentage")
            Elements.Add("DiscountValue")
            Elements.Add("Quantity")
            Return Elements
        End Function


        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Matching ignores case, so "Product" and "PRODUCT" both resolve; an unknown name
            ' returns Nothing, and a Nothing argument throws on ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "opportunity"
                    Return GetType(tblOpportunity)
                Case "product"
                    Return GetType(tblProduct)
            End Select
            Return Nothing
        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Matches the name of the collection that both tblOpportunity and tblProduct hold.
            Return "tblOpportunityLines"
        End Function

        ''' <summary>
        ''' The line has no collection properties of its own, and both methods return False for
        ''' every entity passed.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType
            Return False
        End Function
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Makes a deep copy by serializing and then deserializing; the attached opportunity
            ' and product are DataMembers, so they are copied along with the line.
            Dim serializer As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblOpportunityLine))
            Using memoryStream = New System.IO.MemoryStream()
                serializer.WriteObject(memoryStream, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                memoryStream.Position = 0
                Return DirectCast(serializer.ReadObject(memoryStream), tblOpportunityLine)
            End Using
        End Function
        Public Sub New()
            ' Every value is assigned through its property setter, so each assignment passes
            ' through the tracker and raises PropertyChanged.
            OpportunityLine = Guid.NewGuid
            Opportunity = Guid.Empty
            Product = Guid.Empty
            Narrative = String.Empty
            UnitPrice = Decimal.Zero
            DiscountPercentage = 0.0F
            DiscountValue = Decimal.Zero
            Quantity = 1
        End Sub

    End Class
End Namespace
#Enable Warning
