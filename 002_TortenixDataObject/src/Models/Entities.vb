' Defines two self-tracking data entities: a rate detail that belongs to one contract rate, and a
' credit transfer that points at an account type, a department, a VAT code and a bank. Both can be
' serialised through DataContractSerializer. Each scalar setter records the old value in the
' entity's ObjectChangeTracker and moves the state to Modified before raising PropertyChanged.
' Foreign-key fields and navigation properties are kept consistent in both directions: changing a
' key drops a parent whose key no longer matches, and assigning a parent copies its key and
' updates that parent's child collection. Fixup is suspended while IsDeserializing is set, and
' tracking is switched on once deserialization finishes.
Imports System.ComponentModel
Imports System.Runtime.Serialization


Namespace Models

#Region "tblContractRateDetail"
''' <summary>
''' Rate detail entity with a Guid key, a ContractRate foreign key and one parent navigation.
''' KnownType lets the serializer accept the tblContractRate instance reachable through that
''' navigation. IsReference:=True writes shared objects once and refers back to them, so the
''' parent/child cycle through tblContractRateDetails serialises without looping.
''' </summary>
<KnownType(GetType(tblContractRate))>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblContractRateDetail
    Implements INotifyPropertyChanged, IObjectWithChangeTracker

    #Region "Primitive Properties"
    Private _contractRate As System.Guid
    Private _effectiveDate As System.DateTime
    Private _rate As Decimal
    Private _contractRateDetail As System.Guid

    ''' <summary>
    ''' Cached parent. Outside deserialization, the ContractRate and tblContractRate setters keep it
    ''' either Nothing or holding a parent whose key equals _contractRate.
    ''' </summary>
    Private _tblContractRate As tblContractRate

    Public Sub New()
        ' Only this assignment actually changes a field. The other three values equal the field
        ' defaults (Guid.Empty, DateTime.MinValue, zero), so their setters see no difference and
        ' do nothing. This line is also the first read of ChangeTracker, which creates the
        ' tracker.
        ContractRateDetail = System.Guid.NewGuid()
        ContractRate = System.Guid.Empty
        EffectiveDate = System.DateTime.MinValue
        Rate = System.Decimal.Zero
    End Sub

    ''' <summary>
    ''' Identity exposed through the interface; reads the key field directly rather than going
    ''' through the property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _contractRateDetail
    End Function

    ''' <summary>
    ''' Fixed label for the entity type, the same for every record; it carries no key data.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Contract Rate Detail"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it freely. It names the editable
    ''' scalar columns in declaration order and leaves out the key ContractRateDetail, the
    ''' navigation and ChangeTracker.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim newList = New List(Of String)()
        newList.Add("ContractRate")
        newList.Add("EffectiveDate")
        newList.Add("Rate")
        Return newList
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to its parent type, ignoring case: "ContractRate" and
    ''' "CONTRACTRATE" both give tblContractRate, and any other name gives Nothing. A Nothing
    ''' argument throws NullReferenceException from ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "contractrate"
                Return GetType(tblContractRate)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblContractRateDetails"
    End Function

    ''' <summary>
    ''' Returns False for every argument; this entity holds no child collections of its own.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType = Entity.GetType()

        Return False
    End Function

    ''' <summary>
    ''' Returns False for every argument, matching AddEntityToCollection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType = Entity.GetType()

        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to a memory stream with DataContractSerializer and
    ''' reading it back. Everything reachable through data members is copied too, including the
    ''' parent tblContractRate and whatever it serialises, so the result is a separate graph.
    ''' OnDeserializedMethod runs on the copy, so it comes back with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer = New DataContractSerializer(GetType(tblContractRateDetail))

        Using Stream = New System.IO.MemoryStream()
            Serializer.WriteObject(Stream, Me)
            ' Rewinds so that ReadObject starts at the bytes just written; left at the end, the
            ' stream would have nothing to read.
            Stream.Position = 0
            Return CType(Serializer.ReadObject(Stream),tblContractRateDetail)
        End Using
    End Function

    <DataMember>
    Public Property ContractRate As System.Guid
        Get
            Return _contractRate
        End Get
        Set(ByVal value As System.Guid)
            ' Object.Equals boxes both Guids and compares their values. Reassigning the same key
            ' is therefore a no-op: no original value is recorded and the state does not change.
            If (Not Object.Equals(_contractRate, value)) Then
                ' The old value is handed over before the field changes, so the tracker receives
                ' the value being replaced.
                ChangeTracker.RecordOriginalValue("ContractRate", _contractRate)
                ' Skipped during deserialization, because members arrive in stream order; clearing
                ' here could discard a parent that was already read.
                If (Not IsDeserializing) Then
                    ' A parent whose own key no longer matches is dropped, and that runs the fixup
                    ' that removes this detail from the parent's collection. When the fixup itself
                    ' copies the parent's key in, the keys match and the parent is kept, so the
                    ' two setters do not loop.
                    If (tblContractRate IsNot Nothing AndAlso Not Object.Equals(tblContractRate.ContractRate, value)) Then
                        tblContractRate = Nothing
                    End If
                End If
                _contractRate = value
                OnPropertyChanged("ContractRate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property EffectiveDate As System.DateTime
        Get
            Return _effectiveDate
        End Get
        Set(ByVal value As System.DateTime)
            ' Plain scalar with no dependent navigation: the original value is recorded, the field
            ' is stored, and the change is reported.
            If (Not Object.Equals(_effectiveDate, value)) Then
                ChangeTracker.RecordOriginalValue("EffectiveDate", _effectiveDate)
                _effectiveDate = value
                OnPropertyChanged("EffectiveDate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Rate As Decimal
        Get
            Return _rate
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale, so changing 1.0 to 1.00 counts as no change and
            ' nothing is recorded.
            If (Not Object.Equals(_rate, value)) Then
                ChangeTracker.RecordOriginalValue("Rate", _rate)
                _rate = value
                OnPropertyChanged("Rate")
            End If
        End Set
    End Property

    <Global.System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ContractRateDetail As System.Guid
        Get
            Return _contractRateDetail
        End Get
        Set(ByVal value As System.Guid)
            ' Uses <> rather than Object.Equals; for Guid the result is the same.
            If (_contractRateDetail <> value) Then
                ' The key may change only before tracking starts or while the entity is Added. A
                ' deserialized or cloned entity has tracking enabled, so changing its key throws
                ' unless its state is Added.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'ContractRateDetail' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _contractRateDetail = value
                OnPropertyChanged("ContractRateDetail")
            End If
        End Set
    End Property
    #End Region
    #Region "Navigation Properties"

    <Global.System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property tblContractRate As tblContractRate
        Get
            Return _tblContractRate
        End Get
        Set(ByVal value As tblContractRate)
            ' Compares references, not keys. Assigning the same parent instance again does
            ' nothing, while a different instance with an equal key still runs the fixup.
            If ((_tblContractRate Is value) = False) Then
                Dim previousValue = _tblContractRate
                _tblContractRate = value
                ' The fixup runs after the field is stored, so it reaches the new parent through
                ' the property and the old one through previousValue.
                FixuptblContractRate(previousValue)
                ' Navigation changes raise PropertyChanged without touching the state themselves;
                ' a move to Modified can still come from the key the fixup copies in.
                OnNavigationPropertyChanged("tblContractRate")
            End If
        End Set
    End Property

    #End Region
    #Region "ChangeTracking"
    #Region "INotifyPropertyChanged"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are kept; Unchanged or Modified becomes Modified. Editing a new entity
        ' therefore leaves it Added, and editing a deleted one does not bring it back.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Although Private, the event implements INotifyPropertyChanged, so subscribers attach to it
    ''' through that interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #End Region

    ''' <summary>
    ''' &lt;NonSerialized&gt; keeps the tracker out of the formatter-based serialization enabled by
    ''' &lt;Serializable&gt;, while the DataMember on the property still carries it through
    ''' DataContractSerializer.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    <Global.System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read so that every entity has a tracker; the state-changing handler
            ' is attached once, when the tracker is created.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()

                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaches from the old tracker first, so its later state changes no longer clear this
            ' entity's navigation. DataContractSerializer also assigns through this setter.
            If (Not _changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If

            _changeTracker = value
            If (Not _changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' A move to Deleted clears the parent navigation, and the fixup then takes this entity out
        ' of the parent's collection. The foreign key keeps its value, because the fixup copies a
        ' key only from a parent that is not Nothing.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' Has an event-handler signature, so it can be attached to another object's
    ''' ObjectStateChanging; when that object moves to Deleted, this detail is marked deleted as
    ''' well. Only code in this assembly can reach it.
    ''' </summary>
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.MarkAsDeleted()
        End If
    End Sub
    #End Region
    #Region "Serialization"

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks; the foreign-key setters
    ''' and the fixup check it.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Subclasses can read it; only the serialization callbacks in this class set it.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set (value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <Global.System.Runtime.Serialization.OnDeserializingAttribute()> _
    Public Sub OnDeserializingMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        Me.IsDeserializing = True
    End Sub

    <Global.System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Deserialization is marked finished before tracking is enabled, so tracking starts only
        ' once every member has been read.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region
    #Region "Association Fixup"

    ''' <summary>
    ''' Overridable so that subclasses can clear more navigations. Assigning Nothing goes through
    ''' the property so the fixup runs.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblContractRate = Nothing
    End Sub 

    Private Sub FixuptblContractRate(ByVal previousValue As tblContractRate)
        ' During deserialization the parent's collection and the key both come from the stream, so
        ' no fixup is done.
        If (IsDeserializing) Then
            Return
        End If

        ' Removes this entity from the previous parent's collection, if it is there.
        If (previousValue IsNot Nothing AndAlso previousValue.tblContractRateDetails.Contains(Me)) Then
            previousValue.tblContractRateDetails.Remove(Me)
        End If
        If (tblContractRate IsNot Nothing) Then
            ' The Contains check stops the detail from appearing twice when the parent's
            ' collection already holds it.
            If (Not tblContractRate.tblContractRateDetails.Contains(Me)) Then
                tblContractRate.tblContractRateDetails.Add(Me)
            End If
            ' Copies the parent's key into the foreign key through its setter, so the old key is
            ' recorded and the state may become Modified. When the parent is Nothing, the foreign
            ' key keeps its last value.
            ContractRate = tblContractRate.ContractRate
        End If
        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' Assigning back the parent recorded as original cancels the change. For example, A to
            ' B records A; then B to A finds A stored and removes the entry, leaving no pending
            ' change for this navigation.
            If (ChangeTracker.OriginalValues.ContainsKey("tblContractRate") AndAlso ChangeTracker.OriginalValues("tblContractRate") Is tblContractRate) Then
                ChangeTracker.OriginalValues.Remove("tblContractRate")
            Else
                ChangeTracker.RecordOriginalValue("tblContractRate", previousValue)
            End If
            ' A newly attached parent that is not tracking is started, so a tracked child brings
            ' its parent into tracking.
            If (tblContractRate IsNot Nothing AndAlso Not tblContractRate.ChangeTracker.ChangeTrackingEnabled) Then
                tblContractRate.StartTracking()
            End If
        End If

    End Sub
    #End Region

End Class
#End Region

#Region "tblCreditTransfer"
''' <summary>
''' Credit transfer entity with a Guid key, four foreign keys each paired with a navigation, and
''' plain scalar columns. The KnownType attributes let the serializer accept the four parent types.
''' AccountNo is a Guid with no navigation.
''' </summary>
<KnownType(GetType(tblAccountType))> _
<KnownType(GetType(tblDepartment))> _
<KnownType(GetType(tblVATCode))> _
<KnownType(GetType(tblBank))>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblCreditTransfer
    Implements INotifyPropertyChanged, IObjectWithChangeTracker
	
    #Region "Primitive Properties"
    Private _transID As System.Guid
    Private _transDate As System.DateTime
    Private _bank As System.Guid
    Private _accountType As Short 
	Private _accountNo As System.Guid 
    Private _goodsValue As Decimal 
	Private _vATCode As System.Guid 
    ''' <summary>
    ''' The VAT rate is a Single, while the money amounts are Decimal.
    ''' </summary>
    Private _vATRate As Single 
    Private _vATValue As Decimal 
    Private _narrative As String 
    Private _department As System.Guid

    Private _tblAccountType As tblAccountType
    Private _tblDepartment As tblDepartment
    Private _tblVATCode As tblVATCode
    Private _tblBank As tblBank



    Public Sub New()
        ' Only TransID and Narrative really change in this constructor. The Guid, Short, Decimal
        ' and Single assignments equal the field defaults, so their setters do nothing, while ""
        ' differs from the initial Nothing and is recorded and reported. TransDate is not assigned
        ' and stays at DateTime.MinValue.
        TransID = System.Guid.NewGuid()
        Bank = System.Guid.Empty
        AccountType = CType(0,Short )
		AccountNo = System.Guid.Empty
        GoodsValue = System.Decimal.Zero
		VATCode = System.Guid.Empty
        VATRate = CType(0,Single)
        VATValue = System.Decimal.Zero
        Narrative = ""
        Department =System.Guid.Empty
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Credit Transfer"
    End Function

    ''' <summary>
    ''' Ten editable columns in declaration order. TransID, the navigations and ChangeTracker are
    ''' excluded.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim newList = New List(Of String)()
        newList.Add("TransDate")
		newList.Add("Bank")
		newList.Add("AccountType")
		newList.Add("AccountNo")
		newList.Add("GoodsValue")
		newList.Add("VATCode")
		newList.Add("VATRate")
		newList.Add("VATValue")
		newList.Add("Narrative")
		newList.Add("Department")
        Return newList
    End Function

    ''' <summary>
    ''' Case-insensitive: "VATCode" becomes "vatcode" and gives tblVATCode. AccountNo, like any name
    ''' not listed, gives Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
			Case "accounttype"
                Return GetType(tblAccountType)
            Case "department"
                Return GetType(tblDepartment)
            Case "vatcode"
                Return GetType(tblVATCode)
            Case "bank"
                Return GetType(tblBank)
			Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCreditTransfers"
    End Function

    ''' <summary>
    ''' Returns False for every argument; this entity holds no child collections.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType = Entity.GetType()

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType = Entity.GetType()

        Return False
    End Function

    ''' <summary>
    ''' Same in-memory round trip as the rate detail. The copy brings along whichever of the four
    ''' parents are set and comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer = New DataContractSerializer(GetType(tblCreditTransfer))

        Using Stream = New System.IO.MemoryStream()
            Serializer.WriteObject(Stream, Me)
            Stream.Position = 0
            Return CType(Serializer.ReadObject(Stream), tblCreditTransfer)
        End Using
	End Function

    <DataMember>
    Public Property TransID As System.Guid
        Get
            Return _transID
        End Get
        Set(ByVal value As System.Guid)
            ' The key may change only while the entity is untracked or Added; otherwise this
            ' throws.
            If (_transID <> value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property

    <DataMember>
    Public Property TransDate As System.DateTime 
        Get
            Return _transDate
        End Get
        Set(ByVal value As System.DateTime )
            If (Not Object.Equals(_transDate, value)) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Bank As System.Guid
        Get
            Return _bank
        End Get
        Set(ByVal value As System.Guid)
            ' Bank, AccountType, VATCode and Department follow one pattern: a new key that differs
            ' from the attached parent's key drops that parent, except during deserialization.
            If (Not Object.Equals(_bank, value)) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                If (Not IsDeserializing) Then
                    If (tblBank IsNot Nothing AndAlso Not Object.Equals(tblBank.Bank, value)) Then
                        tblBank = Nothing
                    End If
                End If
                _bank = value
                OnPropertyChanged("Bank")
            End If
        End Set
    End Property

    <DataMember>
    Public Property AccountType As Short 
        Get
            Return _accountType
        End Get
        Set(ByVal value As Short)
            ' Object.Equals on boxed Short values compares the numbers, so setting 0 again does
            ' nothing.
            If (Not Object.Equals(_accountType, value)) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                If (Not IsDeserializing) Then
                    If (tblAccountType IsNot Nothing AndAlso Not Object.Equals(tblAccountType.AccountType, value)) Then
                        tblAccountType = Nothing
                    End If
                End If
                _accountType = value
                OnPropertyChanged("AccountType")
            End If
        End Set
    End Property

    <DataMember>
    Public Property AccountNo As System.Guid 
        Get
            Return _accountNo
        End Get
        Set(ByVal value As System.Guid )
            ' AccountNo has no navigation, so nothing needs dropping when it changes.
            If (Not Object.Equals(_accountNo, value)) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property

    <DataMember>
    Public Property GoodsValue As Decimal 
        Get
            Return _goodsValue
        End Get
        Set(ByVal value As Decimal )
            If (Not Object.Equals(_goodsValue, value)) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property

    <DataMember>
    Public Property VATCode As System.Guid
        Get
            Return _vATCode
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_vATCode, value)) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                If (Not IsDeserializing) Then
                    If (tblVATCode IsNot Nothing AndAlso Not Object.Equals(tblVATCode.VATCode, value)) Then
                        tblVATCode = Nothing
                    End If
                End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property

    <DataMember>
    Public Property VATRate As Single 
        Get
            Return _vATRate
        End Get
        Set(ByVal value As Single )
            ' Single.Equals treats NaN as equal to NaN, so assigning NaN a second time records
            ' nothing.
            If (Not Object.Equals(_vATRate, value)) Then
                ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                _vATRate = value
                OnPropertyChanged("VATRate")
            End If
        End Set
    End Property

    <DataMember>
    Public Property VATValue As Decimal 
        Get
            Return _vATValue
        End Get
        Set(ByVal value As Decimal )
            If (Not Object.Equals(_vATValue, value)) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Narrative As String 
        Get
            Return _narrative
        End Get
        Set(ByVal value As String )
            ' Strings are compared by content. Nothing differs from "", so clearing the narrative
            ' to Nothing counts as a real change.
            If (Not Object.Equals(_narrative, value)) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Department As System.Guid
        Get
            Return _department
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_department, value)) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                If (Not IsDeserializing) Then
                    If (tblDepartment IsNot Nothing AndAlso Not Object.Equals(tblDepartment.Department, value)) Then
                        tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property


    #End Region
	#Region "Navigation Properties"

    <DataMember>
    Public Property tblAccountType As tblAccountType
        Get
            Return _tblAccountType
        End Get
        Set(ByVal value As tblAccountType)
            ' Same reference test and order as the other navigation setters: store the new parent,
            ' run the fixup with the previous one, then notify.
            If ((_tblAccountType Is value) = False) Then
                Dim previousValue = _tblAccountType
                _tblAccountType = value
                FixuptblAccountType(previousValue)
                OnNavigationPropertyChanged("tblAccountType")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblDepartment As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(ByVal value As tblDepartment)
            If ((_tblDepartment Is value) = False) Then
                Dim previousValue = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblVATCode As tblVATCode
        Get
            Return _tblVATCode
        End Get
        Set(ByVal value As tblVATCode)
            If ((_tblVATCode Is value) = False) Then
                Dim previousValue = _tblVATCode
                _tblVATCode = value
                FixuptblVATCode(previousValue)
                OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property

    <DataMember>
    Public Property tblBank As tblBank
        Get
            Return _tblBank
        End Get
        Set(ByVal value As tblBank)
            If ((_tblBank Is value) = False) Then
                Dim previousValue = _tblBank
                _tblBank = value
                FixuptblBank(previousValue)
                OnNavigationPropertyChanged("tblBank")
            End If
        End Set
    End Property

    #End Region
    #Region "ChangeTracking"
    #Region "INotifyPropertyChanged"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Same state rule as the rate detail: Added and Deleted survive edits, and any other state
        ' becomes Modified.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #End Region

    ''' <summary>
    ''' Excluded from formatter serialization; the DataMember on the property below carries the
    ''' tracker for DataContractSerializer.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    <DataMember>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read, with the deletion handler attached once.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()

                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaches the handler from the tracker being replaced, so only the current tracker
            ' can clear the navigations.
            If (Not _changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If

            _changeTracker = value
            If (Not _changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Deletion clears all four navigations. Each one runs its own fixup and leaves its
        ' parent's tblCreditTransfers, while the foreign-key values stay.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    #End Region
    #Region "Serialization"

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set (value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <Global.System.Runtime.Serialization.OnDeserializingAttribute()> _
    Public Sub OnDeserializingMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        Me.IsDeserializing = True
    End Sub

    <Global.System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on after deserialization, so a cloned or received transfer has a
        ' locked TransID unless it is Added.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region
    #Region "Association Fixup"

    ''' <summary>
    ''' Each assignment goes through its property, so every parent gets its own fixup independently.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblAccountType = Nothing
        tblDepartment = Nothing
        tblVATCode = Nothing
        tblBank = Nothing
    End Sub 

    ''' <summary>
    ''' All four fixups share one shape: skip during deserialization, move this entity between the
    ''' parents' tblCreditTransfers, copy the parent's key into the foreign key, then record or
    ''' cancel the original navigation.
    ''' </summary>
    Private Sub FixuptblAccountType(ByVal previousValue As tblAccountType)
        If (IsDeserializing) Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblCreditTransfers.Contains(Me)) Then
            previousValue.tblCreditTransfers.Remove(Me)
        End If
        If (tblAccountType IsNot Nothing) Then
            If (Not tblAccountType.tblCreditTransfers.Contains(Me)) Then
                tblAccountType.tblCreditTransfers.Add(Me)
            End If
            ' Copying through the AccountType setter keeps tblAccountType attached, because the
            ' keys now match.
            AccountType = tblAccountType.AccountType
        End If
        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' Going back to the recorded original account type removes the entry instead of
            ' recording a new one.
            If (ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is tblAccountType) Then
                ChangeTracker.OriginalValues.Remove("tblAccountType")
            Else
                ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
            End If
            If (tblAccountType IsNot Nothing AndAlso Not tblAccountType.ChangeTracker.ChangeTrackingEnabled) Then
                tblAccountType.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
        If (IsDeserializing) Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblCreditTransfers.Contains(Me)) Then
            previousValue.tblCreditTransfers.Remove(Me)
        End If
        If (tblDepartment IsNot Nothing) Then
            If (Not tblDepartment.tblCreditTransfers.Contains(Me)) Then
                tblDepartment.tblCreditTransfers.Add(Me)
            End If
            ' Keys now match, so the Department setter leaves tblDepartment in place.
            Department = tblDepartment.Department
        End If
        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment) Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If (tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
                tblDepartment.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblVATCode(ByVal previousValue As tblVATCode)
        If (IsDeserializing) Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblCreditTransfers.Contains(Me)) Then
            previousValue.tblCreditTransfers.Remove(Me)
        End If
        If (tblVATCode IsNot Nothing) Then
            If (Not tblVATCode.tblCreditTransfers.Contains(Me)) Then
                tblVATCode.tblCreditTransfers.Add(Me)
            End If
            ' The VATCode setter sees a matching parent key, so the navigation is kept.
            VATCode = tblVATCode.VATCode
        End If
        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso ChangeTracker.OriginalValues("tblVATCode") Is tblVATCode) Then
                ChangeTracker.OriginalValues.Remove("tblVATCode")
            Else
                ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
            End If
            If (tblVATCode IsNot Nothing AndAlso Not tblVATCode.ChangeTracker.ChangeTrackingEnabled) Then
                tblVATCode.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblBank(ByVal previousValue As tblBank)
        If (IsDeserializing) Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblCreditTransfers.Contains(Me)) Then
            previousValue.tblCreditTransfers.Remove(Me)
        End If
        If (tblBank IsNot Nothing) Then
            If (Not tblBank.tblCreditTransfers.Contains(Me)) Then
                tblBank.tblCreditTransfers.Add(Me)
            End If
            ' The Bank setter sees a matching parent key, so the navigation is kept.
            Bank = tblBank.Bank
        End If
        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso ChangeTracker.OriginalValues("tblBank") Is tblBank) Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If
            If (tblBank IsNot Nothing AndAlso Not tblBank.ChangeTracker.ChangeTrackingEnabled) Then
                ' Brings an untracked bank into tracking along with this transfer.
                tblBank.StartTracking()
            End If
        End If
    End Sub

    #End Region

End Class
#End Region

End Namespace
