' Models a credit submission record that records its own edits and keeps its foreign-key values in
' step with object references to related records. Each scalar setter skips unchanged values,
' stores the old value in ChangeTracker and then calls OnPropertyChanged, which raises
' PropertyChanged and moves the state to Modified unless it is Added or Deleted. Each reference
' setter stores the new object and runs a matching Fixup method. That method moves this record
' between the parents' tblDLCreditSubmissions collections, copies the parent's key into the
' foreign-key property and records the previous reference. The IsDeserializing flag is raised and
' cleared by the serialization callbacks, and it switches those fixups and key checks off while
' DataContractSerializer rebuilds an instance, including inside Clone.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO

Namespace Models
''' <summary>
''' IsReference makes the serializer write each object once and refer back to it afterwards. The
''' graph is cyclic: this record sits in parent collections whose items point back at it, so without
''' this setting serialization would recurse. The KnownType list names every related type reachable
''' through the navigation properties so the serializer can read and write them.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
<KnownType(GetType(tblBillingPeriod))>
<KnownType(GetType(tblCreditReason))>
<KnownType(GetType(tblDLCreditLineSubmission))>
<KnownType(GetType(tblDLInvoice))>
<KnownType(GetType(tblInvoiceSet))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblDLCredit))>
<KnownType(GetType(tblUser))>
Public Class tblDLCreditSubmission
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    ''' <summary>
    ''' Every assignment goes through its property setter, so the ChangeTracker getter creates the
    ''' tracker on first use. OnPropertyChanged runs for each value that differs from the field's
    ''' default. TransDate is not assigned here and keeps Date's default value.
    ''' </summary>
    Public Sub New()
        TransID = Guid.NewGuid()
        BillingPeriod = Guid.Empty
        TransValue = 0D
        OrderNo = ""
        PrintRequired = False
        FootNotes = ""
        CreditHeading = ""
        Debtor = Guid.Empty
        InvoiceTransID = Nothing
        CreditTransID = Nothing
        ' AuthorisedDate starts as the current local time rather than as no value, even though the
        ' property is nullable.
        AuthorisedDate = Date.Now
        AuthorisedBy = Nothing
        RequestedBy = Nothing
        RequestReason = ""
        ' Assigning Nothing to the non-nullable Guid InvoiceSetID yields Guid.Empty, whereas on
        ' the Nullable fields around it Nothing means no value at all.
        InvoiceSetID = Nothing
        CreditReason = Nothing
    End Sub

    ''' <summary>
    ''' DebtorName and UserName carry no DataMember attribute, so DataContractSerializer skips them
    ''' and Clone returns them as Nothing. They are also absent from GetDataboundProperties and do
    ''' not touch ChangeTracker.
    ''' </summary>
    Public Property DebtorName As String

    Public Property UserName As String

    ''' <summary>
    ''' Returns the backing field of TransID, the key that the TransID setter protects from changes
    ''' while the record is tracked.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    ''' <summary>
    ''' Returns the same fixed label for every instance, so it identifies the kind of record, not a
    ''' particular row.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "DL Credit Submission"
    End Function

    ''' <summary>
    ''' Lists the persisted scalar properties by name. TransID, DebtorName, UserName and all
    ''' navigation properties are left out. The names are plain strings, so renaming a property
    ''' means editing this list by hand.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim list As New List(Of String)
        list.Add("TransDate")
        list.Add("BillingPeriod")
        list.Add("TransValue")
        list.Add("OrderNo")
        list.Add("PrintRequired")
        list.Add("FootNotes")
        list.Add("CreditHeading")
        list.Add("Debtor")
        list.Add("InvoiceTransID")
        list.Add("CreditTransID")
        list.Add("AuthorisedDate")
        list.Add("AuthorisedBy")
        list.Add("RequestReason")
        list.Add("RequestedBy")
        list.Add("SubmissionStatus")
        list.Add("CreditSubmissionNo")
        list.Add("InvoiceSetID")
        list.Add("CreditReason")
        Return list
    End Function
    ''' <summary>
    ''' Matching is case-insensitive because the argument is lowered first: "InvoiceTransID" becomes
    ''' "invoicetransid" and maps to tblDLInvoice. Names with no case here, including RequestedBy
    ''' and the plain scalar fields, fall through to Nothing. A Nothing argument throws on the
    ''' ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingperiod"
                Return GetType(tblBillingPeriod)
            Case "creditreason"
                Return GetType(tblCreditReason)
            Case "invoicetransid"
                Return GetType(tblDLInvoice)
            Case "invoicesetid"
                Return GetType(tblInvoiceSet)
            Case "debtor"
                Return GetType(tblDebtor)
            Case "credittransid"
                Return GetType(tblDLCredit)
            Case "authorisedby"
                Return GetType(tblUser)
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the fixed plural name used for sets of this entity.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDLCreditSubmissions"
    End Function
    ''' <summary>
    ''' The type test is an exact match with Is, so an object whose runtime type derives from
    ''' tblDLCreditLineSubmission returns False and is not added. Adding through the collection
    ''' raises CollectionChanged, which runs FixuptblDLCreditLineSubmissions and points the line
    ''' back at this record.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType Is GetType(tblDLCreditLineSubmission) Then
            Me.tblDLCreditLineSubmissions.Add(DirectCast(Entity, tblDLCreditLineSubmission))
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Uses the same exact-type rule as AddEntityToCollection. True is returned whenever the type
    ''' matches, whether or not the line was actually in the collection, because the result of
    ''' Remove is not checked. A real removal fires the collection fixup, which clears the line's
    ''' back-reference.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType Is GetType(tblDLCreditLineSubmission) Then
            Me.tblDLCreditLineSubmissions.Remove(DirectCast(Entity, tblDLCreditLineSubmission))
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Writing the object to memory and reading it back produces a copy with no shared references.
    ''' Because the navigation properties and the collection are DataMembers, the copy includes
    ''' every related object reachable from this one, not just this record. The tracker also travels
    ''' with it through the ChangeTracker DataMember, and OnDeserializedMethod leaves tracking
    ''' switched on in the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        'deep copy of current object using serialization
        Dim ser = New DataContractSerializer(GetType(tblDLCreditSubmission))
        Using stream As New MemoryStream
            ser.WriteObject(stream, Me)
            ' WriteObject leaves the position at the end of the stream. Rewinding lets ReadObject
            ' start at the first byte; without this step the read would find no data.
            stream.Position = 0
            Return DirectCast(ser.ReadObject(stream), tblDLCreditSubmission)
        End Using
    End Function


    ''' <summary>
    ''' TransID is the key. Changing it throws once tracking is on unless the state is Added.
    ''' Assigning the value it already holds is a no-op and never throws. No original value is
    ''' recorded, because a key change is not treated as an edit.
    ''' </summary>
    <DataMember()>
    Public Property TransID As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_transID, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()>
    Public Property TransDate As Date
        Get
            Return _transDate
        End Get
        Set(value As Date)
            ' Object.Equals makes an unchanged assignment do nothing, so no original value is
            ' recorded and no event is raised. For the String properties the comparison is by
            ' value, and "" versus Nothing still counts as a change. The old value is recorded
            ' before the field is overwritten so the tracker keeps the pre-edit value.
            If Not Object.Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As Date

    <DataMember()>
    Public Property BillingPeriod As Guid
        Get
            Return _billingPeriod
        End Get
        Set(value As Guid)
            If Not Object.Equals(_billingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                ' Outside deserialization, a loaded reference whose key no longer matches the new
                ' value is dropped, so the key and the reference never disagree. For example, if
                ' tblBillingPeriod.BillingPeriod is A and B is assigned, tblBillingPeriod becomes
                ' Nothing. Its fixup removes this record from A's collection and leaves the Guid
                ' alone, and then B is stored. The check is skipped while deserializing so that
                ' restoring the key does not discard a reference that has already been restored.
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
    Private _billingPeriod As Guid

    <DataMember()>
    Public Property TransValue As Decimal
        Get
            Return _transValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()>
    Public Property OrderNo As String
        Get
            Return _orderNo
        End Get
        Set(value As String)
            If Not Object.Equals(_orderNo, value) Then
                ChangeTracker.RecordOriginalValue("OrderNo", _orderNo)
                _orderNo = value
                OnPropertyChanged("OrderNo")
            End If
        End Set
    End Property
    Private _orderNo As String

    <DataMember()>
    Public Property PrintRequired As Boolean
        Get
            Return _printRequired
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_printRequired, value) Then
                ChangeTracker.RecordOriginalValue("PrintRequired", _printRequired)
                _printRequired = value
                OnPropertyChanged("PrintRequired")
            End If
        End Set
    End Property
    Private _printRequired As Boolean

    <DataMember()>
    Public Property FootNotes As String
        Get
            Return _footNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_footNotes, value) Then
                ChangeTracker.RecordOriginalValue("FootNotes", _footNotes)
                _footNotes = value
                OnPropertyChanged("FootNotes")
            End If
        End Set
    End Property
    Private _footNotes As String

    <DataMember()>
    Public Property CreditHeading As String
        Get
            Return _creditHeading
        End Get
        Set(value As String)
            If Not Object.Equals(_creditHeading, value) Then
                ChangeTracker.RecordOriginalValue("CreditHeading", _creditHeading)
                _creditHeading = value
                OnPropertyChanged("CreditHeading")
            End If
        End Set
    End Property
    Private _creditHeading As String

    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _debtor
        End Get
        Set(value As Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid

    <DataMember()>
    Public Property InvoiceTransID As Nullable(Of Guid)
        Get
            Return _invoiceTransID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_invoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                If Not IsDeserializing Then
                    ' Here clearing tblDLInvoice runs FixuptblDLInvoice without skipKeys, which
                    ' re-enters this setter with Nothing. With old value A and new value B, the
                    ' field goes A to Nothing, then this outer call stores B. Listeners therefore
                    ' see two InvoiceTransID changes, and RecordOriginalValue is called twice.
                    If Me.tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoice.TransID, value) Then
                        Me.tblDLInvoice = Nothing
                    End If
                End If
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property
    Private _invoiceTransID As Nullable(Of Guid)

    <DataMember()>
    Public Property CreditTransID As Nullable(Of Guid)
        Get
            Return _creditTransID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_creditTransID, value) Then
                ChangeTracker.RecordOriginalValue("CreditTransID", _creditTransID)
                If Not IsDeserializing Then
                    If Me.tblDLCredit IsNot Nothing AndAlso Not Object.Equals(Me.tblDLCredit.TransID, value) Then
                        Me.tblDLCredit = Nothing
                    End If
                End If
                _creditTransID = value
                OnPropertyChanged("CreditTransID")
            End If
        End Set
    End Property
    Private _creditTransID As Nullable(Of Guid)

    <DataMember()>
    Public Property AuthorisedDate As Nullable(Of Date)
        Get
            Return _authorisedDate
        End Get
        Set(value As Nullable(Of Date))
            If Not Object.Equals(_authorisedDate, value) Then
                ChangeTracker.RecordOriginalValue("AuthorisedDate", _authorisedDate)
                _authorisedDate = value
                OnPropertyChanged("AuthorisedDate")
            End If
        End Set
    End Property
    Private _authorisedDate As Nullable(Of Date)

    <DataMember()>
    Public Property AuthorisedBy As Nullable(Of Guid)
        Get
            Return _authorisedBy
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_authorisedBy, value) Then
                ChangeTracker.RecordOriginalValue("AuthorisedBy", _authorisedBy)
                If Not IsDeserializing Then
                    ' Object.Equals compares the boxed UserID with the boxed Nullable. A Nullable
                    ' holding a Guid boxes to that Guid, so equal IDs match. A Nothing value boxes
                    ' to null, never matches, and so always drops a loaded tblUser.
                    If Me.tblUser IsNot Nothing AndAlso Not Object.Equals(Me.tblUser.UserID, value) Then
                        Me.tblUser = Nothing
                    End If
                End If
                _authorisedBy = value
                OnPropertyChanged("AuthorisedBy")
            End If
        End Set
    End Property
    Private _authorisedBy As Nullable(Of Guid)

    <DataMember()>
    Public Property RequestReason As String
        Get
            Return _requestReason
        End Get
        Set(value As String)
            If Not Object.Equals(_requestReason, value) Then
                ChangeTracker.RecordOriginalValue("RequestReason", _requestReason)
                _requestReason = value
                OnPropertyChanged("RequestReason")
            End If
        End Set
    End Property
    Private _requestReason As String

    <DataMember()>
    Public Property RequestedBy As Nullable(Of Guid)
        Get
            Return _requestedBy
        End Get
        Set(value As Nullable(Of Guid))
            ' RequestedBy has no navigation reference, so setting it never touches tblUser, which
            ' follows AuthorisedBy alone.
            If Not Object.Equals(_requestedBy, value) Then
                ChangeTracker.RecordOriginalValue("RequestedBy", _requestedBy)
                _requestedBy = value
                OnPropertyChanged("RequestedBy")
            End If
        End Set
    End Property
    Private _requestedBy As Nullable(Of Guid)

    <DataMember()>
    Public Property SubmissionStatus As String
        Get
            Return _submissionStatus
        End Get
        Set(value As String)
            If Not Object.Equals(_submissionStatus, value) Then
                ChangeTracker.RecordOriginalValue("SubmissionStatus", _submissionStatus)
                _submissionStatus = value
                OnPropertyChanged("SubmissionStatus")
            End If
        End Set
    End Property
    Private _submissionStatus As String

    <DataMember()>
    Public Property CreditSubmissionNo As Integer
        Get
            Return _creditSubmissionNo
        End Get
        Set(value As Integer)
            If Not Object.Equals(_creditSubmissionNo, value) Then
                ChangeTracker.RecordOriginalValue("CreditSubmissionNo", _creditSubmissionNo)
                _creditSubmissionNo = value
                OnPropertyChanged("CreditSubmissionNo")
            End If
        End Set
    End Property
    Private _creditSubmissionNo As Integer

    <DataMember()>
    Public Property InvoiceSetID As Guid
        Get
            Return _invoiceSetID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_invoiceSetID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetID", _invoiceSetID)
                If Not IsDeserializing Then
                    ' The parent's key property is read as InvoiceSetId, while this record's
                    ' foreign key is InvoiceSetID. Clearing tblInvoiceSet leaves the Guid
                    ' unchanged, because its fixup has no branch that resets the key.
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
    Public Property CreditReason As Nullable(Of Guid)
        Get
            Return _creditReason
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_creditReason, value) Then
                ChangeTracker.RecordOriginalValue("CreditReason", _creditReason)
                If Not IsDeserializing Then
                    If Me.tblCreditReason IsNot Nothing AndAlso Not Object.Equals(Me.tblCreditReason.CreditReason, value) Then
                        Me.tblCreditReason = Nothing
                    End If
                End If
                _creditReason = value
                OnPropertyChanged("CreditReason")
            End If
        End Set
    End Property
    Private _creditReason As Nullable(Of Guid)

    <DataMember()>
    Public Property tblBillingPeriod() As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(value As tblBillingPeriod)
            ' ReferenceEquals means that a different instance carrying the same key still counts
            ' as a change and runs the fixup. The field is written before the fixup so that the
            ' fixup reads the new parent through the getter and receives the old parent as its
            ' argument.
            If Not ReferenceEquals(_tblBillingPeriod, value) Then
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                ' OnNavigationPropertyChanged only raises the event. The Modified state comes from
                ' the foreign-key setter that the fixup calls when the key actually changes.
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
            If Not ReferenceEquals(_tblCreditReason, value) Then
                Dim previousValue As tblCreditReason = _tblCreditReason
                _tblCreditReason = value
                FixuptblCreditReason(previousValue)
                OnNavigationPropertyChanged("tblCreditReason")
            End If
        End Set
    End Property
    Private _tblCreditReason As tblCreditReason

    <DataMember()>
    Public Property tblDLCreditLineSubmissions() As TrackableCollection(Of tblDLCreditLineSubmission)
        Get
            ' The collection is created lazily with its fixup handler attached, so a collection
            ' obtained through the getter always keeps its lines' back-references in step.
            If _tblDLCreditLineSubmissions Is Nothing Then
                _tblDLCreditLineSubmissions = New TrackableCollection(Of tblDLCreditLineSubmission)
                AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
            End If
            Return _tblDLCreditLineSubmissions
        End Get
        Set(value As TrackableCollection(Of tblDLCreditLineSubmission))
            ' Replacing the whole collection is refused while tracking is on, because the tracker
            ' could not record such a swap. The handler moves from the old collection to the new
            ' one. Lines already inside the assigned collection are not fixed up, since no
            ' CollectionChanged event fires for them.
            If Not ReferenceEquals(_tblDLCreditLineSubmissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    RemoveHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                End If
                _tblDLCreditLineSubmissions = value
                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                End If
                OnNavigationPropertyChanged("tblDLCreditLineSubmissions")
            End If
        End Set
    End Property
    Private _tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)

    <DataMember()>
    Public Property tblDLInvoice() As tblDLInvoice
        Get
            Return _tblDLInvoice
        End Get
        Set(value As tblDLInvoice)
            If Not ReferenceEquals(_tblDLInvoice, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoice
                _tblDLInvoice = value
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
        Set(value As tblDebtor)
            If Not ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    <DataMember()>
    Public Property tblDLCredit() As tblDLCredit
        Get
            Return _tblDLCredit
        End Get
        Set(value As tblDLCredit)
            If Not ReferenceEquals(_tblDLCredit, value) Then
                Dim previousValue As tblDLCredit = _tblDLCredit
                _tblDLCredit = value
                FixuptblDLCredit(previousValue)
                OnNavigationPropertyChanged("tblDLCredit")
            End If
        End Set
    End Property
    Private _tblDLCredit As tblDLCredit

    <DataMember()>
    Public Property tblUser() As tblUser
        Get
            Return _tblUser
        End Get
        Set(value As tblUser)
            If Not ReferenceEquals(_tblUser, value) Then
                Dim previousValue As tblUser = _tblUser
                _tblUser = value
                FixuptblUser(previousValue)
                OnNavigationPropertyChanged("tblUser")
            End If
        End Set
    End Property
    Private _tblUser As tblUser

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1030:UseEventsWhereAppropriate")>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted states are preserved, so editing a new record keeps it an insert and
        ' editing a deleted one keeps it a delete. Every other state becomes Modified before
        ' listeners are told about the change.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1030:UseEventsWhereAppropriate")>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and subscribed at once. This is why the
            ' constructor's setters can call RecordOriginalValue safely.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unsubscribing from the outgoing tracker stops a replaced tracker from still calling
            ' HandleObjectStateChanging on this record. Assigning Nothing leaves no subscription,
            ' and the next read of the getter creates a fresh tracker.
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
    ''' NonSerialized applies only to field-based serialization under the Serializable attribute.
    ''' DataContractSerializer reaches the tracker through the ChangeTracker property's DataMember
    ''' instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker announces a move to Deleted, every reference is cleared and the lines are
    ''' removed. Through the fixups, this takes the record out of each parent's collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Only the two serialization callbacks below change this flag. The setters and fixups read it
    ''' to stop cross-updating while members are being restored.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before any member is restored, so the setters that the serializer calls skip their
        ' key checks and fixups.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Cleared only after every member is present. Tracking is then switched on, so any
        ' deserialized instance, including a clone, starts tracking its edits.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Each assignment runs its fixup. Clearing tblCreditReason, tblDLInvoice, tblDLCredit and
        ' tblUser also sets their nullable foreign keys to Nothing. BillingPeriod, InvoiceSetID
        ' and Debtor keep their Guids, because those fixups have no branch that clears the key.
        Me.tblBillingPeriod = Nothing
        Me.tblCreditReason = Nothing
        Me.tblDLCreditLineSubmissions.Clear()
        Me.tblDLInvoice = Nothing
        Me.tblInvoiceSet = Nothing
        Me.tblDebtor = Nothing
        Me.tblDLCredit = Nothing
        Me.tblUser = Nothing
    End Sub

    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        If IsDeserializing Then
            Return
        End If

        ' The Contains checks on both sides stop duplicate entries. They also end the
        ' back-and-forth if the parent's collection fixup assigns this reference again.
        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblBillingPeriod IsNot Nothing Then
            If Not tblBillingPeriod.tblDLCreditSubmissions.Contains(Me) Then
                tblBillingPeriod.tblDLCreditSubmissions.Add(Me)
            End If
            ' Copying the key after the reference is already stored means the BillingPeriod setter
            ' finds a matching parent and keeps it. Assigning Nothing to the reference leaves the
            ' Guid untouched.
            BillingPeriod = tblBillingPeriod.BillingPeriod
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' If the stored original equals the current reference, the edit has been undone and
            ' the entry is dropped. For example, going from A to B records A, and going back from
            ' B to A finds A and removes the record. Otherwise the previous reference is kept as
            ' the original.
            If (ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is tblBillingPeriod) Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            If (tblBillingPeriod IsNot Nothing AndAlso Not tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled) Then
                ' Starts tracking on a parent that is not yet tracked, so changes reached through
                ' it are recorded as well.
                tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With skipKeys True, clearing the reference leaves the CreditReason key as it was. The
    ''' default False sets the key to Nothing when the reference becomes Nothing.
    ''' </summary>
    Private Sub FixuptblCreditReason(previousValue As tblCreditReason, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblCreditReason IsNot Nothing Then
            If Not tblCreditReason.tblDLCreditSubmissions.Contains(Me) Then
                tblCreditReason.tblDLCreditSubmissions.Add(Me)
            End If
            ' The new reference is already stored, so the CreditReason setter sees a matching key
            ' and does not clear tblCreditReason again.
            CreditReason = tblCreditReason.CreditReason
        ElseIf Not skipKeys Then
            CreditReason = Nothing
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblCreditReason") AndAlso ChangeTracker.OriginalValues("tblCreditReason") Is tblCreditReason) Then
                ChangeTracker.OriginalValues.Remove("tblCreditReason")
            Else
                ChangeTracker.RecordOriginalValue("tblCreditReason", previousValue)
            End If
            If (tblCreditReason IsNot Nothing AndAlso Not tblCreditReason.ChangeTracker.ChangeTrackingEnabled) Then
                tblCreditReason.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblDLInvoice IsNot Nothing Then
            If Not tblDLInvoice.tblDLCreditSubmissions.Contains(Me) Then
                tblDLInvoice.tblDLCreditSubmissions.Add(Me)
            End If
            ' Assigning the parent's TransID into the nullable key wraps it as a value. The
            ' default branch below sets the key to no value when the invoice is cleared.
            InvoiceTransID = tblDLInvoice.TransID
        ElseIf Not skipKeys Then
            InvoiceTransID = Nothing
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice) Then
                ChangeTracker.OriginalValues.Remove("tblDLInvoice")
            Else
                ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
            End If
            If (tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled) Then
                tblDLInvoice.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblInvoiceSet(previousValue As tblInvoiceSet)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblInvoiceSet IsNot Nothing Then
            If Not tblInvoiceSet.tblDLCreditSubmissions.Contains(Me) Then
                tblInvoiceSet.tblDLCreditSubmissions.Add(Me)
            End If
            ' InvoiceSetID is a non-nullable Guid, so there is no branch that clears it when
            ' tblInvoiceSet becomes Nothing.
            InvoiceSetID = tblInvoiceSet.InvoiceSetId
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") AndAlso ChangeTracker.OriginalValues("tblInvoiceSet") Is tblInvoiceSet) Then
                ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
            Else
                ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
            End If
            If (tblInvoiceSet IsNot Nothing AndAlso Not tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled) Then
                tblInvoiceSet.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblDebtor IsNot Nothing Then
            If Not tblDebtor.tblDLCreditSubmissions.Contains(Me) Then
                tblDebtor.tblDLCreditSubmissions.Add(Me)
            End If
            ' Debtor is likewise non-nullable and keeps its last Guid when tblDebtor is cleared.
            Debtor = tblDebtor.Debtor
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor) Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If (tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                tblDebtor.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDLCredit(previousValue As tblDLCredit, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblDLCredit IsNot Nothing Then
            If Not tblDLCredit.tblDLCreditSubmissions.Contains(Me) Then
                tblDLCredit.tblDLCreditSubmissions.Add(Me)
            End If
            ' The credit's TransID becomes this record's CreditTransID. Unless skipKeys is set,
            ' clearing the reference sets the key to Nothing.
            CreditTransID = tblDLCredit.TransID
        ElseIf Not skipKeys Then
            CreditTransID = Nothing
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblDLCredit") AndAlso ChangeTracker.OriginalValues("tblDLCredit") Is tblDLCredit) Then
                ChangeTracker.OriginalValues.Remove("tblDLCredit")
            Else
                ChangeTracker.RecordOriginalValue("tblDLCredit", previousValue)
            End If
            If (tblDLCredit IsNot Nothing AndAlso Not tblDLCredit.ChangeTracker.ChangeTrackingEnabled) Then
                tblDLCredit.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblUser(previousValue As tblUser, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditSubmissions.Contains(Me) Then
            previousValue.tblDLCreditSubmissions.Remove(Me)
        End If

        If tblUser IsNot Nothing Then
            If Not tblUser.tblDLCreditSubmissions.Contains(Me) Then
                tblUser.tblDLCreditSubmissions.Add(Me)
            End If
            ' A linked user's UserID is copied into AuthorisedBy only. RequestedBy is never
            ' derived from tblUser.
            AuthorisedBy = tblUser.UserID
        ElseIf Not skipKeys Then
            AuthorisedBy = Nothing
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            If (ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso ChangeTracker.OriginalValues("tblUser") Is tblUser) Then
                ChangeTracker.OriginalValues.Remove("tblUser")
            Else
                ChangeTracker.RecordOriginalValue("tblUser", previousValue)
            End If
            If (tblUser IsNot Nothing AndAlso Not tblUser.ChangeTracker.ChangeTrackingEnabled) Then
                tblUser.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for every change to the line collection raised through the getter's or setter's
    ''' subscription, and does nothing while deserializing.
    ''' </summary>
    Private Sub FixuptblDLCreditLineSubmissions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditLineSubmission In e.NewItems
                ' Pointing each new line back at this record keeps both ends of the relationship
                ' consistent. When tracking is on, the line starts tracking if needed, and the
                ' addition is recorded against the collection name.
                item.tblDLCreditSubmission = Me
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLineSubmissions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCreditLineSubmission In e.OldItems
                ' A removed line is detached only if it still points here. A line that was already
                ' moved to another submission therefore keeps its new parent, while the removal is
                ' still recorded for this record.
                If ReferenceEquals(item.tblDLCreditSubmission, Me) Then
                    item.tblDLCreditSubmission = Nothing
                End If
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLineSubmissions", item)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
