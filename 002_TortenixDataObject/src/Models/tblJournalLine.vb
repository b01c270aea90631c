' Defines one line of a journal as a change-tracked entity with seven parent associations, each
' kept as a Guid foreign key and an object reference. Setting a foreign key drops a parent
' reference whose key no longer matches. Setting a parent reference runs a Fixup routine that
' moves this line between the parents' tblJournalLines collections, copies the parent's key back
' into the foreign key and records the previous parent in the change tracker. Scalar setters mark
' the entity Modified through OnPropertyChanged. Deserialization callbacks turn the fixups off
' while a graph is rebuilt, and Clone relies on that to make a deep copy.
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference lets shared and circular references, such as a line held in its parent's
''' tblJournalLines, serialize as references. The KnownType list lets the serializer handle each
''' parent type reached through the navigation properties.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblBillingPeriod))>
<KnownType(GetType(tblCreditReason))>
<KnownType(GetType(tblDepartment))>
<KnownType(GetType(tblJournal))>
<KnownType(GetType(tblLedgerCode))>
<KnownType(GetType(tblInvoiceSet))>
<KnownType(GetType(tblDebtor))>
Public Class tblJournalLine
    Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

    Private _transID As System.Guid
    Private _transLineNo As Short
    Private _transDate As Date
    Private _billingPeriod As System.Guid
    Private _transValue As Decimal
    Private _narrative As String
    Private _department As System.Guid
    ''' <summary>
    ''' CreditReason and InvoiceSetID are the only nullable keys, and only their fixups reset the
    ''' key to Nothing when the parent reference is cleared.
    ''' </summary>
    Private _creditReason As System.Guid?
    Private _transLineID As System.Guid
    Private _ledgerCodeId As System.Guid
    Private _accountType As Short
    Private _accountNo As System.Guid
    Private _invoiceSetID As System.Guid?
    ''' <summary>
    ''' Each parent reference below pairs with a key field above; the Fixup routines keep the two in
    ''' step.
    ''' </summary>
    Private _tblBillingPeriod As tblBillingPeriod
    Private _tblCreditReason As tblCreditReason
    Private _tblDepartment As tblDepartment
    Private _tblJournal As tblJournal
    Private _tblLedgerCode As tblLedgerCode
    Private _tblInvoiceSet As tblInvoiceSet
    Private _tblDebtor As tblDebtor

    ''' <summary>
    ''' Gives a new line today's date with no time part and a fresh TransLineID, so every instance
    ''' has a distinct key before it is saved.
    ''' </summary>
    Public Sub New()
        TransDate = Now.Date
        ' Nothing converts to Guid.Empty here, which equals the field's default, so the setter
        ' sees no change and records nothing. The same holds for TransValue, Department,
        ' CreditReason and InvoiceSetID below, so only TransDate and TransLineID actually run
        ' their change logic.
        BillingPeriod = Nothing
        TransValue = 0
        Department = Nothing
        CreditReason = Nothing
        ' Passes through the TransLineID setter, which is where the key guard lives.
        TransLineID = System.Guid.NewGuid()
        InvoiceSetID = Nothing
    End Sub

#Region "IObjectWithChangeTracker"
    ''' <summary>
    ''' Identifies the entity by its TransLineID, not by TransID, which is the parent journal's key.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transLineID
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Journal Line"
    End Function
    ''' <summary>
    ''' Returns a new list on each call, so callers may change it freely. It holds the twelve scalar
    ''' and foreign-key properties; it leaves out the TransLineID key and all navigation properties.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim aryProperties As New List(Of String)
        aryProperties.Add("TransID")
        aryProperties.Add("TransLineNo")
        aryProperties.Add("TransDate")
        aryProperties.Add("BillingPeriod")
        aryProperties.Add("TransValue")
        aryProperties.Add("Narrative")
        aryProperties.Add("Department")
        aryProperties.Add("CreditReason")
        aryProperties.Add("LedgerCodeId")
        aryProperties.Add("AccountType")
        aryProperties.Add("AccountNo")
        aryProperties.Add("InvoiceSetID")
        Return aryProperties
    End Function
    ''' <summary>
    ''' Maps a foreign-key property name to the parent type it refers to. TransID maps to
    ''' tblJournal, and AccountNo maps to tblDebtor.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' ToLower makes the match case-insensitive, so "TransID" and "transid" both return
        ' tblJournal. A name that is not a foreign key, such as "Narrative", falls to Case Else
        ' and returns Nothing. A Nothing argument throws a NullReferenceException here.
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingperiod"
                Return GetType(tblBillingPeriod)
            Case "creditreason"
                Return GetType(tblCreditReason)
            Case "department"
                Return GetType(tblDepartment)
            Case "transid"
                Return GetType(tblJournal)
            Case "ledgercodeid"
                Return GetType(tblLedgerCode)
            Case "invoicesetid"
                Return GetType(tblInvoiceSet)
            Case "accountno"
                Return GetType(tblDebtor)
            Case Else
                Return Nothing
        End Select
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblJournalLines"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim objType = Entity.GetType
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim objType = Entity.GetType
        Return False
    End Function
#End Region

#Region "IObjectWithChangeTracker"
    ''' <summary>
    ''' Deep-copies the entity by writing it to XML and reading it back. Because the navigation
    ''' properties and ChangeTracker are data members, the copy includes the reachable related
    ''' entities and the tracker.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblJournalLine))
        Using stream As New System.IO.MemoryStream
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream so ReadObject starts at the first byte that was written. Without
            ' this step ReadObject would start at the end of the data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblJournalLine)
        End Using
    End Function
#End Region

    <DataMember()> Public Property TransID As System.Guid
        Get
            Return _transID
        End Get
        Set(ByVal value As System.Guid)
            ' Object.Equals compares the boxed Guids by value, so assigning the current key leaves
            ' the original value, the parent reference and the change state untouched.
            If Not Object.Equals(_transID, value) Then
                ChangeTracker.RecordOriginalValue("TransID", _transID)
                ' During deserialization the parent reference and the key arrive in no fixed
                ' order, so the reference is never cleared while the graph is being built.
                If Not IsDeserializing Then
                    ' Drops the journal reference only when it points to a different journal. When
                    ' FixuptblJournal sets TransID to the journal's own key, the values match and
                    ' the reference stays.
                    If Me.tblJournal IsNot Nothing AndAlso Not Object.Equals(Me.tblJournal.TransID, value) Then
                        Me.tblJournal = Nothing
                    End If
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property

    <DataMember()> Public Property TransLineNo As Short
        Get
            Return _transLineNo
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_transLineNo, value) Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property

    <DataMember()> Public Property TransDate As Date
        Get
            Return _transDate
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property

    <DataMember()> Public Property BillingPeriod As System.Guid
        Get
            Return _billingPeriod
        End Get
        Set(ByVal value As System.Guid)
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

    <DataMember()> Public Property TransValue As Decimal
        Get
            Return _transValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property

    <DataMember()> Public Property Narrative As String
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

    <DataMember()> Public Property Department As System.Guid
        Get
            Return _department
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                If Not IsDeserializing Then
                    If Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value) Then
                        Me.tblDepartment = Nothing
                    End If
                End If
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because this key is nullable, Nothing and an empty value are distinct values here.
    ''' </summary>
    <DataMember()> Public Property CreditReason As System.Guid?
        Get
            Return _creditReason
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_creditReason, value) Then
                ChangeTracker.RecordOriginalValue("CreditReason", _creditReason)
                If Not IsDeserializing Then
                    ' Clearing tblCreditReason runs FixuptblCreditReason with skipKeys False,
                    ' which sets CreditReason to Nothing through this same setter. Example:
                    ' changing A to X while the parent holds A first re-enters with Nothing, then
                    ' the outer call stores X. The result is two change notifications, and the
                    ' value ends as X.
                    If Me.tblCreditReason IsNot Nothing AndAlso Not Object.Equals(Me.tblCreditReason.CreditReason, value) Then
                        Me.tblCreditReason = Nothing
                    End If
                End If
                _creditReason = value
                OnPropertyChanged("CreditReason")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the entity key, so it records no original value.
    ''' </summary>
    <DataMember()> Public Property TransLineID As System.Guid
        Get
            Return _transLineID
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_transLineID, value) Then
                ' Once tracking is on, the key may change only while the entity is Added. Example:
                ' a line loaded and tracked as Unchanged throws here, but a newly added one can be
                ' re-keyed.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TransLineID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transLineID = value
                OnPropertyChanged("TransLineID")
            End If
        End Set
    End Property

    <DataMember()> Public Property LedgerCodeId As System.Guid
        Get
            Return _ledgerCodeId
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_ledgerCodeId, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeId", _ledgerCodeId)
                If Not IsDeserializing Then
                    If Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeId = value
                OnPropertyChanged("LedgerCodeId")
            End If
        End Set
    End Property

    <DataMember()> Public Property AccountType As Short
        Get
            Return _accountType
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_accountType, value) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                _accountType = value
                OnPropertyChanged("AccountType")
            End If
        End Set
    End Property

    <DataMember()> Public Property AccountNo As System.Guid
        Get
            Return _accountNo
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                If Not IsDeserializing Then
                    ' AccountNo is matched against tblDebtor.Debtor, the debtor's key property,
                    ' rather than a property of the same name.
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property

    <DataMember()> Public Property InvoiceSetID As System.Guid?
        Get
            Return _invoiceSetID
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_invoiceSetID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetID", _invoiceSetID)
                If Not IsDeserializing Then
                    ' The property name in tblInvoiceSet differs in case from this one:
                    ' InvoiceSetId against InvoiceSetID.
                    If Me.tblInvoiceSet IsNot Nothing AndAlso Not Object.Equals(Me.tblInvoiceSet.InvoiceSetId, value) Then
                        Me.tblInvoiceSet = Nothing
                    End If
                End If
                _invoiceSetID = value
                OnPropertyChanged("InvoiceSetID")
            End If
        End Set
    End Property

    <DataMember> Public Property tblBillingPeriod As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(value As tblBillingPeriod)
            ' Uses reference identity, so assigning a different instance with the same key still
            ' moves the line between collections and records a change.
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                Dim previousValue = _tblBillingPeriod
                ' The field must hold the new value before the fixup runs, because
                ' FixuptblBillingPeriod reads Me.tblBillingPeriod to find the new parent and
                ' compares against previousValue for the old one.
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                ' Raises the notification without marking the entity Modified. Any state change
                ' comes through the foreign-key setter that the fixup calls.
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property

    <DataMember> Public Property tblCreditReason As tblCreditReason
        Get
            Return _tblCreditReason
        End Get
        Set(value As tblCreditReason)
            If Not Object.ReferenceEquals(_tblCreditReason, value) Then
                Dim previousValue = _tblCreditReason
                _tblCreditReason = value
                FixuptblCreditReason(previousValue)
                OnNavigationPropertyChanged("tblCreditReason")
            End If
        End Set
    End Property

    <DataMember> Public Property tblDepartment As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(value As tblDepartment)
            If Not Object.ReferenceEquals(_tblDepartment, value) Then
                Dim previousValue = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property

    <DataMember> Public Property tblJournal As tblJournal
        Get
            Return _tblJournal
        End Get
        Set(value As tblJournal)
            If Not Object.ReferenceEquals(_tblJournal, value) Then
                Dim previousValue = _tblJournal
                _tblJournal = value
                FixuptblJournal(previousValue)
                OnNavigationPropertyChanged("tblJournal")
            End If
        End Set
    End Property

    <DataMember> Public Property tblLedgerCode As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                Dim previousValue = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property

    <DataMember> Public Property tblInvoiceSet As tblInvoiceSet
        Get
            Return _tblInvoiceSet
        End Get
        Set(value As tblInvoiceSet)
            If Not Object.ReferenceEquals(_tblInvoiceSet, value) Then
                Dim previousValue = _tblInvoiceSet
                _tblInvoiceSet = value
                FixuptblInvoiceSet(previousValue)
                OnNavigationPropertyChanged("tblInvoiceSet")
            End If
        End Set
    End Property

    <DataMember> Public Property tblDebtor As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property

#Region "ChangeTracking "

    ''' <summary>
    ''' Called by every scalar setter once a real change is detected.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' An Added entity stays Added and a Deleted entity stays Deleted, so only other states are
        ' promoted to Modified when a value changes.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker is a data member, so its state travels with the entity through serialization and
    ''' Clone.
    ''' </summary>
    <DataMember()> Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Creates the tracker on first access, so ChangeTracker never returns Nothing. The
            ' constructor's first assignment already triggers this.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaches the old tracker before wiring the new one, so only the current tracker's
            ' state changes reach HandleObjectStateChanging.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the entity is about to become Deleted, it drops every parent reference. Each fixup then
    ''' removes this line from that parent's tblJournalLines.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks. It turns off the
    ''' key-clearing logic in the setters and the collection fixups.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Resets the flag and turns tracking on, so every deserialized line, including the result of
    ''' Clone, is tracked once the graph is complete.
    ''' </summary>
    <OnDeserialized()> Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its property setter and fixup, so clearing these references
    ''' also detaches the line from all seven parent collections and records the previous parents.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingPeriod = Nothing
        Me.tblCreditReason = Nothing
        Me.tblDepartment = Nothing
        Me.tblJournal = Nothing
        Me.tblLedgerCode = Nothing
        Me.tblInvoiceSet = Nothing
        Me.tblDebtor = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps the billing-period association consistent after tblBillingPeriod is set: it updates
    ''' both parents' collections, copies the key and records the change.
    ''' </summary>
    Private Sub FixuptblBillingPeriod(ByVal previousValue As tblBillingPeriod)
        ' Skipped during deserialization, because collections and keys are filled directly from
        ' the serialized data and adding to them here could duplicate entries.
        If IsDeserializing Then
            Return
        End If

        ' Removes the line from the parent it was moved away from, so it never appears in two
        ' billing periods' collections.
        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            ' The Contains check keeps the line from being added twice when the parent already
            ' holds it.
            If Not Me.tblBillingPeriod.tblJournalLines.Contains(Me) Then
                Me.tblBillingPeriod.tblJournalLines.Add(Me)
            End If

            ' Copying the key runs the BillingPeriod setter. The key now matches the reference, so
            ' the setter leaves the reference in place. When the reference is set to Nothing, the
            ' key keeps its last value.
            BillingPeriod = Me.tblBillingPeriod.BillingPeriod
        End If

        ' Original-value bookkeeping happens only once the entity is being tracked.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original parent is the one being assigned again, as when a line moves
            ' from period P1 to P2 and back to P1, the entry is removed rather than overwritten
            ' with P2.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso (ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod) Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' Starts tracking on a newly attached parent that is not yet tracked, so changes to
            ' both ends of the association are tracked together.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like FixuptblBillingPeriod. The difference is that the key is optional: clearing the
    ''' reference sets CreditReason to Nothing unless skipKeys is True.
    ''' </summary>
    Private Sub FixuptblCreditReason(ByVal previousValue As tblCreditReason, Optional ByVal skipKeys As Boolean = false)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        ' With a parent, the line joins its collection and takes its key. Without one, and when
        ' skipKeys is False, the key is cleared as well, which is the branch the CreditReason
        ' setter re-enters.
        If Me.tblCreditReason IsNot Nothing Then
            If Not Me.tblCreditReason.tblJournalLines.Contains(Me) Then
                Me.tblCreditReason.tblJournalLines.Add(Me)
            End If

            CreditReason = Me.tblCreditReason.CreditReason
        ElseIf Not skipKeys Then
            CreditReason = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCreditReason") AndAlso (ChangeTracker.OriginalValues("tblCreditReason") Is Me.tblCreditReason) Then
                ChangeTracker.OriginalValues.Remove("tblCreditReason")
            Else
                ChangeTracker.RecordOriginalValue("tblCreditReason", previousValue)
            End If
            If Me.tblCreditReason IsNot Nothing AndAlso Not Me.tblCreditReason.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCreditReason.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for the department: detach from the old department, attach to the new one,
    ''' copy its key, then record the previous department.
    ''' </summary>
    Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblDepartment IsNot Nothing Then
            If Not Me.tblDepartment.tblJournalLines.Contains(Me) Then
                Me.tblDepartment.tblJournalLines.Add(Me)
            End If

            ' As with the billing period, a Nothing department leaves the Department key at its
            ' last value.
            Department = Me.tblDepartment.Department
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso (ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment) Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixup for the parent journal. TransID is the journal's key, copied in here, and is separate
    ''' from this line's own TransLineID key.
    ''' </summary>
    Private Sub FixuptblJournal(ByVal previousValue As tblJournal)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblJournal IsNot Nothing Then
            If Not Me.tblJournal.tblJournalLines.Contains(Me) Then
                Me.tblJournal.tblJournalLines.Add(Me)
            End If

            ' Runs the TransID setter, which keeps the reference because the journal's TransID now
            ' equals the assigned value.
            TransID = Me.tblJournal.TransID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblJournal") AndAlso (ChangeTracker.OriginalValues("tblJournal") Is Me.tblJournal) Then
                ChangeTracker.OriginalValues.Remove("tblJournal")
            Else
                ChangeTracker.RecordOriginalValue("tblJournal", previousValue)
            End If
            If Me.tblJournal IsNot Nothing AndAlso Not Me.tblJournal.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblJournal.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixup for the ledger code, following the same remove, add, copy-key and record steps as the
    ''' other required associations.
    ''' </summary>
    Private Sub FixuptblLedgerCode(ByVal previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblJournalLines.Contains(Me) Then
                Me.tblLedgerCode.tblJournalLines.Add(Me)
            End If

            LedgerCodeId = Me.tblLedgerCode.LedgerCodeId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso (ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode) Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixup for the optional invoice set. Like FixuptblCreditReason, it resets InvoiceSetID to
    ''' Nothing when the reference is cleared and skipKeys is False.
    ''' </summary>
    Private Sub FixuptblInvoiceSet(ByVal previousValue As tblInvoiceSet, Optional ByVal skipKeys As Boolean = false)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblInvoiceSet IsNot Nothing Then
            If Not Me.tblInvoiceSet.tblJournalLines.Contains(Me) Then
                Me.tblInvoiceSet.tblJournalLines.Add(Me)
            End If

            ' The parent's InvoiceSetId becomes this line's InvoiceSetID, so the InvoiceSetID
            ' setter sees a matching key and keeps the reference.
            InvoiceSetID = Me.tblInvoiceSet.InvoiceSetId
        ElseIf Not skipKeys Then
            InvoiceSetID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") AndAlso (ChangeTracker.OriginalValues("tblInvoiceSet") Is Me.tblInvoiceSet) Then
                ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
            Else
                ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
            End If
            If Me.tblInvoiceSet IsNot Nothing AndAlso Not Me.tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblInvoiceSet.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixup for the debtor behind AccountNo. Moving the line to a different debtor updates both
    ''' debtors' tblJournalLines collections.
    ''' </summary>
    Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblJournalLines.Contains(Me) Then
            previousValue.tblJournalLines.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            If Not Me.tblDebtor.tblJournalLines.Contains(Me) Then
                Me.tblDebtor.tblJournalLines.Add(Me)
            End If

            ' Copies the debtor's Debtor key into AccountNo. Setting tblDebtor to Nothing leaves
            ' AccountNo unchanged, because only the nullable associations reset their key.
            AccountNo = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class

End Namespace
