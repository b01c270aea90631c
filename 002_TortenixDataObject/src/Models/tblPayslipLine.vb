' Holds one payslip transaction line: its scalar fields, references to a billing type, payslip,
' invoice set and debtor, and two child collections, all wired into change tracking. Scalar
' setters pass the old value to the shared ChangeTracker and mark the object Modified through
' OnPropertyChanged. Foreign-key setters drop a loaded parent whose key no longer matches. Setting
' a parent reference runs a Fixup method that moves this line between the parents' tblPayslipLines
' lists and copies the parent's key back into the foreign-key field, while adding or removing
' children sets or clears their back reference. The IsDeserializing flag suppresses all fixup
' while the serializer fills the object, and tracking is switched on once deserialization ends.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes the DataContractSerializer write each object once and refer back to it,
''' which this graph needs because parents list this line and this line points to its parents. The
''' KnownType entries name the related entity types the serializer can meet inside it.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblPayslip))>
<KnownType(GetType(tblPayslipSubLine))>
<KnownType(GetType(tblPupilTuitionCredit))>
<KnownType(GetType(tblInvoiceSet))>
<KnownType(GetType(tblDebtor))>
Public Class tblPayslipLine
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Returns the TransLineId backing field, which the constructor fills with a fresh Guid for
    ''' each new instance.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transLineId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Payslip Line"
    End Function

    ''' <summary>
    ''' Builds a new list of twelve names on each call. TransLineId and the plain auto-properties at
    ''' the end of the class are not in it.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim b As New List(Of String)
        b.Add("TransID")
        b.Add("TransLineNo")
        b.Add("TransValue")
        b.Add("ReceiptType")
        b.Add("Narrative")
        b.Add("ChequeNo")
        b.Add("PaySlipNo")
        b.Add("PaySlipDate")
        b.Add("InvoiceSetID")
        b.Add("BillingType")
        b.Add("AccountType")
        b.Add("AccountNo")
        Return b
    End Function

    ''' <summary>
    ''' The match is case-insensitive because the argument is lowered first, so "AccountNo" and
    ''' "accountno" both give tblDebtor. Any other name, TransLineNo included, gives Nothing. The
    ''' argument must not be Nothing, since ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "transid"
                Return GetType(tblPayslip)
            Case "invoicesetid"
                Return GetType(tblInvoiceSet)
            Case "accountno"
                Return GetType(tblDebtor)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPayslipLines"
    End Function

    ''' <summary>
    ''' Matches the exact runtime type with Is, so a subtype of either child class falls through to
    ''' False. The add goes through the collection getter, which creates the collection on demand,
    ''' and the CollectionChanged handler then sets the child's back reference.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim b As Type = Entity.GetType()
        If b Is GetType(tblPayslipSubLine) Then
            tblPayslipSubLines.Add(DirectCast(Entity, tblPayslipSubLine))
            Return True
        ElseIf b Is GetType(tblPupilTuitionCredit) Then
            tblPupilTuitionCredits.Add(DirectCast(Entity, tblPupilTuitionCredit))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for a matching type even when the entity was not in the collection, because the
    ''' result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim b As Type = Entity.GetType()
        If b Is GetType(tblPayslipSubLine) Then
            tblPayslipSubLines.Remove(DirectCast(Entity, tblPayslipSubLine))
            Return True
        ElseIf b Is GetType(tblPupilTuitionCredit) Then
            tblPupilTuitionCredits.Remove(DirectCast(Entity, tblPupilTuitionCredit))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to a memory stream and reading it back. Every
    ''' DataMember, including the navigation properties and their targets, is written, so the copy
    ''' gets its own graph of related objects. ReadObject runs the deserialization callbacks below,
    ''' so the copy comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim d As New DataContractSerializer(GetType(tblPayslipLine))
        Using e As New MemoryStream()
            d.WriteObject(e, Me)
            ' Rewinds the stream so ReadObject starts at the first byte written rather than at the
            ' end.
            e.Position = 0
            Return DirectCast(d.ReadObject(e), tblPayslipLine)
        End Using
    End Function

    #Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Unlike the other scalar setters, this one records no original value, because a
    ''' key may only change while tracking is off or the object is still Added.
    ''' </summary>
    <DataMember()>
    Public Property TransLineId() As Guid
        Get
            Return _transLineId
        End Get
        Set
            ' Object.Equals compares the values, so assigning the current key again does nothing:
            ' no exception, no event and no state change.
            If Not Object.Equals(_transLineId, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'TransLineId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transLineId = value
                OnPropertyChanged("TransLineId")
            End If
        End Set
    End Property
    Private _transLineId As Guid

    <DataMember()>
    Public Property TransID() As Guid
        Get
            Return _transID
        End Get
        Set
            ' Assigning the value it already holds is a no-op, which keeps the call from
            ' FixuptblPayslip from looping.
            If Not Object.Equals(_transID, value) Then
                ' Called before the field is overwritten so that it receives the old value.
                ChangeTracker.RecordOriginalValue("TransID", _transID)
                ' Skipped during deserialization because the key and the tblPayslip reference
                ' arrive in no fixed order, and clearing the reference then would break a graph
                ' that is still being built.
                If Not IsDeserializing Then
                    ' Keeps key and reference in step. For example, if tblPayslip has TransID G1
                    ' and G2 is assigned, the reference is set to Nothing and FixuptblPayslip
                    ' removes this line from G1's tblPayslipLines. When FixuptblPayslip itself
                    ' assigns the payslip's own TransID, the values match and the reference stays.
                    If Me.tblPayslip IsNot Nothing AndAlso Not Object.Equals(Me.tblPayslip.TransID, value) Then
                        Me.tblPayslip = Nothing
                    End If
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()>
    Public Property TransLineNo() As Short
        Get
            Return _transLineNo
        End Get
        Set
            If Not Object.Equals(_transLineNo, value) Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Short

    <DataMember()>
    Public Property TransValue() As Decimal
        Get
            Return _transValue
        End Get
        Set
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()>
    Public Property ReceiptType() As Byte
        Get
            Return _receiptType
        End Get
        Set
            If Not Object.Equals(_receiptType, value) Then
                ChangeTracker.RecordOriginalValue("ReceiptType", _receiptType)
                _receiptType = value
                OnPropertyChanged("ReceiptType")
            End If
        End Set
    End Property
    Private _receiptType As Byte

    <DataMember()>
    Public Property Narrative() As String
        Get
            Return _narrative
        End Get
        Set
            ' Strings compare by value, but Nothing and "" differ, so changing Nothing to ""
            ' counts as a change. Narrative is not set by the constructor and starts as Nothing.
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()>
    Public Property ChequeNo() As String
        Get
            Return _chequeNo
        End Get
        Set
            If Not Object.Equals(_chequeNo, value) Then
                ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                _chequeNo = value
                OnPropertyChanged("ChequeNo")
            End If
        End Set
    End Property
    Private _chequeNo As String

    <DataMember()>
    Public Property PaySlipNo() As String
        Get
            Return _paySlipNo
        End Get
        Set
            If Not Object.Equals(_paySlipNo, value) Then
                ChangeTracker.RecordOriginalValue("PaySlipNo", _paySlipNo)
                _paySlipNo = value
                OnPropertyChanged("PaySlipNo")
            End If
        End Set
    End Property
    Private _paySlipNo As String

    <DataMember()>
    Public Property PaySlipDate() As Date?
        Get
            Return _paySlipDate
        End Get
        Set
            ' An empty Date? boxes to Nothing, so assigning an empty value over an empty value is
            ' treated as equal and raises nothing.
            If Not Object.Equals(_paySlipDate, value) Then
                ChangeTracker.RecordOriginalValue("PaySlipDate", _paySlipDate)
                _paySlipDate = value
                OnPropertyChanged("PaySlipDate")
            End If
        End Set
    End Property
    Private _paySlipDate As Date?

    <DataMember()>
    Public Property InvoiceSetID() As Guid
        Get
            Return _invoiceSetID
        End Get
        Set
            If Not Object.Equals(_invoiceSetID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetID", _invoiceSetID)
                If Not IsDeserializing Then
                    ' Same pattern as TransID, checked against the InvoiceSetId of the loaded
                    ' tblInvoiceSet.
                    If Me.tblInvoiceSet IsNot Nothing AndAlso Not Object.Equals(Me.tblInvoiceSet.InvoiceSetId, value) Then
                        Me.tblInvoiceSet = Nothing
                    End If
                End If
                _invoiceSetID = value
                OnPropertyChanged("InvoiceSetID")
            End If
        End Set
    End Property
    Private _invoiceSetID As Guid

    <DataMember()>
    Public Property BillingType() As Guid
        Get
            Return _billingType
        End Get
        Set
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    ' Same pattern as TransID, checked against the BillingType key of the loaded
                    ' tblBillingType.
                    If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Guid

    <DataMember()>
    Public Property AccountType() As Short
        Get
            Return _accountType
        End Get
        Set
            If Not Object.Equals(_accountType, value) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                _accountType = value
                OnPropertyChanged("AccountType")
            End If
        End Set
    End Property
    Private _accountType As Short

    <DataMember()>
    Public Property AccountNo() As Guid
        Get
            Return _accountNo
        End Get
        Set
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                If Not IsDeserializing Then
                    ' Same pattern as TransID. The debtor's key property is Debtor, which
                    ' AccountNo must match.
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    Private _accountNo As Guid

    #End Region

    #Region "Public Navigation Properties"

    ''' <summary>
    ''' Reference to the parent billing type. ReferenceEquals means only assigning a different
    ''' instance triggers fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set
            If Not ReferenceEquals(_tblBillingType, value) Then
                 ' The field is updated before the Fixup call so that FixuptblBillingType reads
                 ' the new parent through the property and gets the old one as its argument.
                 Dim previousValue As tblBillingType = _tblBillingType
                    _tblBillingType = value
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    <DataMember()>
    Public Property tblPayslip() As tblPayslip
        Get
            Return _tblPayslip
        End Get
        Set
            If Not ReferenceEquals(_tblPayslip, value) Then
                 Dim previousValue As tblPayslip = _tblPayslip
                    _tblPayslip = value
                    FixuptblPayslip(previousValue)
                    OnNavigationPropertyChanged("tblPayslip")
            End If
        End Set
    End Property
    Private _tblPayslip As tblPayslip

    <DataMember()>
    Public Property tblPayslipSubLines() As TrackableCollection(Of tblPayslipSubLine)
        Get
            ' Created on first read, so the getter never returns Nothing. The handler is attached
            ' here so that every add or remove sets or clears the child's back reference.
            If _tblPayslipSubLines Is Nothing Then
                _tblPayslipSubLines = New TrackableCollection(Of tblPayslipSubLine)()
                AddHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
            End If
            Return _tblPayslipSubLines
        End Get
        Set
            If Not ReferenceEquals(_tblPayslipSubLines, value) Then
                ' Replacing the whole collection is allowed only while tracking is off, as during
                ' deserialization. The items of the new collection do not go through fixup.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' Moves the CollectionChanged handler from the old collection to the new one so
                ' that only the current collection drives fixup. Assigning Nothing is allowed, and
                ' the next read then creates an empty collection.
                If _tblPayslipSubLines IsNot Nothing Then
                    RemoveHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
                End If
                _tblPayslipSubLines = value
                If _tblPayslipSubLines IsNot Nothing Then
                    AddHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
                End If
                OnNavigationPropertyChanged("tblPayslipSubLines")
            End If
        End Set
    End Property
    Private _tblPayslipSubLines As TrackableCollection(Of tblPayslipSubLine)

    ''' <summary>
    ''' Same lazy creation, handler move and tracking guard as tblPayslipSubLines, wired to
    ''' FixuptblPupilTuitionCredits.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionCredits() As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)()
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set
            If Not ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

    <DataMember()>
    Public Property tblInvoiceSet() As tblInvoiceSet
        Get
            Return _tblInvoiceSet
        End Get
        Set
            If Not ReferenceEquals(_tblInvoiceSet, value) Then
                 Dim previousValue As tblInvoiceSet = _tblInvoiceSet
                    _tblInvoiceSet = value
                    FixuptblInvoiceSet(previousValue)
                    OnNavigationPropertyChanged("tblInvoiceSet")
            End If
        End Set
    End Property
    Private _tblInvoiceSet As tblInvoiceSet

    <DataMember()>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set
            If Not ReferenceEquals(_tblDebtor, value) Then
                 Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    #End Region

    #Region "ChangeTracking"

    ''' <summary>
    ''' An Added object stays Added so it is still inserted, and a Deleted object stays Deleted. An
    ''' object in any other state becomes Modified before listeners are told of the change.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the notification without touching the object state. Relationship changes are passed
    ''' to the tracker by the Fixup methods instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners reach this event only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized affects only formatters that read fields. The DataContractSerializer writes
    ''' the tracker through the ChangeTracker property, which is a DataMember.
    ''' </summary>
    <NonSerialized> _
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' Both the lazy creation and the setter attach HandleObjectStateChanging, and the setter first
    ''' detaches it from the old tracker. This way only the tracker currently held can clear this
    ''' object's references.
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
        Set
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears every navigation property when the object is about to become Deleted, which detaches
    ''' it from its parents and children.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Read by every setter and Fixup method to skip relationship work while the serializer is
    ''' still filling the object.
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
    ''' Runs before any member is assigned, so the setters called by the serializer skip fixup.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is enabled for every deserialized instance, including each copy made by Clone.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each reference is set to Nothing through its property, so the matching Fixup method removes
    ''' this line from that parent's tblPayslipLines. The two collections are emptied through Clear
    ''' on the collection itself.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingType = Nothing
        Me.tblPayslip = Nothing
        tblPayslipSubLines.Clear()
        tblPupilTuitionCredits.Clear()
        Me.tblInvoiceSet = Nothing
        Me.tblDebtor = Nothing
    End Sub

    #End Region

    #Region "Association Fixup"

    ''' <summary>
    ''' Keeps both sides of the billing-type link in step and informs the tracker. The Contains
    ''' checks stop duplicate entries when the parent's side adds this line as well. Copying the key
    ''' back makes BillingType match the new parent. When the reference becomes Nothing, the old key
    ''' value is left in place.
    ''' </summary>
    Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipLines.Contains(Me)) Then
            previousValue.tblPayslipLines.Remove(Me)
        End If

        If (Me.tblBillingType IsNot Nothing) Then
            If Not Me.tblBillingType.tblPayslipLines.Contains(Me) Then
                Me.tblBillingType.tblPayslipLines.Add(Me)
            End If

            BillingType = Me.tblBillingType.BillingType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Reverting cancels the record. Moving A to B records A under "tblBillingType", and
            ' moving back to A finds A stored, equal to the current value, so the entry is removed
            ' rather than recording B.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") _
                AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            ' A newly linked parent that is not yet tracked is started, so edits made to it
            ' afterwards are tracked too.
            If (Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblBillingType for the parent payslip. The key copied back is TransID,
    ''' and the tracker entry is "tblPayslip".
    ''' </summary>
    Private Sub FixuptblPayslip(ByVal previousValue As tblPayslip)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipLines.Contains(Me)) Then
            previousValue.tblPayslipLines.Remove(Me)
        End If

        If (Me.tblPayslip IsNot Nothing) Then
            If Not Me.tblPayslip.tblPayslipLines.Contains(Me) Then
                Me.tblPayslip.tblPayslipLines.Add(Me)
            End If

            TransID = Me.tblPayslip.TransID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPayslip") _
                AndAlso ChangeTracker.OriginalValues("tblPayslip") Is Me.tblPayslip Then
                ChangeTracker.OriginalValues.Remove("tblPayslip")
            Else
                ChangeTracker.RecordOriginalValue("tblPayslip", previousValue)
            End If
            If (Me.tblPayslip IsNot Nothing AndAlso Not Me.tblPayslip.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblPayslip.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the invoice set. InvoiceSetId is copied into InvoiceSetID, and the tracker
    ''' entry is "tblInvoiceSet".
    ''' </summary>
    Private Sub FixuptblInvoiceSet(ByVal previousValue As tblInvoiceSet)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipLines.Contains(Me)) Then
            previousValue.tblPayslipLines.Remove(Me)
        End If

        If (Me.tblInvoiceSet IsNot Nothing) Then
            If Not Me.tblInvoiceSet.tblPayslipLines.Contains(Me) Then
                Me.tblInvoiceSet.tblPayslipLines.Add(Me)
            End If

            InvoiceSetID = Me.tblInvoiceSet.InvoiceSetId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") _
                AndAlso ChangeTracker.OriginalValues("tblInvoiceSet") Is Me.tblInvoiceSet Then
                ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
            Else
                ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
            End If
            If (Me.tblInvoiceSet IsNot Nothing AndAlso Not Me.tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblInvoiceSet.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the debtor. The debtor's Debtor key is copied into AccountNo, and the tracker
    ''' entry is "tblDebtor".
    ''' </summary>
    Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipLines.Contains(Me)) Then
            previousValue.tblPayslipLines.Remove(Me)
        End If

        If (Me.tblDebtor IsNot Nothing) Then
            If Not Me.tblDebtor.tblPayslipLines.Contains(Me) Then
                Me.tblDebtor.tblPayslipLines.Add(Me)
            End If

            AccountNo = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") _
                AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If (Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on each change to tblPayslipSubLines. Each added item is pointed at this line, and when
    ''' tracking is on, the item is started if needed and the addition is recorded.
    ''' </summary>
    Private Sub FixuptblPayslipSubLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblPayslipSubLine In e.NewItems
                item.tblPayslipLine = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipSubLines", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblPayslipSubLine In e.OldItems
                ' Only clears a back reference that still points here, so a sub-line already moved
                ' to another payslip line is not detached from it.
                If ReferenceEquals(item.tblPayslipLine, Me) Then
                    item.tblPayslipLine = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipSubLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblPayslipSubLines, for tuition credits and the
    ''' "tblPupilTuitionCredits" tracker entry.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblPupilTuitionCredit In e.NewItems
                item.tblPayslipLine = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblPupilTuitionCredit In e.OldItems
                If ReferenceEquals(item.tblPayslipLine, Me) Then
                    item.tblPayslipLine = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If
    End Sub

    #End Region

    ''' <summary>
    ''' Each assignment goes through its setter. Most of them equal the field defaults (Guid.Empty,
    ''' zero, an empty Date?) and so do nothing. Only TransLineId, from Guid.Empty to a new Guid,
    ''' and ChequeNo and PaySlipNo, from Nothing to "", actually change, and reading ChangeTracker
    ''' on the way creates the tracker.
    ''' </summary>
    Sub New()
        Me.TransLineId = Guid.NewGuid
        Me.TransID = New Guid
        Me.TransLineNo = 0
        Me.AccountType = 0
        Me.AccountNo = New Guid
        Me.TransValue = 0
        Me.ReceiptType = 0
        Me.ChequeNo = ""
        Me.PaySlipNo = ""
        Me.PaySlipDate = New Date?
        Me.BillingType = New Guid
        Me.InvoiceSetID = New Guid
    End Sub

    ''' <summary>
    ''' The plain auto-properties from here down are serialized and copied by Clone. They record no
    ''' original value, raise no PropertyChanged and are not listed in GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property WriteOffAmount As Decimal
    <DataMember()>
    Public Property WriteOffBalance As Boolean
    <DataMember()>
    Public Property CreditReason As Guid
    <DataMember()>
    Public Property CreditReasonDsc As String
    <DataMember()>
    Public Property Classification As Byte
    <DataMember()>
    Public Property InvoiceID As Guid?
    <DataMember()>
    Public Property InvoiceNo As Integer
    <DataMember()>
    Public Property PaidValue As Decimal
    ''' <summary>
    ''' Stored independently of tblDebtor. Nothing in this class keeps it in step with the linked
    ''' debtor.
    ''' </summary>
    <DataMember()> Public Property DebtorName As String

End Class

End Namespace
