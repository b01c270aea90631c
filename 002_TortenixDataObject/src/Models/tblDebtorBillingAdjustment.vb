' Holds one debtor billing adjustment as a self-tracking entity: scalar values, foreign keys to
' seven parent records, and references to those parent objects, which are kept in step with each
' other. Setting a navigation property runs a Fixup routine that moves this object between the
' parents' tblDebtorBillingAdjustments collections, copies the parent's key into the matching
' foreign key property and records the previous reference in the ChangeTracker. Setting a foreign
' key to a value that no longer matches the attached parent drops that parent reference. An
' IsDeserializing flag suppresses both kinds of rewiring while a serializer fills the object, and
' change tracking is switched on once deserialization ends.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
	''' <summary>
	''' IsReference:=True makes DataContractSerializer write shared objects once and refer back to
	''' them, which the graph needs because each parent's collection points back at this object; the
	''' KnownType list names every parent type reachable through the navigation properties.
	''' </summary>
	<DataContract(IsReference:=True)>  _
	<KnownType(GetType(tblActivityRate))>  _
	<KnownType(GetType(tblBillingPeriod))>  _
	<KnownType(GetType(tblDebtor))>  _
	<KnownType(GetType(tblDepartment))>  _
	<KnownType(GetType(tblDLInvoice))>  _
	<KnownType(GetType(tblFunding))>  _
	<KnownType(GetType(tblLedgerCode))>  _
	<Serializable()>  _
	Public Class tblDebtorBillingAdjustment
		Implements IObjectWithChangeTracker, INotifyPropertyChanged
	
	#Region "Primitive Properties"
	
		''' <summary>
		''' Primary key. The constructor fills it with a fresh Guid, and EntityKey reads this field
		''' directly.
		''' </summary>
		Private _debtorBillingAdjustment As Guid
		<DataMember()>  _
		Public Property DebtorBillingAdjustment() As Guid
			Get
				Return _debtorBillingAdjustment
			End Get
			Set(ByVal value As Guid)
				' Unlike the other scalar setters, this one records no original value, because a
				' tracked entity's key may only change while the entity is in the Added state.
				If Not Object.Equals(_debtorBillingAdjustment, value) Then
					If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
						Throw New InvalidOperationException("The property 'DebtorBillingAdjustment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
					End If
					_debtorBillingAdjustment = value
					OnPropertyChanged("DebtorBillingAdjustment")
				End If
			End Set
		End Property
		
		Private _adjDate As Date
		<DataMember()>  _
		Public Property AdjDate() As Date
			Get
				Return _adjDate
			End Get
			Set(ByVal value As Date)
				If Not Object.Equals(_adjDate, value) Then
					' The old value is handed to RecordOriginalValue before the field is
					' overwritten, so the tracker sees what the value was before the edit; an
					' equal value skips both recording and notification.
					ChangeTracker.RecordOriginalValue("AdjDate", _adjDate)
					_adjDate = value
					OnPropertyChanged("AdjDate")
				End If
			End Set
		End Property
		
		Private _adjustmentDsc As String
		<DataMember()>  _
		Public Property AdjustmentDsc() As String
			Get
				Return _adjustmentDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_adjustmentDsc, value) Then
					ChangeTracker.RecordOriginalValue("AdjustmentDsc", _adjustmentDsc)
					_adjustmentDsc = value
					OnPropertyChanged("AdjustmentDsc")
				End If
			End Set
		End Property
		
		Private _adjustmentAmt As Decimal
		<DataMember()>  _
		Public Property AdjustmentAmt() As Decimal
			Get
				Return _adjustmentAmt
			End Get
			Set(ByVal value As Decimal)
				If Not Object.Equals(_adjustmentAmt, value) Then
					ChangeTracker.RecordOriginalValue("AdjustmentAmt", _adjustmentAmt)
					_adjustmentAmt = value
					OnPropertyChanged("AdjustmentAmt")
				End If
			End Set
		End Property
		
		Private _status As String
		<DataMember()>  _
		Public Property Status() As String
			Get
				Return _status
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_status, value) Then
					ChangeTracker.RecordOriginalValue("Status", _status)
					_status = value
					OnPropertyChanged("Status")
				End If
			End Set
		End Property
		
		Private _debtor As Guid
		<DataMember()>  _
		Public Property Debtor() As Guid
			Get
				Return _debtor
			End Get
			Set(ByVal value As Guid)
				' When the attached tblDebtor carries a different key, the reference is set to
				' Nothing so the key and the object never disagree. That assignment runs
				' FixuptblDebtor, which removes this object from the old debtor's collection.
				If Not Object.Equals(_debtor, value) Then
					ChangeTracker.RecordOriginalValue("Debtor", _debtor)
					' The check is skipped during deserialization, because members arrive in
					' serializer order and a key may be filled before or after its navigation
					' object.
					If Not IsDeserializing Then
						If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
							tblDebtor = Nothing
						End If
					End If
					_debtor = value
					OnPropertyChanged("Debtor")
				End If
			End Set
		End Property
		
		Private _billingPeriod As Guid
		<DataMember()>  _
		Public Property BillingPeriod() As Guid
			Get
				Return _billingPeriod
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_billingPeriod, value) Then
					ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
					If Not IsDeserializing Then
						If tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(tblBillingPeriod.BillingPeriod, value) Then
							tblBillingPeriod = Nothing
						End If
					End If
					_billingPeriod = value
					OnPropertyChanged("BillingPeriod")
				End If
			End Set
		End Property
		
		''' <summary>
		''' Optional parent: clearing tblActivityRate through its fixup also sets this key to
		''' Nothing, which the non-nullable keys do not do.
		''' </summary>
		Private _activityRate As Nullable(Of Guid)
		<DataMember()>  _
		Public Property ActivityRate() As Nullable(Of Guid)
			Get
				Return _activityRate
			End Get
			Set(ByVal value As Nullable(Of Guid))
				If Not Object.Equals(_activityRate, value) Then
					ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
					If Not IsDeserializing Then
						If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
							tblActivityRate = Nothing
						End If
					End If
					_activityRate = value
					OnPropertyChanged("ActivityRate")
				End If
			End Set
		End Property
		
		Private _quantity As Integer
		<DataMember()>  _
		Public Property Quantity() As Integer
			Get
				Return _quantity
			End Get
			Set(ByVal value As Integer)
				If Not Object.Equals(_quantity, value) Then
					ChangeTracker.RecordOriginalValue("Quantity", _quantity)
					_quantity = value
					OnPropertyChanged("Quantity")
				End If
			End Set
		End Property
		
		Private _duration As Integer
		<DataMember()>  _
		Public Property Duration() As Integer
			Get
				Return _duration
			End Get
			Set(ByVal value As Integer)
				If Not Object.Equals(_duration, value) Then
					ChangeTracker.RecordOriginalValue("Duration", _duration)
					_duration = value
					OnPropertyChanged("Duration")
				End If
			End Set
		End Property
		
		Private _noOfSessions As Integer
		<DataMember()>  _
		Public Property NoOfSessions() As Integer
			Get
				Return _noOfSessions
			End Get
			Set(ByVal value As Integer)
				If Not Object.Equals(_noOfSessions, value) Then
					ChangeTracker.RecordOriginalValue("NoOfSessions", _noOfSessions)
					_noOfSessions = value
					OnPropertyChanged("NoOfSessions")
				End If
			End Set
		End Property
		
		''' <summary>
		''' Optional link to an invoice; FixuptblDLInvoice treats it like ActivityRate, clearing the
		''' key when the invoice reference is removed.
		''' </summary>
		Private _invoiceTransID As Guid?
		<DataMember()>  _
		Public Property InvoiceTransID() As Guid?
			Get
				Return _invoiceTransID
			End Get
			Set(ByVal value As Guid?)
				If Not Object.Equals(_invoiceTransID, value) Then
					ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
					If Not IsDeserializing Then
						If tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
							tblDLInvoice = Nothing
						End If
					End If
					_invoiceTransID = value
					OnPropertyChanged("InvoiceTransID")
				End If
			End Set
		End Property
		
		Private _funding As Guid
		<DataMember()>  _
		Public Property Funding() As Guid
			Get
				Return _funding
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_funding, value) Then
					ChangeTracker.RecordOriginalValue("Funding", _funding)
					If Not IsDeserializing Then
						If tblFunding IsNot Nothing AndAlso Not Object.Equals(tblFunding.Funding, value) Then
							tblFunding = Nothing
						End If
					End If
					_funding = value
					OnPropertyChanged("Funding")
				End If
			End Set
		End Property
		
		Private _ledgerCodeID As Guid
		<DataMember()>  _
		Public Property LedgerCodeID() As Guid
			Get
				Return _ledgerCodeID
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_ledgerCodeID, value) Then
					ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
					If Not IsDeserializing Then
						If tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(tblLedgerCode.LedgerCodeId, value) Then
							tblLedgerCode = Nothing
						End If
					End If
					_ledgerCodeID = value
					OnPropertyChanged("LedgerCodeID")
				End If
			End Set
		End Property
		
		Private _department As Guid
		<DataMember()>  _
		Public Property Department() As Guid
			Get
				Return _department
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_department, value) Then
					ChangeTracker.RecordOriginalValue("Department", _department)
					If Not IsDeserializing Then
						If tblDepartment IsNot Nothing AndAlso Not Object.Equals(tblDepartment.Department, value) Then
							tblDepartment = Nothing
						End If
					End If
					_department = value
					OnPropertyChanged("Department")
				End If
			End Set
		End Property
		
		Private _adjustmentType As String
		<DataMember()>  _
		Public Property AdjustmentType() As String
			Get
				Return _adjustmentType
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_adjustmentType, value) Then
					ChangeTracker.RecordOriginalValue("AdjustmentType", _adjustmentType)
					_adjustmentType = value
					OnPropertyChanged("AdjustmentType")
				End If
			End Set
		End Property
		
	#End Region
	#Region "Navigation Properties"
	
		''' <summary>
		''' Parent references are compared by identity, not by key. The field is stored before the
		''' fixup runs because the fixup reads the property to find the new parent, and it receives
		''' the old one as previousValue.
		''' </summary>
		Private _tblActivityRate As tblActivityRate
		<DataMember()>  _
		Public Property tblActivityRate() As tblActivityRate
			Get
				Return _tblActivityRate
			End Get
			Set(value As tblActivityRate)
				If Not Object.ReferenceEquals(_tblActivityRate, value) Then
					Dim previousValue As tblActivityRate = _tblActivityRate
					_tblActivityRate = value
					FixuptblActivityRate(previousValue)
					OnNavigationPropertyChanged("tblActivityRate")
				End If
			End Set
		End Property
		
		Private _tblBillingPeriod As tblBillingPeriod
		<DataMember()>  _
		Public Property tblBillingPeriod() As tblBillingPeriod
			Get
				Return _tblBillingPeriod
			End Get
			Set(value As tblBillingPeriod)
				If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
					Dim previousValue As tblBillingPeriod = _tblBillingPeriod
					_tblBillingPeriod = value
					FixuptblBillingPeriod(previousValue)
					OnNavigationPropertyChanged("tblBillingPeriod")
				End If
			End Set
		End Property
		
		Private _tblDebtor As tblDebtor
		<DataMember()>  _
		Public Property tblDebtor() As tblDebtor
			Get
				Return _tblDebtor
			End Get
			Set(value As tblDebtor)
				If Not Object.ReferenceEquals(_tblDebtor, value) Then
					Dim previousValue As tblDebtor = _tblDebtor
					_tblDebtor = value
					FixuptblDebtor(previousValue)
					OnNavigationPropertyChanged("tblDebtor")
				End If
			End Set
		End Property
		
		Private _tblDepartment As tblDepartment
		<DataMember()>  _
		Public Property tblDepartment() As tblDepartment
			Get
				Return _tblDepartment
			End Get
			Set(value As tblDepartment)
				If Not Object.ReferenceEquals(_tblDepartment, value) Then
					Dim previousValue As tblDepartment = _tblDepartment
					_tblDepartment = value
					FixuptblDepartment(previousValue)
					OnNavigationPropertyChanged("tblDepartment")
				End If
			End Set
		End Property
		
		Private _tblDLInvoice As tblDLInvoice
		<DataMember()>  _
		Public Property tblDLInvoice() As tblDLInvoice
			Get
				Return _tblDLInvoice
			End Get
			Set(value As tblDLInvoice)
				If Not Object.ReferenceEquals(_tblDLInvoice, value) Then
					Dim previousValue As tblDLInvoice = _tblDLInvoice
					_tblDLInvoice = value
					FixuptblDLInvoice(previousValue)
					OnNavigationPropertyChanged("tblDLInvoice")
				End If
			End Set
		End Property
		
		Private _tblFunding As tblFunding
		<DataMember()>  _
		Public Property tblFunding() As tblFunding
			Get
				Return _tblFunding
			End Get
			Set(value As tblFunding)
				If Not Object.ReferenceEquals(_tblFunding, value) Then
					Dim previousValue As tblFunding = _tblFunding
					_tblFunding = value
					FixuptblFunding(previousValue)
					OnNavigationPropertyChanged("tblFunding")
				End If
			End Set
		End Property
		
		Private _tblLedgerCode As tblLedgerCode
		<DataMember()>  _
		Public Property tblLedgerCode() As tblLedgerCode
			Get
				Return _tblLedgerCode
			End Get
			Set(value As tblLedgerCode)
				If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
					Dim previousValue As tblLedgerCode = _tblLedgerCode
					_tblLedgerCode = value
					FixuptblLedgerCode(previousValue)
					OnNavigationPropertyChanged("tblLedgerCode")
				End If
			End Set
		End Property
		
	#End Region
	#Region "ChangeTracking"
	
		''' <summary>
		''' Moves an Unchanged or Modified entity to Modified. An Added entity stays Added and a
		''' Deleted entity stays Deleted, so neither flips into an update. Navigation changes use
		''' OnNavigationPropertyChanged and skip this state change, though their fixups usually
		''' change a key that comes back through here.
		''' </summary>
		Protected Overridable Sub OnPropertyChanged(propertyName As String)
			If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
				ChangeTracker.State = ObjectState.Modified
			End If
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub
		
		Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub
	
		''' <summary>
		''' The event is private and is reached only through INotifyPropertyChanged, so listeners
		''' subscribe via the interface.
		''' </summary>
		Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		''' <summary>
		''' NonSerialized keeps the tracker out of binary serialization of the field. The data
		''' contract still carries it through the DataMember property below.
		''' </summary>
		<NonSerialized()>  _
		Private _changeTracker As ObjectChangeTracker
		<DataMember()>  _
		Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
			Get
				' The tracker is created on first access and wired to HandleObjectStateChanging.
				' Any setter, including those called from the constructor, therefore always finds
				' a tracker.
				If _changeTracker Is Nothing Then
					_changeTracker = New ObjectChangeTracker()
					AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
				End If
				Return _changeTracker
			End Get
			Set(value As ObjectChangeTracker)
				' The handler is detached from the outgoing tracker so that a state change on it
				' can no longer clear this entity's navigation properties.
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
		''' Moving to Deleted detaches the entity from every parent, so deleted rows drop out of the
		''' parents' collections.
		''' </summary>
		Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
			If e.NewState = ObjectState.Deleted Then
				ClearNavigationProperties()
			End If
		End Sub
	
		Private _isDeserializing As Boolean
		''' <summary>
		''' Read by the foreign key setters and every Fixup routine. It is only changed by the two
		''' serialization callbacks.
		''' </summary>
		Protected Property IsDeserializing() As Boolean
			Get
				Return _isDeserializing
			End Get
			Private Set(value As Boolean)
				_isDeserializing = value
			End Set
		End Property
		
		''' <summary>
		''' Runs before any member is read, so the setters and fixups treat the incoming values as
		''' already consistent and do not rewire collections.
		''' </summary>
		<OnDeserializing()>  _
		Public Sub OnDeserializingMethod(context As StreamingContext)
			Me.IsDeserializing = true
		End Sub
	
		''' <summary>
		''' Runs after all members are filled. It turns tracking on, so each deserialized object,
		''' including a Clone result, starts out tracking changes.
		''' </summary>
		<OnDeserialized()>  _
		Public Sub OnDeserializedMethod(context As StreamingContext)
			Me.IsDeserializing = false
			Me.ChangeTracker.ChangeTrackingEnabled = true
		End Sub
	
		''' <summary>
		''' Each assignment goes through its property setter and fixup, removing this object from
		''' that parent's collection. Because skipKeys is left False, ActivityRate and
		''' InvoiceTransID become Nothing, while the five non-nullable keys keep their current
		''' values.
		''' </summary>
		Protected Overridable Sub ClearNavigationProperties()
			tblActivityRate = Nothing
			tblBillingPeriod = Nothing
			tblDebtor = Nothing
			tblDepartment = Nothing
			tblDLInvoice = Nothing
			tblFunding = Nothing
			tblLedgerCode = Nothing
		End Sub
	
	#End Region
	#Region "Association Fixup"
	
		''' <summary>
		''' Shared pattern of all seven fixups. Unlink from the old parent, link to the new one,
		''' copy its key, then update the original-value record. The Contains checks stop duplicates
		''' when the parent side has already added this object.
		''' </summary>
		Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblActivityRate IsNot Nothing Then
				If Not tblActivityRate.tblDebtorBillingAdjustments.Contains(Me) Then
					tblActivityRate.tblDebtorBillingAdjustments.Add(Me)
				End If
				' The key is assigned through its property, so it records an original value and
				' marks the entity Modified. Since the new key equals
				' tblActivityRate.ActivityRate, the setter's mismatch check leaves the reference
				' in place.
				ActivityRate = New Nullable(Of Guid)(tblActivityRate.ActivityRate)
			ElseIf Not skipKeys Then
				ActivityRate = Nothing
			End If
			' Example: the original reference was A, it was changed to B (A recorded), and then
			' set back to A. The stored original is A, the current value, so the entry is removed
			' and the reference no longer counts as changed.
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso Me.ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate Then
					Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
				End If
				' A newly attached parent that is not yet tracking is started, so edits made to it
				' afterwards are recorded too.
				If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
					tblActivityRate.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' BillingPeriod is a Guid, not nullable, so setting tblBillingPeriod to Nothing removes
		''' the link but leaves the key value unchanged.
		''' </summary>
		Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblBillingPeriod IsNot Nothing Then
				If Not tblBillingPeriod.tblDebtorBillingAdjustments.Contains(Me) Then
					tblBillingPeriod.tblDebtorBillingAdjustments.Add(Me)
				End If
				BillingPeriod = tblBillingPeriod.BillingPeriod
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso Me.ChangeTracker.OriginalValues("tblBillingPeriod") Is tblBillingPeriod Then
					Me.ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
				End If
				If tblBillingPeriod IsNot Nothing AndAlso Not tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
					tblBillingPeriod.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' Same steps as FixuptblBillingPeriod. The Debtor assignment below is a no-op when the key
		''' already matches, because the setter ignores equal values.
		''' </summary>
		Private Sub FixuptblDebtor(previousValue As tblDebtor)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblDebtor IsNot Nothing Then
				If Not tblDebtor.tblDebtorBillingAdjustments.Contains(Me) Then
					tblDebtor.tblDebtorBillingAdjustments.Add(Me)
				End If
				Debtor = tblDebtor.Debtor
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso Me.ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
					Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
				End If
				If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
					tblDebtor.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' Same steps as the other non-nullable fixups, keeping Department equal to
		''' tblDepartment.Department whenever a department is attached.
		''' </summary>
		Private Sub FixuptblDepartment(previousValue As tblDepartment)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblDepartment IsNot Nothing Then
				If Not tblDepartment.tblDebtorBillingAdjustments.Contains(Me) Then
					tblDepartment.tblDebtorBillingAdjustments.Add(Me)
				End If
				Department = tblDepartment.Department
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso Me.ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
					Me.ChangeTracker.OriginalValues.Remove("tblDepartment")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
				End If
				If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
					tblDepartment.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' Mirrors FixuptblActivityRate for the optional invoice link; the key is taken from
		''' tblDLInvoice.TransID.
		''' </summary>
		Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblDLInvoice IsNot Nothing Then
				If Not tblDLInvoice.tblDebtorBillingAdjustments.Contains(Me) Then
					tblDLInvoice.tblDebtorBillingAdjustments.Add(Me)
				End If
				InvoiceTransID = New Nullable(Of Guid)(tblDLInvoice.TransID)
			ElseIf Not skipKeys Then
				InvoiceTransID = Nothing
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso Me.ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice Then
					Me.ChangeTracker.OriginalValues.Remove("tblDLInvoice")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
				End If
				If tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
					tblDLInvoice.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' Same steps as FixuptblBillingPeriod, syncing Funding with tblFunding.Funding.
		''' </summary>
		Private Sub FixuptblFunding(previousValue As tblFunding)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblFunding IsNot Nothing Then
				If Not tblFunding.tblDebtorBillingAdjustments.Contains(Me) Then
					tblFunding.tblDebtorBillingAdjustments.Add(Me)
				End If
				Funding = tblFunding.Funding
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso Me.ChangeTracker.OriginalValues("tblFunding") Is tblFunding Then
					Me.ChangeTracker.OriginalValues.Remove("tblFunding")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
				End If
				If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
					tblFunding.StartTracking()
				End If
			End If
		End Sub
		
		''' <summary>
		''' Same steps again; the parent's key property here is LedgerCodeId, copied into
		''' LedgerCodeID.
		''' </summary>
		Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
			If Me.IsDeserializing Then Return
			If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBillingAdjustments.Contains(Me) Then
				previousValue.tblDebtorBillingAdjustments.Remove(Me)
			End If
			If tblLedgerCode IsNot Nothing Then
				If Not tblLedgerCode.tblDebtorBillingAdjustments.Contains(Me) Then
					tblLedgerCode.tblDebtorBillingAdjustments.Add(Me)
				End If
				LedgerCodeID = tblLedgerCode.LedgerCodeId
			End If
			If Me.ChangeTracker.ChangeTrackingEnabled Then
				If Me.ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso Me.ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode Then
					Me.ChangeTracker.OriginalValues.Remove("tblLedgerCode")
				Else
					Me.ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
				End If
				If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
					tblLedgerCode.StartTracking()
				End If
			End If
		End Sub
	
	#End Region
		''' <summary>
		''' Assignments go through the setters, which ignore equal values. Debtor = New Guid,
		''' AdjustmentAmt = 0, Duration = 0, ActivityRate = Nothing and the like already match the
		''' field defaults and change nothing. The key, AdjDate, AdjustmentDsc (Nothing to ""),
		''' Status "R" and Quantity 1 do take effect. Funding, Department and AdjustmentType are not
		''' set and keep their field defaults.
		''' </summary>
		Public Sub New
			Me.DebtorBillingAdjustment = System.Guid.NewGuid
			Me.AdjDate = Now
			Me.AdjustmentAmt = 0.00D
			Me.AdjustmentDsc = ""
			Me.Debtor = New Guid
			Me.BillingPeriod = New Guid
			Me.Status = "R"
			Me.ActivityRate = Nothing
			Me.Duration = 0
			Me.Quantity = 1
			Me.NoOfSessions = 0
			Me.InvoiceTransID = Nothing
			Me.LedgerCodeID = New Guid
		End Sub
		
		''' <summary>
		''' Returns the primary key without touching the tracker.
		''' </summary>
		Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
			Return Me._debtorBillingAdjustment
		End Function

		Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
			Return "Debtor Billing Adjustment"
		End Function
		
		''' <summary>
		''' Lists the fifteen scalar columns, all except the primary key, in declaration order.
		''' Navigation properties are left out.
		''' </summary>
		Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
			Dim dbList As New List(Of String)
			dbList.Add("AdjDate")
			dbList.Add("AdjustmentDsc")
			dbList.Add("AdjustmentAmt")
			dbList.Add("Status")
			dbList.Add("Debtor")
			dbList.Add("BillingPeriod")
			dbList.Add("ActivityRate")
			dbList.Add("Quantity")
			dbList.Add("Duration")
			dbList.Add("NoOfSessions")
			dbList.Add("InvoiceTransID")
			dbList.Add("Funding")
			dbList.Add("LedgerCodeID")
			dbList.Add("Department")
			dbList.Add("AdjustmentType")
			Return dbList
		End Function
		
		''' <summary>
		''' Matching is case-insensitive: "InvoiceTransID" and "invoicetransid" both give
		''' tblDLInvoice. Any name that is not one of the seven foreign keys returns Nothing, and a
		''' Nothing argument throws when ToLower is called.
		''' </summary>
		Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
			Select Case ForeignKeyPropertyName.ToLower()
				Case "activityrate"
					Return GetType(tblActivityRate)
				Case "billingperiod"
					Return GetType(tblBillingPeriod)
				Case "debtor"
					Return GetType(tblDebtor)
				Case "department"
					Return GetType(tblDepartment)
				Case "invoicetransid"
					Return GetType(tblDLInvoice)
				Case "funding"
					Return GetType(tblFunding)
				Case "ledgercodeid"
					Return GetType(tblLedgerCode)
			End Select
			Return Nothing
		End Function
		
		Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
			Return "tblDebtorBillingAdjustments"
		End Function
		
		''' <summary>
		''' This entity has no child collections, so every entity type falls to Case Else and False
		''' is returned.
		''' </summary>
		Public Function AddEntityToCollection(Entity as IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
			Dim t As type = Entity.gettype()
			Select Case t.Name
				Case Else
				Return false
			End Select
		End Function
		
		''' <summary>
		''' Same as AddEntityToCollection: with no child collections, removal is reported as not
		''' done for any type.
		''' </summary>
		Public Function RemoveEntityFromCollection(Entity as IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
			Dim t As type = Entity.gettype()
			Select Case t.Name
				Case Else
				Return false
			End Select
		End Function
		
		''' <summary>
		''' Deep copy by a DataContractSerializer round trip. Everything reachable through
		''' DataMember properties is copied, including attached parents, their collections and the
		''' ChangeTracker.
		''' </summary>
		Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
			Dim dt As New DataContractSerializer(GetType(tblDebtorBillingAdjustment))
			Using memoryStream As New MemoryStream()
				dt.WriteObject(memoryStream, Me)
				' The stream is rewound after writing; without this, ReadObject would start at the
				' end and find no data.
				memoryStream.Position = 0
				Return DirectCast(dt.ReadObject(memoryStream), tblDebtorBillingAdjustment)
			End Using
		End Function
	End Class
End Namespace
