' Represents one billing-period row of a resource hire/loan requirement as a self-tracking entity.
' It holds its own key, foreign keys, money amounts, status and text, plus object references to
' six related parent rows. Primitive setters pass the old value to the change tracker, mark the
' object Modified and drop a loaded parent reference whose key no longer matches. Navigation
' setters run a Fixup routine that moves this object between the parents' child collections,
' copies the parent's key into the foreign key and records the previous reference. While data
' contract deserialization runs, the IsDeserializing flag suppresses that fixup work; tracking is
' switched on once deserialization ends, and a move to Deleted clears all references.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer keep object identity, so the parent/child
    ''' cycles built by the fixup routines serialize as references instead of recursing. The
    ''' KnownType list names the related types reachable through the navigation properties.
    ''' </summary>
    <Serializable(),
    DataContract(IsReference:=True),
    KnownType(GetType(tblBillingPeriod)),
    KnownType(GetType(tblDLInvoice)),
    KnownType(GetType(tblFunding)),
    KnownType(GetType(tblResourceHireLoanRequirement)),
    KnownType(GetType(tblRemission))>
    Public Class tblResourceHireLoanBillingPeriod
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Fields"

        ''' <summary>
        ''' Primary key; EntityKey returns this field, and its setter refuses changes once the
        ''' object is tracked outside the Added state.
        ''' </summary>
        Private _resourceHireLoanBillingPeriod As Guid
        Private _resourceHireLoanRequirement As Guid
        Private _billingPeriod As Guid
        ''' <summary>
        ''' Nullable foreign keys; Nothing means no remission is linked, and clearing the matching
        ''' reference through its fixup resets them to Nothing.
        ''' </summary>
        Private _remission As Nullable(Of Guid)
        Private _payerRemission As Nullable(Of Guid)
        Private _hireCost As Decimal
        Private _remissionAmt As Decimal
        Private _payerRemissionAmt As Decimal
        Private _siblingDiscountAmt As Decimal
        Private _goodsValue As Decimal
        Private _vATValue As Decimal
        Private _status As String
        Private _calculationDsc As String
        Private _billingNarrative As String
        Private _invoiceTransID As Nullable(Of Guid)
        Private _funding As Guid
        Private _tblBillingPeriod As tblBillingPeriod
        Private _tblDLInvoice As tblDLInvoice
        Private _tblFunding As tblFunding
        Private _tblResourceHireLoanRequirement As tblResourceHireLoanRequirement
        ''' <summary>
        ''' Both references are of type tblRemission and are told apart only by which foreign key
        ''' and which child collection on the remission they use.
        ''' </summary>
        Private _tblRemissionByRemission As tblRemission
        Private _tblRemissionByPayerRemission As tblRemission
        ''' <summary>
        ''' NonSerialized affects only binary serialization; the ChangeTracker property is itself a
        ''' DataMember, so data contract serialization and Clone still carry the tracker.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' Set only by the serialization callbacks; while True, setters skip reference clearing and
        ''' every Fixup routine returns at once.
        ''' </summary>
        Private _isDeserializing As Boolean

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Each value goes through its property setter, so the first access creates the change
        ''' tracker and each value that differs from the field default raises PropertyChanged.
        ''' Values equal to the default are skipped by the equality checks: Remission = Nothing and
        ''' HireCost = 0D change nothing. Status = "R" and CalculationDsc = "" do differ from a
        ''' Nothing string, so they are passed to the tracker.
        ''' </summary>
        Public Sub New()
            ' A fresh key per instance; the key setter only throws when tracking is enabled and
            ' the state is not Added.
            Me.ResourceHireLoanBillingPeriod = Guid.NewGuid()
            Me.ResourceHireLoanRequirement = Guid.Empty
            Me.BillingPeriod = Guid.Empty
            Me.Remission = Nothing
            Me.PayerRemission = Nothing
            Me.HireCost = 0D
            Me.RemissionAmt = 0D
            Me.PayerRemissionAmt = 0D
            Me.SiblingDiscountAmt = 0D
            Me.GoodsValue = 0D
            Me.VATValue = 0D
            Me.Status = "R"
            Me.CalculationDsc = ""
            Me.BillingNarrative = ""
            Me.InvoiceTransID = Nothing
            Me.CalculatedQuantity = 0
        End Sub

#End Region

#Region "Additional Code"

        ''' <summary>
        ''' Serialized, but it is absent from GetDataboundProperties, and its auto-implemented
        ''' setter neither notifies nor passes anything to the change tracker.
        ''' </summary>
        <DataMember()>
        Public Property CalculatedQuantity As Integer

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._resourceHireLoanBillingPeriod
        End Function

        ''' <summary>
        ''' Fixed display label for this entity kind, the same for every instance.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Resource Hire Loan Billing Period"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may modify it freely. The primary key,
        ''' CalculatedQuantity and the navigation properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("ResourceHireLoanRequirement")
            properties.Add("BillingPeriod")
            properties.Add("Remission")
            properties.Add("PayerRemission")
            properties.Add("HireCost")
            properties.Add("RemissionAmt")
            properties.Add("PayerRemissionAmt")
            properties.Add("SiblingDiscountAmt")
            properties.Add("GoodsValue")
            properties.Add("VATValue")
            properties.Add("Status")
            properties.Add("CalculationDsc")
            properties.Add("BillingNarrative")
            properties.Add("InvoiceTransID")
            properties.Add("Funding")
            Return properties
        End Function

        ''' <summary>
        ''' Lower-cases the name first, so the match ignores case: "PayerRemission" becomes
        ''' "payerremission" and returns tblRemission. Both remission keys map to the same parent
        ''' type, and an unknown name returns Nothing. A Nothing name throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "billingperiod"
                    Return GetType(tblBillingPeriod)
                Case "invoicetransid"
                    Return GetType(tblDLInvoice)
                Case "funding"
                    Return GetType(tblFunding)
                Case "resourcehireloanrequirement"
                    Return GetType(tblResourceHireLoanRequirement)
                Case "remission"
                    Return GetType(tblRemission)
                Case "payerremission"
                    Return GetType(tblRemission)
                Case Else
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblResourceHireLoanBillingPeriods"
        End Function

        ''' <summary>
        ''' No Case branch other than Case Else exists, so every entity passed in returns False and
        ''' nothing is added.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ThisType As Type = Entity.GetType
            Select Case ThisType.Name
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Like AddEntityToCollection, every entity falls to Case Else and returns False.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ThisType As Type = Entity.GetType
            Select Case ThisType.Name
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Deep copy by serializing to memory and reading back. Navigation properties and the
        ''' tracker are DataMembers, so reachable related objects are copied too.
        ''' OnDeserializedMethod runs on the copy, so it comes back with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim xmlObject As Runtime.Serialization.DataContractSerializer
            xmlObject = New Runtime.Serialization.DataContractSerializer(GetType(tblResourceHireLoanBillingPeriod))

            Dim cloneObj As tblResourceHireLoanBillingPeriod
            Using memStream As New IO.MemoryStream()
                xmlObject.WriteObject(memStream, Me)
                ' Rewinds the stream; ReadObject would otherwise start at the end that WriteObject
                ' left.
                memStream.Position = 0

                cloneObj = DirectCast(xmlObject.ReadObject(memStream), tblResourceHireLoanBillingPeriod)
            End Using

            Return cloneObj
        End Function

#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property ResourceHireLoanBillingPeriod() As Guid
            Get
                Return _resourceHireLoanBillingPeriod
            End Get
            Set(ByVal value As Guid)
                ' Object.Equals on the boxed Guids compares values, so setting the same key again
                ' is a no-op. The key is never passed to RecordOriginalValue.
                If Not Object.Equals(_resourceHireLoanBillingPeriod, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ResourceHireLoanBillingPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _resourceHireLoanBillingPeriod = value
                    OnPropertyChanged("ResourceHireLoanBillingPeriod")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ResourceHireLoanRequirement() As Guid
            Get
                Return _resourceHireLoanRequirement
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_resourceHireLoanRequirement, value) Then
                    ' The old value is handed over before the field is overwritten.
                    ChangeTracker.RecordOriginalValue("ResourceHireLoanRequirement", _resourceHireLoanRequirement)
                    ' Outside deserialization, a loaded parent whose key differs from the new
                    ' value is detached. Setting the reference to Nothing runs
                    ' FixuptblResourceHireLoanRequirement, which removes this object from that
                    ' parent's collection but leaves this key alone.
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

        <DataMember()>
        Public Property BillingPeriod() As Guid
            Get
                Return _billingPeriod
            End Get
            Set(ByVal value As Guid)
                ' Same pattern as ResourceHireLoanRequirement: record, detach a mismatched
                ' tblBillingPeriod, then store and notify.
                If Not Object.Equals(_billingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                    If Not IsDeserializing Then
                        If Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value) Then
                            Me.tblBillingPeriod = Nothing
                        End If
                    End If
                    _billingPeriod = value
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Remission() As Nullable(Of Guid)
            Get
                Return _remission
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' Both sides box to Nothing when empty, so Nothing to Nothing counts as equal and
                ' does nothing.
                If Not Object.Equals(_remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    If Not IsDeserializing Then
                        ' Clearing the reference runs FixuptblRemissionByRemission with skipKeys
                        ' False, which re-enters this setter with Nothing. Trace from A to X with
                        ' a loaded remission keyed A: the inner call records A and sets Nothing,
                        ' then the outer call stores X. RecordOriginalValue and
                        ' PropertyChanged("Remission") therefore each fire twice, but the field
                        ' ends at X.
                        If tblRemissionByRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByRemission.Remission, value) Then
                            tblRemissionByRemission = Nothing
                        End If
                    End If
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerRemission() As Nullable(Of Guid)
            Get
                Return _payerRemission
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_payerRemission, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                    If Not IsDeserializing Then
                        ' The parent's own key property is named Remission, so PayerRemission is
                        ' compared against it. Clearing the reference re-enters this setter
                        ' through the fixup, as Remission does.
                        If tblRemissionByPayerRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByPayerRemission.Remission, value) Then
                            tblRemissionByPayerRemission = Nothing
                        End If
                    End If
                    _payerRemission = value
                    OnPropertyChanged("PayerRemission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property HireCost() As Decimal
            Get
                Return _hireCost
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality compares numeric value, so 1.0D and 1.00D count as equal and no
                ' change is recorded.
                If Not Object.Equals(_hireCost, value) Then
                    ChangeTracker.RecordOriginalValue("HireCost", _hireCost)
                    _hireCost = value
                    OnPropertyChanged("HireCost")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property RemissionAmt() As Decimal
            Get
                Return _remissionAmt
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_remissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                    _remissionAmt = value
                    OnPropertyChanged("RemissionAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerRemissionAmt() As Decimal
            Get
                Return _payerRemissionAmt
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_payerRemissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                    _payerRemissionAmt = value
                    OnPropertyChanged("PayerRemissionAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SiblingDiscountAmt() As Decimal
            Get
                Return _siblingDiscountAmt
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_siblingDiscountAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                    _siblingDiscountAmt = value
                    OnPropertyChanged("SiblingDiscountAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property GoodsValue() As Decimal
            Get
                Return _goodsValue
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_goodsValue, value) Then
                    ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                    _goodsValue = value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property VATValue() As Decimal
            Get
                Return _vATValue
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_vATValue, value) Then
                    ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                    _vATValue = value
                    OnPropertyChanged("VATValue")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                ' Ordinal, case-sensitive string comparison: "r" differs from "R", and Nothing
                ' differs from "".
                If Not Object.Equals(_status, value) Then
                    ChangeTracker.RecordOriginalValue("Status", _status)
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property CalculationDsc() As String
            Get
                Return _calculationDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_calculationDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)
                    _calculationDsc = value
                    OnPropertyChanged("CalculationDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property BillingNarrative() As String
            Get
                Return _billingNarrative
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_billingNarrative, value) Then
                    ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)
                    _billingNarrative = value
                    OnPropertyChanged("BillingNarrative")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property InvoiceTransID() As Nullable(Of Guid)
            Get
                Return _invoiceTransID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' Compared against the invoice's TransID. Clearing tblDLInvoice re-enters this
                ' setter with Nothing through FixuptblDLInvoice before the new value is stored.
                If Not Object.Equals(_invoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                    If Not IsDeserializing Then
                        If Me.tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoice.TransID, value) Then
                            Me.tblDLInvoice = Nothing
                        End If
                    End If
                    _invoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Funding() As Guid
            Get
                Return _funding
            End Get
            Set(ByVal value As Guid)
                ' Funding has no clearing branch in its fixup, so detaching a mismatched
                ' tblFunding leaves this key as it was until the assignment below.
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                            Me.tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' IsNot compares references, so assigning another instance with the same key still runs
        ''' the fixup. The previous value is captured before the overwrite so the fixup can detach
        ''' from it.
        ''' </summary>
        <DataMember()>
        Public Property tblBillingPeriod() As tblBillingPeriod
            Get
                Return _tblBillingPeriod
            End Get
            Set(ByVal value As tblBillingPeriod)
                If _tblBillingPeriod IsNot value Then
                    Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                    _tblBillingPeriod = value
                    FixuptblBillingPeriod(previousValue)
                    OnNavigationPropertyChanged("tblBillingPeriod")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDLInvoice() As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(ByVal value As tblDLInvoice)
                ' Passes skipKeys False, so setting this reference to Nothing also sets
                ' InvoiceTransID to Nothing.
                If _tblDLInvoice IsNot value Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    FixuptblDLInvoice(previousValue, False)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblFunding() As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(ByVal value As tblFunding)
                ' Unlike the nullable keys, clearing this reference leaves Funding unchanged.
                If _tblFunding IsNot value Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblResourceHireLoanRequirement() As tblResourceHireLoanRequirement
            Get
                Return _tblResourceHireLoanRequirement
            End Get
            Set(ByVal value As tblResourceHireLoanRequirement)
                If _tblResourceHireLoanRequirement IsNot value Then
                    Dim previousValue As tblResourceHireLoanRequirement = _tblResourceHireLoanRequirement
                    _tblResourceHireLoanRequirement = value
                    FixuptblResourceHireLoanRequirement(previousValue)
                    OnNavigationPropertyChanged("tblResourceHireLoanRequirement")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblRemissionByRemission() As tblRemission
            Get
                Return _tblRemissionByRemission
            End Get
            Set(ByVal value As tblRemission)
                If _tblRemissionByRemission IsNot value Then
                    Dim previousValue As tblRemission = _tblRemissionByRemission
                    _tblRemissionByRemission = value
                    ' skipKeys False makes a Nothing reference also clear Remission.
                    FixuptblRemissionByRemission(previousValue, False)
                    OnNavigationPropertyChanged("tblRemissionByRemission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblRemissionByPayerRemission() As tblRemission
            Get
                Return _tblRemissionByPayerRemission
            End Get
            Set(ByVal value As tblRemission)
                If _tblRemissionByPayerRemission IsNot value Then
                    Dim previousValue As tblRemission = _tblRemissionByPayerRemission
                    _tblRemissionByPayerRemission = value
                    ' skipKeys False makes a Nothing reference also clear PayerRemission.
                    FixuptblRemissionByPayerRemission(previousValue, False)
                    OnNavigationPropertyChanged("tblRemissionByPayerRemission")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept so a new or deleted row is not turned into an update; any
            ' other state becomes Modified before listeners hear of the change.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Does not touch the state; reference changes are recorded by the Fixup routines, and the
        ''' foreign key they copy raises its own OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private but implementing the interface event, so handlers can only be attached through
        ''' an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created lazily on first read. The setter moves the ObjectStateChanging handler from the
        ''' old tracker to the new one, so only the current tracker's move to Deleted clears
        ''' references. Setting Nothing makes the next read create a fresh tracker.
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
        ''' Clearing every reference on deletion runs each fixup, which removes this object from all
        ''' parent child collections.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Only the serialization callbacks below can change it, so derived classes read it but
        ''' cannot set it.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is read, so setters called by the serializer skip reference
        ''' clearing and fixups.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all members are set; every deserialized instance, including Clone results,
        ''' comes back with tracking enabled.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through its setter and fixup. The nullable keys InvoiceTransID,
        ''' Remission and PayerRemission are reset to Nothing as a result. BillingPeriod, Funding
        ''' and ResourceHireLoanRequirement keep their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblBillingPeriod = Nothing
            Me.tblDLInvoice = Nothing
            Me.tblFunding = Nothing
            Me.tblResourceHireLoanRequirement = Nothing
            tblRemissionByRemission = Nothing
            tblRemissionByPayerRemission = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both sides of the link in step: leave the old parent's collection, join the new
        ''' one if absent, and copy its key. During deserialization it returns at once, because the
        ''' graph arrives already linked.
        ''' </summary>
        Private Sub FixuptblBillingPeriod(ByVal previousValue As tblBillingPeriod)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriods.Remove(Me)
            End If

            If Me.tblBillingPeriod IsNot Nothing Then
                If Not Me.tblBillingPeriod.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                    Me.tblBillingPeriod.tblResourceHireLoanBillingPeriods.Add(Me)
                End If
                ' Assigned through the property so the key change passes through the tracker; a
                ' Nothing reference leaves BillingPeriod unchanged.
                BillingPeriod = Me.tblBillingPeriod.BillingPeriod
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the stored original is the reference now set, the link is back where it
                ' started and the entry is dropped. Example: after A to B, RecordOriginalValue is
                ' given A; setting back to A then finds A stored and removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                    ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
                End If
                ' A newly attached parent whose tracking is off has StartTracking called on it, so
                ' edits reachable from this object are tracked too.
                If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblBillingPeriod.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys chooses whether a Nothing reference also clears InvoiceTransID; every call in
        ''' this class passes False.
        ''' </summary>
        Private Sub FixuptblDLInvoice(ByVal previousValue As tblDLInvoice, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriods.Remove(Me)
            End If

            If Me.tblDLInvoice IsNot Nothing Then
                If Not Me.tblDLInvoice.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                    Me.tblDLInvoice.tblResourceHireLoanBillingPeriods.Add(Me)
                End If
                ' Takes the invoice's TransID as the foreign key, going through the tracked
                ' setter.
                InvoiceTransID = Me.tblDLInvoice.TransID
            ElseIf Not skipKeys Then
                InvoiceTransID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblDLInvoice.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingPeriod using tblFunding's collection and key; there is no
        ''' skipKeys branch, so Funding survives a cleared reference.
        ''' </summary>
        Private Sub FixuptblFunding(ByVal previousValue As tblFunding)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriods.Remove(Me)
            End If

            If Me.tblFunding IsNot Nothing Then
                If Not Me.tblFunding.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                    Me.tblFunding.tblResourceHireLoanBillingPeriods.Add(Me)
                End If
                Funding = Me.tblFunding.Funding
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                    ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblFunding.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingPeriod for the requirement; a cleared reference leaves
        ''' ResourceHireLoanRequirement unchanged.
        ''' </summary>
        Private Sub FixuptblResourceHireLoanRequirement(ByVal previousValue As tblResourceHireLoanRequirement)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriods.Remove(Me)
            End If

            If Me.tblResourceHireLoanRequirement IsNot Nothing Then
                If Not Me.tblResourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Contains(Me) Then
                    Me.tblResourceHireLoanRequirement.tblResourceHireLoanBillingPeriods.Add(Me)
                End If
                ResourceHireLoanRequirement = Me.tblResourceHireLoanRequirement.ResourceHireLoanRequirement
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoanRequirement") AndAlso ChangeTracker.OriginalValues("tblResourceHireLoanRequirement") Is Me.tblResourceHireLoanRequirement Then
                    ChangeTracker.OriginalValues.Remove("tblResourceHireLoanRequirement")
                Else
                    ChangeTracker.RecordOriginalValue("tblResourceHireLoanRequirement", previousValue)
                End If
                If Me.tblResourceHireLoanRequirement IsNot Nothing AndAlso Not Me.tblResourceHireLoanRequirement.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblResourceHireLoanRequirement.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Uses the remission's tblResourceHireLoanBillingPeriodByRemission collection, so this
        ''' link stays separate from the payer link to the same type.
        ''' </summary>
        Private Sub FixuptblRemissionByRemission(ByVal previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriodByRemission.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriodByRemission.Remove(Me)
            End If

            If tblRemissionByRemission IsNot Nothing Then
                If Not tblRemissionByRemission.tblResourceHireLoanBillingPeriodByRemission.Contains(Me) Then
                    tblRemissionByRemission.tblResourceHireLoanBillingPeriodByRemission.Add(Me)
                End If
                Remission = tblRemissionByRemission.Remission
            ElseIf Not skipKeys Then
                ' This re-enters the Remission setter. When the clearing started from that setter,
                ' the outer call then stores the new key.
                Remission = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByRemission") Is tblRemissionByRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByRemission", previousValue)
                End If
                If tblRemissionByRemission IsNot Nothing AndAlso Not tblRemissionByRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByRemission.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirror of FixuptblRemissionByRemission using the
        ''' tblResourceHireLoanBillingPeriodByPayerRemission collection.
        ''' </summary>
        Private Sub FixuptblRemissionByPayerRemission(ByVal previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblResourceHireLoanBillingPeriodByPayerRemission.Contains(Me) Then
                previousValue.tblResourceHireLoanBillingPeriodByPayerRemission.Remove(Me)
            End If

            If tblRemissionByPayerRemission IsNot Nothing Then
                If Not tblRemissionByPayerRemission.tblResourceHireLoanBillingPeriodByPayerRemission.Contains(Me) Then
                    tblRemissionByPayerRemission.tblResourceHireLoanBillingPeriodByPayerRemission.Add(Me)
                End If
                ' The remission's own key is named Remission, so it is copied into PayerRemission
                ' here.
                PayerRemission = tblRemissionByPayerRemission.Remission
            ElseIf Not skipKeys Then
                PayerRemission = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByPayerRemission") Is tblRemissionByPayerRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemission", previousValue)
                End If
                If tblRemissionByPayerRemission IsNot Nothing AndAlso Not tblRemissionByPayerRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByPayerRemission.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
