' Holds one credit record as a self-tracking entity: scalar columns, references to five parent
' records, two child collections, and data-contract serialization. The scalar setters, apart from
' the key TransID and the auto-implemented InvoiceTransNo, record the old value in the
' ObjectChangeTracker and call OnPropertyChanged, which moves the state to Modified. The
' foreign-key setters also drop a loaded parent whose key no longer matches. Navigation setters
' and collection handlers run the Fixup methods, which keep both ends of each relationship in
' step, copy parent keys into the foreign-key properties and start tracking on newly linked
' entities. All of this stands aside while IsDeserializing is set between the serialization
' callbacks, and tracking is switched on when deserialization ends.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Newtonsoft.Json

Namespace Models
    ''' <summary>
    ''' The KnownType list names each entity type reachable through the navigation properties, so
    ''' DataContractSerializer can read them back. IsReference:=True writes a shared object once and
    ''' refers to it after that, which lets cycles such as credit to debtor and back through the
    ''' debtor's tblDLCredits serialize without endless recursion.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblBillingPeriod))>
    <KnownType(GetType(tblCreditReason))>
    <KnownType(GetType(tblDebtor))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblInvoiceSet))>
    <KnownType(GetType(tblDLCreditLine))>
    <KnownType(GetType(tblDLCreditSubmission))>
    Public Class tblDLCredit
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Primitive Properties"

        ''' <summary>
        ''' Auto-implemented, so assigning it records no original value, raises no PropertyChanged
        ''' and never marks the entity Modified. It is also left out of GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property InvoiceTransNo As Integer

#End Region
#Region "Class helper functions"
        ''' <summary>
        ''' Reads the backing field directly, so the key is whatever the constructor or the guarded
        ''' TransID setter last stored.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _transID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "DL Credit"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may change it freely. It names fourteen
        ''' columns and leaves out the key TransID and InvoiceTransNo.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim List As New List(Of String)
            List.Add("TransDate")
            List.Add("BillingPeriod")
            List.Add("TransValue")
            List.Add("OrderNo")
            List.Add("PrintRequired")
            List.Add("FootNotes")
            List.Add("CreditHeading")
            List.Add("RequiresFinanceSync")
            List.Add("Debtor")
            List.Add("InvoiceTransID")
            List.Add("TransNo")
            List.Add("InvoiceSetID")
            List.Add("CreditReason")
            List.Add("AutomaticCredit")
            Return List
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lowercasing makes the match case-insensitive, so "Debtor" and "DEBTOR" both give
            ' tblDebtor. A name with no parent, such as "TransDate", falls through to Nothing, and
            ' a Nothing argument throws NullReferenceException at ToLower.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "billingperiod"
                    Return GetType(tblBillingPeriod)
                Case "creditreason"
                    Return GetType(tblCreditReason)
                Case "debtor"
                    Return GetType(tblDebtor)
                Case "invoicetransid"
                    Return GetType(tblDLInvoice)
                Case "invoicesetid"
                    Return GetType(tblInvoiceSet)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDLCredits"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Select Case compares the runtime Type for equality, so only exact tblDLCreditLine or
            ' tblDLCreditSubmission instances are accepted and a subclass returns False. Adding
            ' goes through the collection property, so its CollectionChanged handler sets the
            ' child's tblDLCredit back to this credit.
            Select Case Entity.GetType()
                Case GetType(tblDLCreditLine)
                    tblDLCreditLines.Add(CType(Entity, tblDLCreditLine))
                    Return True
                Case GetType(tblDLCreditSubmission)
                    tblDLCreditSubmissions.Add(CType(Entity, tblDLCreditSubmission))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' The Boolean reports only that the type was recognised, because the result of Remove
            ' is discarded. A removal that does happen reaches the collection handler, which
            ' unlinks the child if it still points here.
            Select Case Entity.GetType()
                Case GetType(tblDLCreditLine)
                    tblDLCreditLines.Remove(CType(Entity, tblDLCreditLine))
                    Return True
                Case GetType(tblDLCreditSubmission)
                    tblDLCreditSubmissions.Remove(CType(Entity, tblDLCreditSubmission))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Deep-copies by writing the whole graph through DataContractSerializer into memory
            ' and reading it back. Navigation properties and ChangeTracker are data members, so
            ' the clone carries copies of related entities and tracking state, and
            ' OnDeserializedMethod turns tracking on for the copy.
            Dim serializer = New DataContractSerializer(GetType(Tortenix.DataObject.Models.tblDLCredit))
            Using stream As MemoryStream = New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds so that ReadObject starts at the first byte that WriteObject produced.
                stream.Position = 0
                Dim clonedObject As tblDLCredit = DirectCast(serializer.ReadObject(stream), tblDLCredit)
                Return clonedObject
            End Using
        End Function

#End Region
#Region "Constructors"

        ''' <summary>
        ''' Each setter below skips a value equal to the current one, so only values that differ
        ''' from the field defaults go through change handling.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' A fresh NewGuid per instance means no two new credits share a key; accessing
            ' ChangeTracker inside this setter also creates the tracker with its state handler
            ' attached.
            Me.TransID = System.Guid.NewGuid()
            Me.BillingPeriod = New System.Guid()
            Me.TransValue = CType(0, Decimal)
            Me.OrderNo = ""
            Me.PrintRequired = CType(0, Boolean)
            Me.FootNotes = ""
            Me.CreditHeading = ""
            ' RequiresFinanceSync is the only flag that starts True; PrintRequired and
            ' AutomaticCredit start False.
            Me.RequiresFinanceSync = CType(1, Boolean)
            Me.Debtor = New System.Guid()
            ' InvoiceTransID is the only nullable key and starts with no value, so no invoice
            ' reference is set on a new credit.
            Me.InvoiceTransID = New System.Nullable(Of System.Guid)
            Me.InvoiceSetID = New System.Guid()
            Me.CreditReason = New System.Guid()
            Me.InvoiceTransNo = CType(0, Integer)
            Me.AutomaticCredit = CType(0, Boolean)
        End Sub

#End Region
#Region "Primitive Properties"

        ''' <summary>
        ''' This is the key property. While tracking is on it may change only in the Added state;
        ''' otherwise the setter throws. Unlike the other columns it records no original value.
        ''' </summary>
        <DataMember()>
        Public Property TransID() As System.Guid
            Get
                Return _transID
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_transID, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As System.Guid

        <DataMember()>
        Public Property TransDate() As System.DateTime
            Get
                Return _transDate
            End Get
            Set(value As System.DateTime)
                If (Not Object.Equals(_transDate, value)) Then
                    ' The old value is captured before the field changes. OnPropertyChanged then
                    ' marks the entity Modified unless it is Added or Deleted.
                    ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                    _transDate = value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property
        Private _transDate As System.DateTime

        <DataMember()>
        Public Property BillingPeriod() As System.Guid
            Get
                Return _billingPeriod
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_billingPeriod, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                    ' Skipped during deserialization so the key and the reference read from the
                    ' stream are both kept as written. Otherwise a loaded period whose key differs
                    ' is detached, so reference and key never disagree; clearing it runs
                    ' FixuptblBillingPeriod, which removes this credit from that period's
                    ' tblDLCredits.
                    If Not IsDeserializing Then
                        If (Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value)) Then
                            Me.tblBillingPeriod = Nothing
                        End If
                    End If
                    _billingPeriod = value
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property
        Private _billingPeriod As System.Guid

        <DataMember()>
        Public Property TransValue() As Decimal
            Get
                Return _transValue
            End Get
            Set(value As Decimal)
                If (Not Object.Equals(_transValue, value)) Then
                    ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                    _transValue = value
                    OnPropertyChanged("TransValue")
                End If
            End Set
        End Property
        Private _transValue As Decimal

        <DataMember()>
        Public Property OrderNo() As String
            Get
                Return _orderNo
            End Get
            Set(value As String)
                ' Object.Equals compares string contents, so assigning an equal string is a no-op
                ' and leaves the state alone.
                If (Not Object.Equals(_orderNo, value)) Then
                    ChangeTracker.RecordOriginalValue("OrderNo", _orderNo)
                    _orderNo = value
                    OnPropertyChanged("OrderNo")
                End If
            End Set
        End Property
        Private _orderNo As String

        <DataMember()>
        Public Property PrintRequired() As Boolean
            Get
                Return _printRequired
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_printRequired, value)) Then
                    ChangeTracker.RecordOriginalValue("PrintRequired", _printRequired)
                    _printRequired = value
                    OnPropertyChanged("PrintRequired")
                End If
            End Set
        End Property
        Private _printRequired As Boolean

        <DataMember()>
        Public Property FootNotes() As String
            Get
                Return _footNotes
            End Get
            Set(value As String)
                If (Not Object.Equals(_footNotes, value)) Then
                    ChangeTracker.RecordOriginalValue("FootNotes", _footNotes)
                    _footNotes = value
                    OnPropertyChanged("FootNotes")
                End If
            End Set
        End Property
        Private _footNotes As String

        <DataMember()>
        Public Property CreditHeading() As String
            Get
                Return _creditHeading
            End Get
            Set(value As String)
                If (Not Object.Equals(_creditHeading, value)) Then
                    ChangeTracker.RecordOriginalValue("CreditHeading", _creditHeading)
                    _creditHeading = value
                    OnPropertyChanged("CreditHeading")
                End If
            End Set
        End Property
        Private _creditHeading As String

        <DataMember()>
        Public Property RequiresFinanceSync() As Boolean
            Get
                Return _requiresFinanceSync
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_requiresFinanceSync, value)) Then
                    ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _requiresFinanceSync)
                    _requiresFinanceSync = value
                    OnPropertyChanged("RequiresFinanceSync")
                End If
            End Set
        End Property
        Private _requiresFinanceSync As Boolean

        <DataMember()>
        Public Property Debtor() As System.Guid
            Get
                Return _debtor
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_debtor, value)) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    ' Example: with tblDebtor loaded and Debtor = X, assigning Y clears tblDebtor.
                    ' FixuptblDebtor has no else branch, so Debtor ends as Y and the reference
                    ' stays Nothing until a matching debtor is assigned.
                    If Not IsDeserializing Then
                        If (Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value)) Then
                            Me.tblDebtor = Nothing
                        End If
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _debtor As System.Guid

        <DataMember()>
        Public Property InvoiceTransID() As System.Nullable(Of System.Guid)
            Get
                Return _invoiceTransID
            End Get
            Set(value As System.Nullable(Of System.Guid))
                ' Object.Equals boxes both Nullable values, so two empty values compare equal and
                ' the assignment is skipped.
                If (Not Object.Equals(_invoiceTransID, value)) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                    ' Clearing tblDLInvoice here re-enters this setter, because FixuptblDLInvoice
                    ' sets InvoiceTransID to Nothing once the reference is gone. Trace from X with
                    ' its invoice loaded, assigning Y: X is recorded and the invoice is cleared.
                    ' The nested call stores Nothing and raises PropertyChanged, then this call
                    ' stores Y and raises it again.
                    If Not IsDeserializing Then
                        If (Me.tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoice.TransID, value)) Then
                            Me.tblDLInvoice = Nothing
                        End If
                    End If
                    _invoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property
        Private _invoiceTransID As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property TransNo() As Integer
            Get
                Return _transNo
            End Get
            Set(value As Integer)
                If (Not Object.Equals(_transNo, value)) Then
                    ChangeTracker.RecordOriginalValue("TransNo", _transNo)
                    _transNo = value
                    OnPropertyChanged("TransNo")
                End If
            End Set
        End Property
        Private _transNo As Integer

        <DataMember()>
        Public Property InvoiceSetID() As System.Guid
            Get
                Return _invoiceSetID
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_invoiceSetID, value)) Then
                    ChangeTracker.RecordOriginalValue("InvoiceSetID", _invoiceSetID)
                    If Not IsDeserializing Then
                        ' The parent's key property is InvoiceSetId, so the comparison uses that
                        ' name against this entity's InvoiceSetID.
                        If (Me.tblInvoiceSet IsNot Nothing AndAlso Not Object.Equals(Me.tblInvoiceSet.InvoiceSetId, value)) Then
                            Me.tblInvoiceSet = Nothing
                        End If
                    End If
                    _invoiceSetID = value
                    OnPropertyChanged("InvoiceSetID")
                End If
            End Set
        End Property
        Private _invoiceSetID As System.Guid

        <DataMember()>
        Public Property CreditReason() As System.Guid
            Get
                Return _creditReason
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_creditReason, value)) Then
                    ChangeTracker.RecordOriginalValue("CreditReason", _creditReason)
                    ' Same rule as the other Guid keys: a loaded reason with a different
                    ' CreditReason is detached, and the new Guid is kept.
                    If Not IsDeserializing Then
                        If (Me.tblCreditReason IsNot Nothing AndAlso Not Object.Equals(Me.tblCreditReason.CreditReason, value)) Then
                            Me.tblCreditReason = Nothing
                        End If
                    End If
                    _creditReason = value
                    OnPropertyChanged("CreditReason")
                End If
            End Set
        End Property
        Private _creditReason As System.Guid

        <DataMember()>
        Public Property AutomaticCredit() As Boolean
            Get
                Return _automaticCredit
            End Get
            Set(value As Boolean)
                If (Not Object.Equals(_automaticCredit, value)) Then
                    ChangeTracker.RecordOriginalValue("AutomaticCredit", _automaticCredit)
                    _automaticCredit = value
                    OnPropertyChanged("AutomaticCredit")
                End If
            End Set
        End Property
        Private _automaticCredit As Boolean

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblBillingPeriod() As tblBillingPeriod
            Get
                Return _tblBillingPeriod
            End Get
            Set(value As tblBillingPeriod)
                ' Compares by reference, not Equals, so assigning a different but equal parent
                ' object still runs the Fixup method. The field is set before the Fixup method
                ' runs, so it sees the new parent and gets the old one as an argument. A
                ' re-entrant assignment of the same parent stops here.
                If (Not Object.ReferenceEquals(_tblBillingPeriod, value)) Then
                    Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                    _tblBillingPeriod = value
                    FixuptblBillingPeriod(previousValue)
                    ' Only notifies listeners and never sets Modified. The key the Fixup method
                    ' copies in does that through OnPropertyChanged, and only when the key
                    ' actually changes.
                    OnNavigationPropertyChanged("tblBillingPeriod")
                End If
            End Set
        End Property
        Private _tblBillingPeriod As tblBillingPeriod

        <DataMember()>
        Public Property tblCreditReason() As tblCreditReason
            Get
                Return _tblCreditReason
            End Get
            Set(value As tblCreditReason)
                If (Not Object.ReferenceEquals(_tblCreditReason, value)) Then
                    Dim previousValue As tblCreditReason = _tblCreditReason
                    _tblCreditReason = value
                    ' The reference is swapped first so FixuptblCreditReason can move this credit
                    ' from the old reason's tblDLCredits to the new one's.
                    FixuptblCreditReason(previousValue)
                    OnNavigationPropertyChanged("tblCreditReason")
                End If
            End Set
        End Property
        Private _tblCreditReason As tblCreditReason

        <DataMember()>
        Public Property tblDebtor() As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                If (Not Object.ReferenceEquals(_tblDebtor, value)) Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    ' Any prior debtor is passed on so its tblDLCredits can drop this credit.
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property
        Private _tblDebtor As tblDebtor

        <DataMember()>
        Public Property tblDLInvoice() As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(value As tblDLInvoice)
                If (Not Object.ReferenceEquals(_tblDLInvoice, value)) Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    ' Unlike the other references, setting this to Nothing also clears
                    ' InvoiceTransID, through FixuptblDLInvoice.
                    FixuptblDLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property
        Private _tblDLInvoice As tblDLInvoice

        <DataMember()>
        Public Property tblInvoiceSet() As tblInvoiceSet
            Get
                Return _tblInvoiceSet
            End Get
            Set(value As tblInvoiceSet)
                If (Not Object.ReferenceEquals(_tblInvoiceSet, value)) Then
                    Dim previousValue As tblInvoiceSet = _tblInvoiceSet
                    _tblInvoiceSet = value
                    ' FixuptblInvoiceSet copies the new set's InvoiceSetId into InvoiceSetID, or
                    ' leaves the key unchanged when the set is cleared.
                    FixuptblInvoiceSet(previousValue)
                    OnNavigationPropertyChanged("tblInvoiceSet")
                End If
            End Set
        End Property
        Private _tblInvoiceSet As tblInvoiceSet

        <DataMember()>
        Public Property tblDLCreditLines() As TrackableCollection(Of tblDLCreditLine)
            Get
                ' Created on first read with the handler attached, so callers never see Nothing
                ' and every add or remove goes through FixuptblDLCreditLines.
                If _tblDLCreditLines Is Nothing Then
                    _tblDLCreditLines = New TrackableCollection(Of tblDLCreditLine)()
                    AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                Return _tblDLCreditLines
            End Get
            Set(value As TrackableCollection(Of tblDLCreditLine))
                If Not Object.ReferenceEquals(_tblDLCreditLines, value) Then
                    ' Replacing the whole collection raises no CollectionChanged, so no per-item
                    ' addition or removal would be recorded. It is therefore refused while
                    ' tracking is on.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer touch this credit. A Nothing value is stored
                    ' as is, and the getter replaces it with an empty collection on the next read.
                    If _tblDLCreditLines IsNot Nothing Then
                        RemoveHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                    End If
                    _tblDLCreditLines = value
                    If _tblDLCreditLines IsNot Nothing Then
                        AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                    End If
                    OnNavigationPropertyChanged("tblDLCreditLines")
                End If
            End Set
        End Property
        Private _tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)

        <DataMember()>
        Public Property tblDLCreditSubmissions() As TrackableCollection(Of tblDLCreditSubmission)
            Get
                ' Same lazy creation as tblDLCreditLines, wired to FixuptblDLCreditSubmissions.
                If _tblDLCreditSubmissions Is Nothing Then
                    _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)()
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                Return _tblDLCreditSubmissions
            End Get
            Set(value As TrackableCollection(Of tblDLCreditSubmission))
                If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
                    ' Same guard as for the credit lines: swapping the whole collection would skip
                    ' the per-item records.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDLCreditSubmissions IsNot Nothing Then
                        RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    _tblDLCreditSubmissions = value
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    OnNavigationPropertyChanged("tblDLCreditSubmissions")
                End If
            End Set
        End Property
        Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept, so editing a new credit leaves it Added and editing a
            ' deleted one leaves it Deleted. Any other state becomes Modified.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' Reference changes only notify. The state follows from the key properties the Fixup
            ' methods set.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but implementing INotifyPropertyChanged.PropertyChanged, so listeners
        ''' can subscribe only through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized keeps the field out of binary serialization. Data-contract serialization
        ''' still carries the tracker through the ChangeTracker data member.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created lazily with HandleObjectStateChanging attached, so any path that first
                ' touches ChangeTracker, including the constructor's setters, gets a tracker that
                ' reacts to deletion.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker, so a tracker assigned from outside or by the
                ' serializer still clears relationships on deletion, and a replaced one no longer
                ' does.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' When the tracker is about to move to Deleted, every relationship is cut first: this
            ' credit detaches from its parents and its child collections are emptied.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Protected read, private write, so only the serialization callbacks change it. Setters
        ''' and Fixup methods read it to stand aside while the serializer rebuilds the graph.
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Runs before the serializer fills any member, so the key setters keep the references
            ' they receive and the Fixup methods return at once.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Ends the suppression and turns tracking on, so a deserialized credit, including each
            ' copy made by Clone, records changes from the state it arrived in.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Each reference set to Nothing runs its Fixup method, which removes this credit from
            ' that parent's tblDLCredits. Only the invoice path also resets its key, to Nothing;
            ' the Guid keys keep their last values.
            Me.tblBillingPeriod = Nothing
            Me.tblCreditReason = Nothing
            Me.tblDebtor = Nothing
            Me.tblDLInvoice = Nothing
            Me.tblInvoiceSet = Nothing

            ' The collection getters create the collections when they are Nothing, so Clear always
            ' has a collection to act on.
            Me.tblDLCreditLines.Clear()
            Me.tblDLCreditSubmissions.Clear()

        End Sub
#End Region

#Region "Association Fixup"

        Private Sub FixuptblBillingPeriod(ByVal previousValue As tblBillingPeriod)
            ' The Contains checks make this idempotent, so running it from either end of the link
            ' neither duplicates nor double-removes this credit.
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCredits.Contains(Me) Then
                previousValue.tblDLCredits.Remove(Me)
            End If

            If tblBillingPeriod IsNot Nothing Then
                If Not tblBillingPeriod.tblDLCredits.Contains(Me) Then
                    tblBillingPeriod.tblDLCredits.Add(Me)
                End If

                ' Copies the parent's key through the BillingPeriod setter. That setter keeps the
                ' reference it was just given, because the parent's key equals the value.
                BillingPeriod = tblBillingPeriod.BillingPeriod
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the recorded original reference is the one now assigned, the change has been
                ' undone and the entry is removed; otherwise the previous reference is recorded.
                ' For example, if A was recorded when switching from A to B, switching back to A
                ' finds it and drops the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is tblBillingPeriod Then
                    ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
                End If
                ' A newly linked period is told to StartTracking whenever this credit is tracked,
                ' so its own edits are recorded as well.
                If tblBillingPeriod IsNot Nothing AndAlso Not tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                    tblBillingPeriod.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingPeriod for the credit-reason link. When the reference
        ''' becomes Nothing there is no else branch, so CreditReason keeps its last Guid.
        ''' </summary>
        Private Sub FixuptblCreditReason(ByVal previousValue As tblCreditReason)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCredits.Contains(Me) Then
                previousValue.tblDLCredits.Remove(Me)
            End If

            If tblCreditReason IsNot Nothing Then
                If Not tblCreditReason.tblDLCredits.Contains(Me) Then
                    tblCreditReason.tblDLCredits.Add(Me)
                End If

                CreditReason = tblCreditReason.CreditReason
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCreditReason") AndAlso ChangeTracker.OriginalValues("tblCreditReason") Is tblCreditReason Then
                    ChangeTracker.OriginalValues.Remove("tblCreditReason")
                Else
                    ChangeTracker.RecordOriginalValue("tblCreditReason", previousValue)
                End If
                If tblCreditReason IsNot Nothing AndAlso Not tblCreditReason.ChangeTracker.ChangeTrackingEnabled Then
                    tblCreditReason.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Example: moving from debtor A to debtor B removes this credit from A's tblDLCredits,
        ''' adds it to B's unless it is already there, and sets Debtor to B's Debtor key.
        ''' </summary>
        Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCredits.Contains(Me) Then
                previousValue.tblDLCredits.Remove(Me)
            End If

            If tblDebtor IsNot Nothing Then
                If Not tblDebtor.tblDLCredits.Contains(Me) Then
                    tblDebtor.tblDLCredits.Add(Me)
                End If

                Debtor = tblDebtor.Debtor
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    tblDebtor.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other reference Fixup methods, this one clears the nullable InvoiceTransID
        ''' when the invoice is removed, unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblDLInvoice(ByVal previousValue As tblDLInvoice, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCredits.Contains(Me) Then
                previousValue.tblDLCredits.Remove(Me)
            End If

            If tblDLInvoice IsNot Nothing Then
                If Not tblDLInvoice.tblDLCredits.Contains(Me) Then
                    tblDLInvoice.tblDLCredits.Add(Me)
                End If

                ' Setting the key to the invoice's own TransID leaves the reference in place,
                ' because the InvoiceTransID setter clears it only on a mismatch.
                InvoiceTransID = tblDLInvoice.TransID
            Else
                If Not skipKeys Then
                    InvoiceTransID = Nothing
                End If
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLInvoice.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as the other reference links, reading the set's key from InvoiceSetId.
        ''' </summary>
        Private Sub FixuptblInvoiceSet(ByVal previousValue As tblInvoiceSet)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCredits.Contains(Me) Then
                previousValue.tblDLCredits.Remove(Me)
            End If

            If tblInvoiceSet IsNot Nothing Then
                If Not tblInvoiceSet.tblDLCredits.Contains(Me) Then
                    tblInvoiceSet.tblDLCredits.Add(Me)
                End If

                InvoiceSetID = tblInvoiceSet.InvoiceSetId
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") AndAlso ChangeTracker.OriginalValues("tblInvoiceSet") Is tblInvoiceSet Then
                    ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
                Else
                    ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
                End If
                If tblInvoiceSet IsNot Nothing AndAlso Not tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled Then
                    tblInvoiceSet.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handles CollectionChanged for the credit lines. One event may carry both NewItems and
        ''' OldItems, as in a replace, and both loops then run.
        ''' </summary>
        Private Sub FixuptblDLCreditLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditLine In e.NewItems
                    ' Each added line points back at this credit even when tracking is off, so the
                    ' graph stays consistent. With tracking on, an untracked line starts tracking
                    ' before the addition is recorded.
                    item.tblDLCredit = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditLine In e.OldItems
                    ' The back reference is cleared only if it still points here, so a line
                    ' already moved to another credit keeps its new parent. The removal is still
                    ' recorded while tracking is on.
                    If ReferenceEquals(item.tblDLCredit, Me) Then
                        item.tblDLCredit = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same handling as FixuptblDLCreditLines, applied to submissions and recorded under the
        ''' tblDLCreditSubmissions key.
        ''' </summary>
        Private Sub FixuptblDLCreditSubmissions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.NewItems
                    item.tblDLCredit = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.OldItems
                    ' As with credit lines, a submission that now belongs to another credit keeps
                    ' that link.
                    If ReferenceEquals(item.tblDLCredit, Me) Then
                        item.tblDLCredit = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If
        End Sub
#End Region

    End Class
End Namespace
